Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens ANTcont's Form1 as the program does, with ANTcont.ini beside the program written from
''' the given text (or removed), and reads its controls and fields.
''' </summary>
Public Module Window

    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(Application.StartupPath, "ANTcont.ini")
        End Get
    End Property

    Public Function Open(ini As String) As ANTcont.Form1
        If ini Is Nothing Then
            File.Delete(IniPath)
        Else
            File.WriteAllText(IniPath, ini)
        End If
        Dim form As New ANTcont.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function Ctl(form As Form, name As String) As Control
        Return GetType(ANTcont.Form1).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Public Sub Click(form As Form, name As String)
        CType(Ctl(form, name), Button).PerformClick()
    End Sub

    Public Function Field(form As Form, name As String) As Object
        Return GetType(ANTcont.Form1).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

End Module

Namespace My

    ' The application framework's start (MyType WindowsForms): the compiler supplies Sub Main,
    ' which runs this class, and the program ends when the main form closes.
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CompiladorVB.Form1
        End Sub
    End Class
End Namespace

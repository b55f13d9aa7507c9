Namespace My
    ' The application framework starts the program with frmTaskList as its main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DBSync.frmTaskList
        End Sub
    End Class
End Namespace

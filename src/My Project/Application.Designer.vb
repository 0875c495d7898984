Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DB2PC.FRMPC2DB
        End Sub
    End Class
End Namespace

Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.THE_MASTER_DB_ONLINE_UPDATE.FrmMain
        End Sub
    End Class
End Namespace

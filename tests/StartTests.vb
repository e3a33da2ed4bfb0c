Public Class StartTests
    <Fact>
    Public Sub StartOpensFrmMain()
        Dim Ticker As New Timer With {.Interval = 100}
        Dim Shown As FrmMain = Nothing
        AddHandler Ticker.Tick, Sub()
                                    Shown = Application.OpenForms.OfType(Of FrmMain).FirstOrDefault()
                                    If Shown Is Nothing Then Exit Sub
                                    Ticker.Stop()
                                    Assert.True(Shown.Panel1.Visible)
                                    Assert.False(Shown.ReportsManager1.Visible)
                                    Assert.False(Shown.TxtIP.Enabled)
                                    Assert.Equal("Start Database Update", Shown.CmdDatabaseUpdate.Text)
                                    Shown.Close()
                                End Sub
        Ticker.Start()
        THE_MASTER_DB_ONLINE_UPDATE.My.MyProject.Application.Run(New String() {})
        Assert.NotNull(Shown)
    End Sub
End Class

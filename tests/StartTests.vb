''' <summary>
''' Checks the program's start-up and its binary. StartOpensFrmMain runs the application's own
''' startup on the test thread, with a timer polling every 100 ms until FrmMain is open. The timer
''' then checks the form's first state and closes it, which lets Run return, and the NotNull after
''' it shows the timer found the form. ProgramHoldsNoPassword reads the assembly as Latin-1 and
''' drops NUL characters, so UTF-16 text appears as plain letters, then checks for both password
''' placeholders.
''' </summary>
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

    <Fact>
    Public Sub ProgramHoldsNoPassword()
        Dim Program As String = Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(GetType(FrmMain).Assembly.Location)).Replace(vbNullChar, "")
        Assert.DoesNotContain("YOUR_SA_PASSWORD", Program)
        Assert.DoesNotContain("YOUR_CONTROLLER_PASSWORD", Program)
    End Sub
End Class

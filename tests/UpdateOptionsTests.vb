''' <summary>
''' Checks FrmMain's choice of option, server and database, and its database update. The script rows
''' put in CONTROLLER's masterscript or posscript are expected to run against the chosen database in
''' id order. Answer is called before each click so that Messages holds only the boxes that click
''' raises.
''' </summary>
Public Class UpdateOptionsTests
    <Fact>
    Public Sub OptionAndServerListTheDatabasesOfThatOption()
        Using Main As New FrmMain
            Main.Show()
            Main.OptMaster.Checked = True
            Assert.True(Main.TxtIP.Enabled)
            Main.TxtIP.Text = "127.0.0.1"
            ' Moving focus from TxtIP to CboDataBase is how the test gets the databases of the
            ' option listed.
            Main.TxtIP.Focus()
            Main.CboDataBase.Focus()
            Assert.Equal({"DemoMaster"}, Main.CboDataBase.Items.Cast(Of String))
            ' Changing the option lists the databases again, now DemoPOS alone.
            Main.OptPOS.Checked = True
            Assert.Equal({"DemoPOS"}, Main.CboDataBase.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub UnreachableServerShowsBothMessages()
        Using Main As New FrmMain
            Main.Show()
            Main.TxtIP.Text = "127.0.0.1,1"
            ' No buttons are queued, since only OK boxes are expected, and only the second
            ' message's text is checked.
            Answer()
            Main.OptMaster.Checked = True
            Assert.Equal(2, Messages.Count)
            Assert.Equal("Could not connect to defined server.", Messages(1))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRunsTheScriptsInOrder()
        Sql("DemoMaster", "drop table if exists applied")
        Sql("CONTROLLER", "delete from masterscript")
        ' The ids go in reversed, 2 before 1. The table is created only by script 1, so the insert
        ' of script 2 succeeds only if the scripts run by id.
        Sql("CONTROLLER", "insert into masterscript values (2, $1), (1, $2)", "insert into applied values (2)", "create table applied (n int)")
        Using Main = OpenMain("Master", "DemoMaster")
            Answer()
            Main.CmdDatabaseUpdate.PerformClick()
            Assert.Equal({"Update Completeed successfully."}, Messages)
            ' PB ends at 2, one step for each of the two scripts.
            Assert.Equal(2, Main.PB.Value)
        End Using
        Assert.Equal({2}, Sql("DemoMaster", "select n from applied").Cast(Of Integer))
    End Sub

    <Fact>
    Public Sub FailingScriptStopsTheUpdateAndKeepsTheOnesBefore()
        Sql("DemoPOS", "drop table if exists applied; create table applied (n int)")
        Sql("CONTROLLER", "delete from posscript")
        ' Script 2 inserts and then fails, so its insert must not stay and script 3 must not run,
        ' leaving only 1.
        Sql("CONTROLLER", "insert into posscript values (1, $1), (2, $2), (3, $3)", "insert into applied values (1)",
            "insert into applied values (2); select * from missing", "insert into applied values (3)")
        Using Main = OpenMain("POS", "DemoPOS")
            Answer()
            Main.CmdDatabaseUpdate.PerformClick()
            Assert.Equal(2, Messages.Count)
            Assert.Contains("""missing"" does not exist", Messages(1))
            ' The first box repeats the error with the failing script's id after it.
            Assert.Equal(Messages(1) & vbNewLine & "RecordID : 2", Messages(0))
        End Using
        Assert.Equal({1}, Sql("DemoPOS", "select n from applied").Cast(Of Integer))
        ' After the failure, no connection to this database may be left idle inside an open
        ' transaction.
        Assert.Empty(Sql("DemoPOS", "select state from pg_stat_activity where datname = current_database() and state like 'idle in transaction%'"))
    End Sub

    <Fact>
    Public Sub UpdateChecksOptionServerAndDatabase()
        Using Main As New FrmMain
            Main.Show()
            Answer()
            Main.CmdDatabaseUpdate.PerformClick()
            Main.OptPOS.Checked = True
            Main.CmdDatabaseUpdate.PerformClick()
            Main.TxtIP.Text = "127.0.0.1"
            Main.CmdDatabaseUpdate.PerformClick()
            ' Items.Add returns the new item's index, which selects a name that is not a database
            ' of the option.
            Main.CboDataBase.SelectedIndex = Main.CboDataBase.Items.Add("CONTROLLER")
            Main.CmdDatabaseUpdate.PerformClick()
            Assert.Equal({"Select option first.", "Type Server IP.", "Select database to update.", "Invalid database selected."}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub LastVersionIsSavedBesideTheProgram()
        Dim Bytes As Byte() = {80, 75, 3, 4, 0, 255}
        ' Sets the master column of every bin row, and the bytes 0 and 255 check that the file
        ' gets the data unchanged.
        Sql("CONTROLLER", "update bin set master = $1", Bytes)
        Dim Dest As String = Application.StartupPath & "\THE_MASTER_Last_Version.ZIP"
        Using Main = OpenMain("Master", "DemoMaster")
            ' "Yes" answers the confirmation, and the second message, shown with an OK button, is
            ' answered OK.
            Answer("Yes")
            Main.CmdLastVersion.PerformClick()
        End Using
        Assert.Equal({"This may take several time depending on your iternet connection." & vbNewLine & "Continue",
                      "Last version downloadded sucessfully to:" & vbNewLine & Dest}, Messages)
        Assert.Equal(Bytes, IO.File.ReadAllBytes(Dest))
        IO.File.Delete(Dest)
    End Sub
End Class

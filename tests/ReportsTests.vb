Public Class ReportsTests
    ' Replaces the Reports rows of a database with these names, each with "<name> old" as its data.
    Private Sub SetReports(ByVal Database As String, ParamArray Names() As String)
        Sql(Database, "delete from reports")
        For Each Name As String In Names
            ' The data ends in " old" so that Reports can tell a row left alone from one replaced
            ' from the map.
            Sql(Database, "insert into reports (name, data) values ($1, $2)", Name, Text.Encoding.UTF8.GetBytes(Name & " old"))
        Next
    End Sub

    ' Replaces the head office's report map with these rows: name, "<name> new" as data, IsPOSReport, CompanyName.
    Private Sub SetReportMap(ParamArray Rows()() As Object)
        Sql("CONTROLLER", "delete from vwfullreportmap")
        For Each Row As Object() In Rows
            ' Values go in the view's column order, and the data gets " new", so a synced row
            ' reads back as, for example, "Sales=Sales new".
            Sql("CONTROLLER", "insert into vwfullreportmap values ($1, $2, $3, $4)", Row(0), Text.Encoding.UTF8.GetBytes(Row(0) & " new"), Row(1), Row(2))
        Next
    End Sub

    Private Function Reports(ByVal Database As String) As IEnumerable(Of Object)
        ' Name and decoded data are joined into one column and ordered by name, so a whole table
        ' compares as one list, for example {"Receipt=Receipt new"}.
        Return Sql(Database, "select name || '=' || convert_from(data, 'UTF8') from reports order by name")
    End Function

    Private Function Listed(ByVal Main As FrmMain) As IEnumerable(Of String)
        Return Main.ReportsManager1.LV.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text)
    End Function

    ' Syncronize All on a database, answered Yes; returns the reports listed after it.
    Private Function SyncronizeAll(ByVal Opt As String, ByVal Database As String) As List(Of String)
        Using Main = OpenMain(Opt, Database)
            Main.CmdReports.PerformClick()
            ' Answer comes after the opening click, so Messages holds only what Syncronize All
            ' shows, and "Yes" answers its confirmation.
            Answer("Yes")
            Main.ReportsManager1.CmdSyncronizeAll.PerformClick()
            Return Listed(Main).ToList()
        End Using
    End Function

    <Fact>
    Public Sub ReportListAndBack()
        SetReports("DemoMaster", "Stock", "Sales")
        Using Main = OpenMain("Master", "DemoMaster")
            Main.CmdReports.PerformClick()
            Assert.False(Main.Panel1.Visible)
            Assert.Equal({"Sales", "Stock"}, Listed(Main))
            Main.ReportsManager1.CmdBack.PerformClick()
            Assert.True(Main.Panel1.Visible)
            Assert.False(Main.ReportsManager1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SyncronizeAllWritesThePOSReportsOfTheHeadOffice()
        Sql("DemoPOS", "update config set headoffice_db_name = $1", "HQ")
        SetReports("DemoPOS", "Receipt")
        SetReportMap({"Receipt", 1, "HQ"}, {"Till", 1, "HQ"}, {"Sales", 0, "HQ"}, {"Other", 1, "DemoPOS"})
        ' Only map rows with IsPOSReport 1 and a CompanyName equal to the head office name set
        ' above are expected: Sales (0) and Other (DemoPOS) stay out, and Receipt is replaced.
        Assert.Equal({"Receipt", "Till"}, SyncronizeAll("POS", "DemoPOS"))
        Assert.Equal({"Are you sure ?", "Request Complete."}, Messages)
        Assert.Equal({"Receipt=Receipt new", "Till=Till new"}, Reports("DemoPOS"))
    End Sub

    <Fact>
    Public Sub SyncronizeAllFillsAnEmptyListWithAnyName()
        SetReports("DemoMaster")
        ' The quote in Owner's checks that such a name is written and listed like any other, into
        ' a reports table emptied above.
        SetReportMap({"Sales", 0, "DemoMaster"}, {"Owner's", 0, "DemoMaster"})
        Assert.Equal({"Owner's", "Sales"}, SyncronizeAll("Master", "DemoMaster"))
        Assert.Equal({"Are you sure ?", "Request Complete."}, Messages)
        Assert.Equal({"Owner's=Owner's new", "Sales=Sales new"}, Reports("DemoMaster"))
    End Sub

    <Fact>
    Public Sub UpdateThisReportOnlineWritesThatReportAlone()
        SetReports("DemoMaster", "Sales", "Stock")
        SetReportMap({"Sales", 0, "DemoMaster"}, {"Stock", 0, "DemoMaster"})
        Using Main = OpenMain("Master", "DemoMaster")
            Main.CmdReports.PerformClick()
            ' Items are ordered by name, so item 0 is Sales, and Stock must keep its old data.
            Main.ReportsManager1.LV.Items(0).Selected = True
            Answer("Yes")
            Main.ReportsManager1.UpdateReportOnlineToolStripMenuItem.PerformClick()
            Assert.Equal({"Are you sure ?", "Request Complete."}, Messages)
        End Using
        Assert.Equal({"Sales=Sales new", "Stock=Stock old"}, Reports("DemoMaster"))
    End Sub

    <Fact>
    Public Sub SyncronizeRefusesWhenNothingIsThere()
        Sql("DemoPOS", "update config set headoffice_db_name = null")
        SetReportMap({"Sales", 1, "DemoPOS"}, {"Stock", 1, "DemoMaster"})
        ' With no head office name, the POS side stops at its own message. The Master side finds
        ' no row it takes, since both rows are marked IsPOSReport 1.
        SyncronizeAll("POS", "DemoPOS")
        Assert.Equal({"Are you sure ?", "Head Office DB Name Not Set."}, Messages)
        SyncronizeAll("Master", "DemoMaster")
        Assert.Equal({"Are you sure ?", "No update available for reports."}, Messages)
    End Sub

    <Fact>
    Public Sub SaveReportAsWritesItsData()
        ' The bytes 0 and 255 check that the data reaches the file unchanged.
        Dim Data As Byte() = {0, 1, 2, 255}
        Sql("DemoMaster", "delete from reports")
        Sql("DemoMaster", "insert into reports (name, data) values ($1, $2)", "Sales", Data)
        Dim Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "Sales.rpt")
        ' Deleted first so that the Exists check below shows the cancelled save wrote nothing.
        IO.File.Delete(Path)
        Using Main = OpenMain("Master", "DemoMaster")
            Main.CmdReports.PerformClick()
            Main.ReportsManager1.LV.Items(0).Selected = True
            Answer("Cancel")
            Main.ReportsManager1.SaveReportAsToolStripMenuItem.PerformClick()
            Assert.False(IO.File.Exists(Path))
            ' The path is typed into the dialog's name box, and Answer clears the Messages of the
            ' cancelled attempt.
            Answer(Path)
            Main.ReportsManager1.SaveReportAsToolStripMenuItem.PerformClick()
            Assert.Equal({"Report Saved Successfully to :" & vbCrLf & Path}, Messages)
        End Using
        Assert.Equal(Data, IO.File.ReadAllBytes(Path))
        IO.File.Delete(Path)
    End Sub
End Class

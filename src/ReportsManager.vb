' Lists the reports stored in the local database's reports table and copies report definitions
' into that table from a central CONTROLLER database. Run builds the local connection string from
' ServerIP and DBName, keeps it in LocalCn and fills the list. The synchronization and save
' handlers reuse LocalCn, so Run must be called after the properties are set and before those
' actions. Synchronization reads matching rows from VwFullReportMap and inserts or overwrites them
' by Name in the local table. Saving writes the selected report's Data bytes to a file chosen by
' the user.
Imports ADODB
Public Class ReportsManager
    Public Event Back()
    ''' <summary>
    ''' The host sets ServerIP, DBName and DBType before Run; DBType chooses which company name
    ''' selects rows during synchronization.
    ''' </summary>
    Dim pServerIP As String
    Dim pDBName As String
    Dim pDBType As String
    Public Property ServerIP() As String
        Get
            Return pServerIP
        End Get
        Set(value As String)
            pServerIP = value
        End Set
    End Property

    Public Property DBName() As String
        Get
            Return pDBName
        End Get
        Set(value As String)
            pDBName = value
        End Set
    End Property
    Public Property DBType() As String
        Get
            Return pDBType
        End Get
        Set(value As String)
            pDBType = value
        End Set
    End Property
    ''' <summary>
    ''' Stays empty until LoadReports has run, and the other database actions open their recordsets
    ''' on it.
    ''' </summary>
    Dim LocalCn As String
    Public Sub Run()
        LoadReports()
    End Sub
    Private Sub LoadReports()
        On Error GoTo ErrHandler


        ' Each item keeps the report ID in Tag for the save handler and the Name in Text for the
        ' single-report update.
        LV.Items.Clear()

        LocalCn = "Provider=SQLOLEDB.1;Password=" & ConfigurationManager.AppSettings("SaPassword") & ";Persist Security Info=True;User ID=sa;Initial Catalog=" & DBName & ";Data Source= " & ServerIP
        Dim Rs As Recordset = New Recordset

        With Rs
            .Open("select * from reports Order By Name", LocalCn, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified)
            While Not .EOF
                Dim I As New ListViewItem
                I.Tag = .Fields("ID").Value
                I.Text = .Fields("Name").Value
                LV.Items.Add(I)

                .MoveNext()
            End While

            .Close()
        End With
        Rs = Nothing
        Exit Sub
ErrHandler:
        ' On failure the list keeps whatever rows were added before the error.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
    Private Sub StartSynchronization(Optional RptFileName As String = "")
        On Error GoTo ErrHandler


        ' Answering No cancels before any database is opened.
        If MsgBox("Are you sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim Sql As String
        Dim Rs As Recordset
        Dim RsOnline As Recordset


        ' POS databases sync POS reports for the head office named in their Config table; any
        ' other database syncs non-POS reports for its own DBName.
        If DBType = "POS" Then
            Dim RsConfig As Recordset = New Recordset
            Dim HeadOfficeDBName As String
            RsConfig.Open("Select HeadOffice_DB_Name from Config ", LocalCn)
            ' Appending "" turns a Null field into an empty string, so a missing value reaches the
            ' check below instead of raising an error.
            HeadOfficeDBName = RsConfig.Fields("HeadOffice_DB_Name").Value & ""
            RsConfig.Close()
            RsConfig = Nothing
            If HeadOfficeDBName = "" Then
                MsgBox("Head Office DB Name Not Set.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If RptFileName = "" Then
                ' Doubling each quote keeps a name with an apostrophe inside the SQL literal.
                Sql = "Select * from VwFullReportMap Where IsPOSReport = 1 AND CompanyName = '" & Replace(HeadOfficeDBName, "'", "''") & "'"
            Else
                Sql = "Select * from VwFullReportMap Where IsPOSReport = 1 AND CompanyName = '" & Replace(HeadOfficeDBName, "'", "''") & "' AND Name = '" & Replace(RptFileName, "'", "''") & "'"
            End If
        Else
            If RptFileName = "" Then
                Sql = "Select * from VwFullReportMap Where IsPOSReport = 0 AND CompanyName = '" & Replace(DBName, "'", "''") & "'"
            Else
                Sql = "Select * from VwFullReportMap Where IsPOSReport = 0 AND CompanyName = '" & Replace(DBName, "'", "''") & "' AND Name = '" & Replace(RptFileName, "'", "''") & "'"
            End If
        End If
        RsOnline = New Recordset
        With RsOnline
            ' A static cursor makes RecordCount available for the progress bar, and BOF and EOF
            ' both true means no row matched.
            .Open(Sql, "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=belbenix;Password = " & ConfigurationManager.AppSettings("ControllerPassword") & ";Initial Catalog=CONTROLLER;Data Source=sqlserver.example,1090", CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If .BOF And .EOF Then
                .Close()
                RsOnline = Nothing
                MsgBox("No update available for reports.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End With
        With PB
            .Minimum = 0
            ' For example, 5 matching rows give a Maximum of 5, with one step per row.
            .Maximum = RsOnline.RecordCount
            .Value = 0
        End With
        Rs = New Recordset
        ' The whole local table is opened so each incoming name can be searched and edited in
        ' place.
        Rs.Open("select * from reports", LocalCn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        With RsOnline
            .MoveFirst()
            While Not .EOF
                ' Find searches forward from the current row, so rewind first. MoveFirst and Find
                ' are skipped on an empty table, where they would fail.
                If Not (Rs.BOF And Rs.EOF) Then
                    Rs.MoveFirst()
                    Rs.Find("Name = '" & Replace(.Fields("Name").Value, "'", "''") & "'")
                End If
                ' EOF here means Find matched no name, or the table was empty, so a new row is
                ' added; otherwise the found row is overwritten.
                If Rs.EOF Then
                    Rs.AddNew()
                End If

                Rs.Fields("Name").Value = .Fields("Name").Value
                Rs.Fields("Data").Value = .Fields("Data").Value

                PB.Value += 1
                ' DoEvents lets the progress bar repaint during a long copy.
                Application.DoEvents()
                .MoveNext()
            End While
            .Close()
        End With
        RsOnline = Nothing

        ' ADO saves an edited row once the cursor moves off it; UpdateBatch writes whatever is
        ' still pending, such as the last edited row.
        Rs.UpdateBatch(AffectEnum.adAffectAll)

        Rs.Close()
        Rs = Nothing
        MsgBox("Request Complete.", MsgBoxStyle.Information)
        ' Only a full synchronization reloads the list.
        If RptFileName = "" Then
            LoadReports()
        End If

        Exit Sub

ErrHandler:
        ' The message is read before the cleanup lines so it reports the original error.
        Dim M As String = Err.Description
        RsOnline = Nothing
        Rs = Nothing
        MsgBox(M, MsgBoxStyle.Critical)
    End Sub
    Private Sub CmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBack.Click
        RaiseEvent Back()
    End Sub

    Private Sub CmdSyncronizeAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSyncronizeAll.Click
        StartSynchronization()
    End Sub

    Private Sub SaveReportAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveReportAsToolStripMenuItem.Click
        On Error GoTo ErrHandler

        ' Exits quietly when no item is selected.
        If LV.Items.Count = 0 OrElse LV.SelectedItems.Count = 0 OrElse LV.SelectedItems(0) Is Nothing Then Exit Sub
        ' Val turns the Tag into a number, so only a number is placed in the query below.
        Dim ID As Integer = Val(LV.SelectedItems(0).Tag)

        Dim DLG As New SaveFileDialog With {.OverwritePrompt = True, .FileName = LV.SelectedItems(0).Text}
        Dim Path As String = ""
        If DLG.ShowDialog() = DialogResult.OK Then Path = DLG.FileName
        DLG.Dispose()
        ' A cancelled dialog leaves Path empty, so nothing is read or written.
        If Path = "" Then Exit Sub

        Dim Rs As Recordset = New Recordset

        Rs.Open("Select * From Reports Where ID = " & ID, LocalCn)
        ' A binary stream writes the Data bytes to the file unchanged; adSaveCreateOverWrite
        ' replaces an existing file, which the overwrite prompt has already confirmed.
        Dim RptStream As New Stream
        RptStream.Type = StreamTypeEnum.adTypeBinary
        RptStream.Open()
        RptStream.Write(Rs.Fields("Data").Value)
        RptStream.SaveToFile(Path, SaveOptionsEnum.adSaveCreateOverWrite)
        RptStream.Close()
        Rs.Close()
        Rs = Nothing

        MsgBox("Report Saved Successfully to :" & vbCrLf & Path)

        Exit Sub

ErrHandler:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub

    Private Sub UpdateReportOnlineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateReportOnlineToolStripMenuItem.Click
        If LV.Items.Count = 0 OrElse LV.SelectedItems.Count = 0 OrElse LV.SelectedItems(0) Is Nothing Then Exit Sub
        ' The selected Name limits synchronization to that single report.
        StartSynchronization(LV.SelectedItems(0).Text)
    End Sub
End Class

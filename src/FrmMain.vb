Imports ADODB

''' <summary>
''' Form that lists the databases on a typed server which have the tables expected for the chosen
''' option (Master or POS). Against the chosen database it runs update scripts kept in the
''' CONTROLLER database, downloads the latest package, opens the reports panel, or installs the hash
''' procedure.
''' </summary>
Public Class FrmMain

    Private Sub TxtIP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtIP.Validating
        LoadDataBases()
    End Sub
    ''' <summary>
    ''' Reads the names in master's sysdatabases, minus the four system databases, and keeps only
    ''' those that pass DatabaseValidated for the current option. It runs on TxtIP validation and
    ''' whenever either option changes, so the list always matches the option. Any connection or
    ''' query error jumps to Err2, which leaves whatever names were already added in the combo.
    ''' </summary>
    Private Sub LoadDataBases() 'Only connect to Master data dase of the server and enumerates databases 
        On Error GoTo Err2
        ' A blank or whitespace-only server returns before the combo is cleared, so the previous
        ' list stays.
        If Trim(TxtIP.Text) = "" Then Exit Sub
        CboDataBase.Items.Clear()
        Dim BDName As String
        Dim StrConnect As String = _
            "Provider=SQLOLEDB.1;Password=" & ConfigurationManager.AppSettings("SaPassword") & ";Persist Security Info=True;User ID=sa;Initial Catalog=Master;Data Source=" & TxtIP.Text
        Dim RST As New ADODB.Recordset
        RST.Open("Select * from sysdatabases where name not in ('Master','TempDB','Model','MSDB')", StrConnect, _
                 ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
        While RST.EOF = False
            BDName = RST.Fields("Name").Value
            ' Each candidate opens its own probe connections, so a server with many databases is
            ' checked one database at a time.
            If DatabaseValidated(BDName) = True Then
                CboDataBase.Items.Add(BDName)
            End If
            RST.MoveNext()
        End While
        RST.Close()
        RST = Nothing
        Exit Sub
Err2:
        MsgBox(Err.Description)
        MsgBox("Could not connect to defined server.")
    End Sub
    ''' <summary>
    ''' The button stays disabled while the work runs. Every early exit re-enables it, and
    ''' DownloadLastVersion re-enables it on both success and failure.
    ''' </summary>
    Private Sub CmdLastVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLastVersion.Click
        CmdLastVersion.Enabled = False
        If OptMaster.Checked = False And OptPOS.Checked = False Then
            MsgBox("Select option first.", MsgBoxStyle.Exclamation)
            CmdLastVersion.Enabled = True
            Exit Sub
        ElseIf MsgBox("This may take several time depending on your iternet connection." & vbNewLine & "Continue", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            CmdLastVersion.Enabled = True
            Exit Sub
        End If
        DownloadLastVersion()
    End Sub
    Private Sub DownloadLastVersion()
        On Error GoTo Err1
        ' The file name depends on the option and is written next to the executable, so a second
        ' download overwrites the first.
        Dim Dest As String = Application.StartupPath & "\" & IIf(OptMaster.Checked = True, "THE_MASTER_Last_Version.ZIP", "POS_Last_Version.ZIP")
        Dim RST As ADODB.Recordset
        RST = CreateObject("ADODB.RECORDSET")
        ' Only the [Master] or [POS] column is selected, and only the first row's value is read
        ' through Fields(0).
        RST.Open("select " & IIf(OptMaster.Checked = True, "[Master]", "[POS]") & _
                 "from [BIN] As FileBin ", _
                 "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=belbenix;Password = " & ConfigurationManager.AppSettings("ControllerPassword") & ";Initial Catalog=CONTROLLER;Data Source=sqlserver.example,1090", _
                 ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Dim Stream As ADODB.Stream
        Stream = CreateObject("ADODB.Stream")
        ' A binary stream writes the field's bytes unchanged, and adSaveCreateOverWrite replaces
        ' any existing file at Dest.
        Stream.Type = ADODB.StreamTypeEnum.adTypeBinary
        Stream.Open()
        Stream.Write(RST.Fields(0).Value)
        Stream.SaveToFile(Dest, ADODB.SaveOptionsEnum.adSaveCreateOverWrite)
        Stream.Close()
        RST.Close()
        RST = Nothing
        MsgBox("Last version downloadded sucessfully to:" & vbNewLine & Dest, MsgBoxStyle.Information + MsgBoxStyle.SystemModal)
        ' Opens Explorer with the saved file already selected.
        Shell("Explorer.exe /select,""" & Dest & """", vbNormalFocus)
        CmdLastVersion.Enabled = True
        Exit Sub
Err1:
        ' Stream or RST may still be Nothing if the error came before they were created, so each
        ' is closed only when it exists and is open.
        If Not Stream Is Nothing AndAlso Stream.State = ADODB.ObjectStateEnum.adStateOpen Then Stream.Close()
        If Not RST Is Nothing AndAlso RST.State = ADODB.ObjectStateEnum.adStateOpen Then RST.Close()
        MsgBox(Err.Description & vbNewLine & "Download update failed.", MsgBoxStyle.Critical)
        CmdLastVersion.Enabled = True
    End Sub
    ''' <summary>
    ''' The first failing check shows its message. The button is re-enabled in every case, because
    ''' DoUpdate handles its own errors and returns normally.
    ''' </summary>
    Private Sub CmdDatabaseUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDatabaseUpdate.Click
        CmdDatabaseUpdate.Enabled = False
        If OptMaster.Checked = False And OptPOS.Checked = False Then
            MsgBox("Select option first.", MsgBoxStyle.Exclamation)
        ElseIf TxtIP.Text = "" Then
            MsgBox("Type Server IP.", MsgBoxStyle.Exclamation)
        ElseIf CboDataBase.Text = "" Then
            MsgBox("Select database to update.", MsgBoxStyle.Exclamation)
        ElseIf DatabaseValidated(CboDataBase.Text) = False Then
            MsgBox("Invalid database selected.", MsgBoxStyle.Exclamation)
        Else
            If OptPOS.Checked Then
                DoUpdate("POS")
            Else
                DoUpdate("MASTER")
            End If
        End If
        CmdDatabaseUpdate.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns True only if both probe queries succeed: PostStk and TransactionsDetails for Master,
    ''' Header and Expenses for POS. Any error jumps to Err1, which falls through to End Function
    ''' and returns the default False. For example, a POS database probed while OptMaster is checked
    ''' fails on PostStk and yields False.
    ''' </summary>
    Private Function DatabaseValidated(ByVal StrDbName As String) As Boolean
        On Error GoTo Err1
        Dim RST As New ADODB.Recordset
        Dim StrConnect As String = _
            "Provider=SQLOLEDB.1;Password=" & ConfigurationManager.AppSettings("SaPassword") & ";Persist Security Info=True;User ID=sa;Initial Catalog=" & StrDbName & ";Data Source= " & Trim(TxtIP.Text)
        If OptMaster.Checked Then
            RST.Open("Select top 1 * from PostStk", StrConnect, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            RST.Close()
            RST.Open("Select top 1 * from TransactionsDetails", StrConnect, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            RST.Close()
            RST = Nothing
        Else
            RST.Open("Select top 1 * from Header", StrConnect, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            RST.Close()
            RST.Open("Select top 1 * from Expenses", StrConnect, ADODB.CursorTypeEnum.adOpenUnspecified, ADODB.LockTypeEnum.adLockUnspecified)
            RST.Close()
            RST = Nothing
        End If
        Return True
Err1:
    End Function
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        End
    End Sub
    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then End
    End Sub
    ''' <summary>
    ''' Loads every script ordered by ID from POSScript or MasterScript, then runs each one against
    ''' the selected database in its own transaction, committing before moving on. A failure stops
    ''' the run and rolls back only the current script. For example, with IDs 1, 2 and 3, a failure
    ''' in 3 leaves 1 and 2 applied and reports RecordID 3.
    ''' </summary>
    Private Sub DoUpdate(ByVal DBType As String)
        On Error GoTo Err2
        Dim ScriptCode, ScriptTableName As String
        If DBType = "POS" Then
            ScriptTableName = "POSScript"
        Else
            ScriptTableName = "MasterScript"
        End If
        PB.Minimum = 0
        PB.Value = 0
        Dim CurrentScriptId As Long
        Dim RST_Updates As ADODB.Recordset
        RST_Updates = New ADODB.Recordset
        With RST_Updates
            ' A client-side cursor makes RecordCount known and keeps the rows readable after the
            ' connection is detached.
            .CursorLocation = CursorLocationEnum.adUseClient
            .LockType = LockTypeEnum.adLockBatchOptimistic
            .Open("Select * from  " & ScriptTableName & " ORDER BY ID", _
                  "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=belbenix;Password = " & ConfigurationManager.AppSettings("ControllerPassword") & ";Initial Catalog=CONTROLLER;Data Source=sqlserver.example,1090", _
                  ADODB.CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            .ActiveConnection = Nothing 'To avoid transaction in disconnected mode
        End With
        Application.DoEvents()
        If RST_Updates.RecordCount = 0 Then
            MsgBox("No update is available.", MsgBoxStyle.Exclamation)
            RST_Updates.Close()
            RST_Updates = Nothing
            ' With no scripts available, the whole form is closed rather than left open.
            Me.Close()
            Exit Sub
        End If
        Dim Conn As ADODB.Connection
        Conn = New ADODB.Connection
        ' These flags tell the error handler whether there is a connection to close and an open
        ' transaction to roll back.
        Dim ConnOpened As Boolean
        Dim ExecuteFailed As Boolean
        With Conn
            PB.Minimum = 0
            PB.Maximum = RST_Updates.RecordCount
            PB.Value = 0
            .Open("Provider=SQLOLEDB.1;Password=" & ConfigurationManager.AppSettings("SaPassword") & ";Persist Security Info=True;User ID=sa;Initial Catalog=" & _
                  CboDataBase.Text & ";Data Source= " & Trim(TxtIP.Text), "", "")
            ConnOpened = True
            Do While RST_Updates.EOF = False
                .BeginTrans()
                ' Set before Execute and cleared only after CommitTrans, so any error in between
                ' marks the transaction as still open.
                ExecuteFailed = True
                CurrentScriptId = RST_Updates.Fields("ID").Value
                ScriptCode = RST_Updates.Fields("Script").Value & vbNullString
                ' An empty script skips Execute but still commits an empty transaction and
                ' advances the progress bar.
                If ScriptCode <> "" Then
                    .Execute(ScriptCode)
                End If
                .CommitTrans()
                ExecuteFailed = False
                PB.Value = PB.Value + 1
                RST_Updates.MoveNext()
                ' Lets the progress bar repaint between scripts.
                Application.DoEvents()
            Loop
            .Close()
            Conn = Nothing
            RST_Updates.Close()
            RST_Updates = Nothing
        End With
        MsgBox("Update Completeed successfully.", MsgBoxStyle.Information)
        Exit Sub
Err2:
        Dim ErrDesc As String = Err.Description
        ' CurrentScriptId is still 0 if the failure came before the first row was read, such as a
        ' failed connection to the controller database.
        MsgBox(ErrDesc & vbNewLine & "RecordID : " & CurrentScriptId, MsgBoxStyle.Exclamation)
        RST_Updates = Nothing
        If ConnOpened Then
            If ExecuteFailed Then
                Conn.RollbackTrans()
            End If
            Conn.Close()
        End If
        Conn = Nothing
        MsgBox(ErrDesc, MsgBoxStyle.Critical)
    End Sub

    Private Sub CmdReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReports.Click
        CmdReports.Enabled = False
        ShowReportManager()
        CmdReports.Enabled = True
    End Sub
    ''' <summary>
    ''' Applies the same checks as the update button, then hands the type, database and trimmed
    ''' server to ReportsManager1. It runs the manager and swaps panels; the Back event reverses the
    ''' swap.
    ''' </summary>
    Private Sub ShowReportManager()
        If OptMaster.Checked = False And OptPOS.Checked = False Then
            MsgBox("Select option first.", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf TxtIP.Text = "" Then
            MsgBox("Type Server IP.", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf CboDataBase.Text = "" Then
            MsgBox("Select database to update.", MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf DatabaseValidated(CboDataBase.Text) = False Then
            MsgBox("Invalid database selected.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With ReportsManager1
            If OptMaster.Checked = True Then
                .DBType = "MASTER"
            Else
                .DBType = "POS"
            End If
            .DBName = CboDataBase.Text
            .ServerIP = Trim(TxtIP.Text)
            .Run()
            .Visible = True
            Panel1.Visible = False
        End With
    End Sub
    Private Sub ReportsManager1_Back() Handles ReportsManager1.Back
        Panel1.Visible = True
        ReportsManager1.Visible = False
    End Sub

    ''' <summary>
    ''' Changing the option changes which tables DatabaseValidated probes, so the list is rebuilt.
    ''' </summary>
    Private Sub OptPOS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptPOS.CheckedChanged
        TxtIP.Enabled = True
        LoadDataBases()
    End Sub

    Private Sub OptMaster_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptMaster.CheckedChanged
        TxtIP.Enabled = True
        LoadDataBases()
    End Sub


    ''' <summary>
    ''' Connects as sa to the selected database and sets TRUSTWORTHY on it. It drops GET_HASH_CODE
    ''' and CREATE_HASH_LIB, then recreates and runs CREATE_HASH_LIB, which enables CLR and
    ''' registers the HASH_LIB assembly. Finally it creates GET_HASH_CODE bound to a method in that
    ''' assembly. GET_HASH_CODE is dropped first because SQL Server will not drop an assembly that a
    ''' procedure still references, and the assembly must exist before the external procedure is
    ''' created.
    ''' </summary>
    Private Sub LblHashBuilder_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LblHashBuilder.LinkClicked
        On Error GoTo L0

        'Activar    a leitura de um servidor extrangeiro
        Dim Conn As ADODB.Connection
        Conn = New ADODB.Connection
        With Conn
            .Open("Provider=SQLOLEDB.1;Persist Security Info=False;User ID=sa;Password = " & ConfigurationManager.AppSettings("SaPassword") & ";Initial Catalog=" & CboDataBase.Text & ";Data Source=" & TxtIP.Text)
            ' Doubling ] escapes the database name inside the square brackets.
            .Execute("ALTER DATABASE [" & CboDataBase.Text.Replace("]", "]]") & "] SET TRUSTWORTHY On")

            'Apagar o objecto criado
            .Execute("if exists (select name from sysobjects where xtype = 'pc' and name = 'GET_HASH_CODE') drop proc GET_HASH_CODE")
            .Execute("if exists (select name from sysobjects where xtype = 'p' and name = 'CREATE_HASH_LIB') drop proc CREATE_HASH_LIB")
            Dim StrSql As String

            'Criar o procedimento CREATE_HASH_LIB que regista a assembly HASH_LIB
            StrSql = "  Create Proc CREATE_HASH_LIB  as " & vbNewLine & _
                    " Begin " & vbNewLine & _
                    " Set NoCount On " & vbNewLine & _
                    " Declare @Dll_Path nvarchar(255) " & vbNewLine & _
                    " Set @Dll_Path = 'C:\THE MASTER HASH LIB\HASH_LIB.dll' " & vbNewLine & vbNewLine & _
                    " EXEC sp_configure @configname = 'clr enabled', @configvalue = 1 " & vbNewLine & _
                    " EXEC sp_configure @configname = 'Ole Automation Procedures', @configvalue = 1 " & vbNewLine & _
                    " RECONFIGURE With OVERRIDE " & vbNewLine & _
                    " If EXISTS(SELECT 1 FROM sys.assemblies WHERE NAME = 'HASH_LIB') DROP ASSEMBLY HASH_LIB " & vbNewLine & _
                    " ALTER DATABASE [" & CboDataBase.Text.Replace("]", "]]") & "] Set TRUSTWORTHY On " & vbNewLine & _
                    " CREATE ASSEMBLY HASH_LIB AUTHORIZATION dbo FROM @Dll_Path With PERMISSION_SET = UNSAFE" & vbTab & " " & vbNewLine & _
                    " Set NoCount Off " & vbNewLine & _
                    " End " & vbNewLine
            .Execute(StrSql)
            .Execute("EXEC CREATE_HASH_LIB")

            StrSql = " CREATE PROC GET_HASH_CODE(@KEY nvarchar(250) OUTPUT,@ReturnValue nvarchar(250) OUTPUT) " & vbNewLine & _
                    " AS " & vbNewLine & _
                    " EXTERNAL NAME HASH_LIB.[HASH_LIB.MyLib.HASH_GENERATOR].[GetHashCode] "
            .Execute(StrSql)
            Conn.Close()
            Conn = Nothing
            MsgBox("O construtor de código HASH foi creado com successo.", MsgBoxStyle.Information)
        End With
        Exit Sub
L0:
        Dim n As Double = Err.Number
        Dim Desc As String = Err.Description
        ' This single error number resumes at the statement after the one that failed, so the
        ' remaining steps still run. Any other error shows its message and stops, leaving in place
        ' whatever objects were already created.
        If n = -2147217871 Then
            Resume Next
        End If
        MsgBox(Desc, MsgBoxStyle.Exclamation)
        Err.Clear()
        Exit Sub
    End Sub
End Class

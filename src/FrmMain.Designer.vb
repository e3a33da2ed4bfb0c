<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.OptPOS = New System.Windows.Forms.RadioButton()
        Me.OptMaster = New System.Windows.Forms.RadioButton()
        Me.TxtIP = New System.Windows.Forms.TextBox()
        Me.CboDataBase = New System.Windows.Forms.ComboBox()
        Me.CmdDatabaseUpdate = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.CmdLastVersion = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdReports = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ReportsManager1 = New THE_MASTER_DB_ONLINE_UPDATE.ReportsManager()
        Me.LblHashBuilder = New System.Windows.Forms.LinkLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'OptPOS
        '
        Me.OptPOS.AutoSize = True
        Me.OptPOS.Location = New System.Drawing.Point(24, 18)
        Me.OptPOS.Name = "OptPOS"
        Me.OptPOS.Size = New System.Drawing.Size(45, 17)
        Me.OptPOS.TabIndex = 0
        Me.OptPOS.TabStop = True
        Me.OptPOS.Text = "POS"
        Me.OptPOS.UseVisualStyleBackColor = True
        '
        'OptMaster
        '
        Me.OptMaster.AutoSize = True
        Me.OptMaster.Location = New System.Drawing.Point(24, 41)
        Me.OptMaster.Name = "OptMaster"
        Me.OptMaster.Size = New System.Drawing.Size(58, 17)
        Me.OptMaster.TabIndex = 1
        Me.OptMaster.TabStop = True
        Me.OptMaster.Text = "Master"
        Me.OptMaster.UseVisualStyleBackColor = True
        '
        'TxtIP
        '
        Me.TxtIP.Enabled = False
        Me.TxtIP.Location = New System.Drawing.Point(22, 62)
        Me.TxtIP.Name = "TxtIP"
        Me.TxtIP.Size = New System.Drawing.Size(292, 20)
        Me.TxtIP.TabIndex = 2
        '
        'CboDataBase
        '
        Me.CboDataBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDataBase.FormattingEnabled = True
        Me.CboDataBase.Location = New System.Drawing.Point(22, 88)
        Me.CboDataBase.Name = "CboDataBase"
        Me.CboDataBase.Size = New System.Drawing.Size(292, 21)
        Me.CboDataBase.TabIndex = 3
        '
        'CmdDatabaseUpdate
        '
        Me.CmdDatabaseUpdate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdDatabaseUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdDatabaseUpdate.Location = New System.Drawing.Point(8, 8)
        Me.CmdDatabaseUpdate.Name = "CmdDatabaseUpdate"
        Me.CmdDatabaseUpdate.Size = New System.Drawing.Size(324, 29)
        Me.CmdDatabaseUpdate.TabIndex = 4
        Me.CmdDatabaseUpdate.Text = "Start Database Update"
        Me.CmdDatabaseUpdate.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(340, 324)
        Me.TabControl1.TabIndex = 5
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LblHashBuilder)
        Me.TabPage1.Controls.Add(Me.OptPOS)
        Me.TabPage1.Controls.Add(Me.OptMaster)
        Me.TabPage1.Controls.Add(Me.PB)
        Me.TabPage1.Controls.Add(Me.CboDataBase)
        Me.TabPage1.Controls.Add(Me.TxtIP)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPage1.Size = New System.Drawing.Size(332, 298)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Update Options"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PB
        '
        Me.PB.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PB.Location = New System.Drawing.Point(5, 266)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(322, 27)
        Me.PB.TabIndex = 9
        '
        'CmdLastVersion
        '
        Me.CmdLastVersion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdLastVersion.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdLastVersion.Location = New System.Drawing.Point(8, 43)
        Me.CmdLastVersion.Name = "CmdLastVersion"
        Me.CmdLastVersion.Size = New System.Drawing.Size(324, 29)
        Me.CmdLastVersion.TabIndex = 6
        Me.CmdLastVersion.Text = "Get last version"
        Me.CmdLastVersion.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.CausesValidation = False
        Me.CmdExit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdExit.Location = New System.Drawing.Point(5, 5)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(340, 34)
        Me.CmdExit.TabIndex = 7
        Me.CmdExit.Text = "Exit"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdReports
        '
        Me.CmdReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdReports.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdReports.Location = New System.Drawing.Point(8, 78)
        Me.CmdReports.Name = "CmdReports"
        Me.CmdReports.Size = New System.Drawing.Size(324, 31)
        Me.CmdReports.TabIndex = 8
        Me.CmdReports.Text = "Manage Reports"
        Me.CmdReports.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(350, 451)
        Me.Panel1.TabIndex = 11
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TabControl1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(340, 324)
        Me.Panel2.TabIndex = 12
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CmdLastVersion, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdDatabaseUpdate, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.CmdReports, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(5, 329)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(5)
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(340, 117)
        Me.TableLayoutPanel1.TabIndex = 10
        '
        'Panel3
        '
        Me.Panel3.CausesValidation = False
        Me.Panel3.Controls.Add(Me.CmdExit)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(5, 456)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(350, 44)
        Me.Panel3.TabIndex = 12
        '
        'ReportsManager1
        '
        Me.ReportsManager1.BackColor = System.Drawing.SystemColors.Control
        Me.ReportsManager1.DBName = Nothing
        Me.ReportsManager1.DBType = Nothing
        Me.ReportsManager1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReportsManager1.Location = New System.Drawing.Point(5, 5)
        Me.ReportsManager1.Name = "ReportsManager1"
        Me.ReportsManager1.Padding = New System.Windows.Forms.Padding(5)
        Me.ReportsManager1.ServerIP = Nothing
        Me.ReportsManager1.Size = New System.Drawing.Size(350, 451)
        Me.ReportsManager1.TabIndex = 10
        Me.ReportsManager1.Visible = False
        '
        'LblHashBuilder
        '
        Me.LblHashBuilder.AutoSize = True
        Me.LblHashBuilder.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.LblHashBuilder.Location = New System.Drawing.Point(26, 112)
        Me.LblHashBuilder.Name = "LblHashBuilder"
        Me.LblHashBuilder.Size = New System.Drawing.Size(191, 13)
        Me.LblHashBuilder.TabIndex = 10
        Me.LblHashBuilder.TabStop = True
        Me.LblHashBuilder.Text = "Executar o construtor de código HASH"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(360, 505)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ReportsManager1)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMain"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "THE MASTER DATABASE ONLINE UPDATE"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OptPOS As System.Windows.Forms.RadioButton
    Friend WithEvents OptMaster As System.Windows.Forms.RadioButton
    Friend WithEvents TxtIP As System.Windows.Forms.TextBox
    Friend WithEvents CboDataBase As System.Windows.Forms.ComboBox
    Friend WithEvents CmdDatabaseUpdate As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents CmdLastVersion As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdReports As System.Windows.Forms.Button
    Public WithEvents PB As System.Windows.Forms.ProgressBar
    Friend WithEvents ReportsManager1 As THE_MASTER_DB_ONLINE_UPDATE.ReportsManager
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LblHashBuilder As System.Windows.Forms.LinkLabel

End Class

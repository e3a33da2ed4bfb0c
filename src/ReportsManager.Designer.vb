<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportsManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.LV = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CmdBack = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.CmdSyncronizeAll = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PB = New System.Windows.Forms.ProgressBar()
        Me.MnuReportOption = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UpdateReportOnlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveReportAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.MnuReportOption.SuspendLayout()
        Me.SuspendLayout()
        '
        'LV
        '
        Me.LV.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.LV.ContextMenuStrip = Me.MnuReportOption
        Me.LV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV.FullRowSelect = True
        Me.LV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LV.HideSelection = False
        Me.LV.Location = New System.Drawing.Point(5, 5)
        Me.LV.Name = "LV"
        Me.LV.Size = New System.Drawing.Size(276, 315)
        Me.LV.TabIndex = 3
        Me.LV.UseCompatibleStateImageBehavior = False
        Me.LV.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 260
        '
        'CmdBack
        '
        Me.CmdBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdBack.Location = New System.Drawing.Point(5, 5)
        Me.CmdBack.Name = "CmdBack"
        Me.CmdBack.Size = New System.Drawing.Size(304, 34)
        Me.CmdBack.TabIndex = 4
        Me.CmdBack.Text = "Back"
        Me.CmdBack.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LV)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel1.Size = New System.Drawing.Size(286, 325)
        Me.Panel1.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(5, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(296, 370)
        Me.Panel2.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.CmdSyncronizeAll)
        Me.Panel5.Controls.Add(Me.PB)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(5, 330)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel5.Size = New System.Drawing.Size(286, 35)
        Me.Panel5.TabIndex = 8
        '
        'CmdSyncronizeAll
        '
        Me.CmdSyncronizeAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CmdSyncronizeAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmdSyncronizeAll.Location = New System.Drawing.Point(5, 5)
        Me.CmdSyncronizeAll.Name = "CmdSyncronizeAll"
        Me.CmdSyncronizeAll.Size = New System.Drawing.Size(276, 25)
        Me.CmdSyncronizeAll.TabIndex = 4
        Me.CmdSyncronizeAll.Text = "Syncronize All"
        Me.CmdSyncronizeAll.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.CmdBack)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(5, 411)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(314, 44)
        Me.Panel3.TabIndex = 7
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(5, 5)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(314, 406)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPage1.Size = New System.Drawing.Size(306, 380)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "System Reports"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PB
        '
        Me.PB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB.Location = New System.Drawing.Point(5, 5)
        Me.PB.Name = "PB"
        Me.PB.Size = New System.Drawing.Size(276, 25)
        Me.PB.TabIndex = 5
        '
        'MnuReportOption
        '
        Me.MnuReportOption.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateReportOnlineToolStripMenuItem, Me.SaveReportAsToolStripMenuItem})
        Me.MnuReportOption.Name = "MnuReportOption"
        Me.MnuReportOption.Size = New System.Drawing.Size(214, 70)
        '
        'UpdateReportOnlineToolStripMenuItem
        '
        Me.UpdateReportOnlineToolStripMenuItem.Name = "UpdateReportOnlineToolStripMenuItem"
        Me.UpdateReportOnlineToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.UpdateReportOnlineToolStripMenuItem.Text = "Update This Report Online"
        '
        'SaveReportAsToolStripMenuItem
        '
        Me.SaveReportAsToolStripMenuItem.Name = "SaveReportAsToolStripMenuItem"
        Me.SaveReportAsToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.SaveReportAsToolStripMenuItem.Text = "Save Report As"
        '
        'ReportsManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Name = "ReportsManager"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(324, 460)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.MnuReportOption.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CmdBack As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents CmdSyncronizeAll As System.Windows.Forms.Button
    Public WithEvents PB As System.Windows.Forms.ProgressBar
    Friend WithEvents MnuReportOption As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UpdateReportOnlineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveReportAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class

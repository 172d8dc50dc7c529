<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mnsMain = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExportHtml = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.tlsMain = New System.Windows.Forms.ToolStrip
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton
        Me.tsbSave = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveAs = New System.Windows.Forms.ToolStripButton
        Me.tssSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbExportHtml = New System.Windows.Forms.ToolStripButton
        Me.stsMain = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.splMain = New System.Windows.Forms.SplitContainer
        Me.splLeft = New System.Windows.Forms.SplitContainer
        Me.pgdCase = New System.Windows.Forms.PropertyGrid
        Me.splSection = New System.Windows.Forms.SplitContainer
        Me.lstRegions = New System.Windows.Forms.ListBox
        Me.lstSections = New System.Windows.Forms.ListBox
        Me.pgdSection = New System.Windows.Forms.PropertyGrid
        Me.rtbText = New System.Windows.Forms.RichTextBox
        Me.pnlText = New System.Windows.Forms.Panel
        Me.btnApply = New System.Windows.Forms.Button
        Me.mnsMain.SuspendLayout()
        Me.tlsMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.splLeft.Panel1.SuspendLayout()
        Me.splLeft.Panel2.SuspendLayout()
        Me.splLeft.SuspendLayout()
        Me.splSection.Panel1.SuspendLayout()
        Me.splSection.Panel2.SuspendLayout()
        Me.splSection.SuspendLayout()
        Me.pnlText.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnsMain
        '
        Me.mnsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.mnsMain.Location = New System.Drawing.Point(0, 0)
        Me.mnsMain.Name = "mnsMain"
        Me.mnsMain.Size = New System.Drawing.Size(792, 24)
        Me.mnsMain.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.mnuSeparator1, Me.mnuExportHtml, Me.mnuSeparator2, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "File"
        '
        'mnuOpen
        '
        Me.mnuOpen.Name = "mnuOpen"
        Me.mnuOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpen.Text = "Open..."
        '
        'mnuSave
        '
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Text = "Save As..."
        '
        'mnuSeparator1
        '
        Me.mnuSeparator1.Name = "mnuSeparator1"
        '
        'mnuExportHtml
        '
        Me.mnuExportHtml.Name = "mnuExportHtml"
        Me.mnuExportHtml.Text = "Export HTML..."
        '
        'mnuSeparator2
        '
        Me.mnuSeparator2.Name = "mnuSeparator2"
        '
        'mnuExit
        '
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "Exit"
        '
        'tlsMain
        '
        Me.tlsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbOpen, Me.tsbSave, Me.tsbSaveAs, Me.tssSeparator1, Me.tsbExportHtml})
        Me.tlsMain.Location = New System.Drawing.Point(0, 24)
        Me.tlsMain.Name = "tlsMain"
        Me.tlsMain.Size = New System.Drawing.Size(792, 25)
        Me.tlsMain.TabIndex = 1
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Text = "Open"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Text = "Save"
        '
        'tsbSaveAs
        '
        Me.tsbSaveAs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSaveAs.Name = "tsbSaveAs"
        Me.tsbSaveAs.Text = "Save As"
        '
        'tssSeparator1
        '
        Me.tssSeparator1.Name = "tssSeparator1"
        '
        'tsbExportHtml
        '
        Me.tsbExportHtml.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbExportHtml.Name = "tsbExportHtml"
        Me.tsbExportHtml.Text = "Export HTML"
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.stsMain.Location = New System.Drawing.Point(0, 544)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(792, 22)
        Me.stsMain.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'splMain
        '
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.Location = New System.Drawing.Point(0, 49)
        Me.splMain.Name = "splMain"
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.splLeft)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.rtbText)
        Me.splMain.Panel2.Controls.Add(Me.pnlText)
        Me.splMain.Size = New System.Drawing.Size(792, 495)
        Me.splMain.SplitterDistance = 330
        Me.splMain.TabIndex = 2
        '
        'splLeft
        '
        Me.splLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splLeft.Location = New System.Drawing.Point(0, 0)
        Me.splLeft.Name = "splLeft"
        Me.splLeft.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splLeft.Panel1
        '
        Me.splLeft.Panel1.Controls.Add(Me.pgdCase)
        '
        'splLeft.Panel2
        '
        Me.splLeft.Panel2.Controls.Add(Me.splSection)
        Me.splLeft.Size = New System.Drawing.Size(330, 495)
        Me.splLeft.SplitterDistance = 110
        Me.splLeft.TabIndex = 0
        '
        'pgdCase
        '
        Me.pgdCase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgdCase.HelpVisible = False
        Me.pgdCase.Location = New System.Drawing.Point(0, 0)
        Me.pgdCase.Name = "pgdCase"
        Me.pgdCase.PropertySort = System.Windows.Forms.PropertySort.NoSort
        Me.pgdCase.Size = New System.Drawing.Size(330, 110)
        Me.pgdCase.TabIndex = 0
        Me.pgdCase.ToolbarVisible = False
        '
        'splSection
        '
        Me.splSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splSection.Location = New System.Drawing.Point(0, 0)
        Me.splSection.Name = "splSection"
        Me.splSection.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splSection.Panel1
        '
        Me.splSection.Panel1.Controls.Add(Me.lstRegions)
        Me.splSection.Panel1.Controls.Add(Me.lstSections)
        '
        'splSection.Panel2
        '
        Me.splSection.Panel2.Controls.Add(Me.pgdSection)
        Me.splSection.Size = New System.Drawing.Size(330, 381)
        Me.splSection.SplitterDistance = 110
        Me.splSection.TabIndex = 0
        '
        'lstRegions
        '
        Me.lstRegions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRegions.FormattingEnabled = True
        Me.lstRegions.IntegralHeight = False
        Me.lstRegions.Location = New System.Drawing.Point(160, 0)
        Me.lstRegions.Name = "lstRegions"
        Me.lstRegions.Size = New System.Drawing.Size(170, 110)
        Me.lstRegions.TabIndex = 1
        '
        'lstSections
        '
        Me.lstSections.Dock = System.Windows.Forms.DockStyle.Left
        Me.lstSections.FormattingEnabled = True
        Me.lstSections.IntegralHeight = False
        Me.lstSections.Location = New System.Drawing.Point(0, 0)
        Me.lstSections.Name = "lstSections"
        Me.lstSections.Size = New System.Drawing.Size(160, 110)
        Me.lstSections.TabIndex = 0
        '
        'pgdSection
        '
        Me.pgdSection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgdSection.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.pgdSection.Location = New System.Drawing.Point(0, 0)
        Me.pgdSection.Name = "pgdSection"
        Me.pgdSection.Size = New System.Drawing.Size(330, 267)
        Me.pgdSection.TabIndex = 0
        Me.pgdSection.ToolbarVisible = False
        '
        'rtbText
        '
        Me.rtbText.AcceptsTab = True
        Me.rtbText.DetectUrls = False
        Me.rtbText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbText.Font = New System.Drawing.Font("Courier New", 9.0!)
        Me.rtbText.Location = New System.Drawing.Point(0, 0)
        Me.rtbText.Name = "rtbText"
        Me.rtbText.Size = New System.Drawing.Size(458, 460)
        Me.rtbText.TabIndex = 0
        Me.rtbText.Text = ""
        Me.rtbText.WordWrap = False
        '
        'pnlText
        '
        Me.pnlText.Controls.Add(Me.btnApply)
        Me.pnlText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlText.Location = New System.Drawing.Point(0, 460)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Size = New System.Drawing.Size(458, 35)
        Me.pnlText.TabIndex = 1
        '
        'btnApply
        '
        Me.btnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnApply.Location = New System.Drawing.Point(371, 6)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 0
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.splMain)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.tlsMain)
        Me.Controls.Add(Me.mnsMain)
        Me.MainMenuStrip = Me.mnsMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "D-AMPS"
        Me.mnsMain.ResumeLayout(False)
        Me.mnsMain.PerformLayout()
        Me.tlsMain.ResumeLayout(False)
        Me.tlsMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.ResumeLayout(False)
        Me.splLeft.Panel1.ResumeLayout(False)
        Me.splLeft.Panel2.ResumeLayout(False)
        Me.splLeft.ResumeLayout(False)
        Me.splSection.Panel1.ResumeLayout(False)
        Me.splSection.Panel2.ResumeLayout(False)
        Me.splSection.ResumeLayout(False)
        Me.pnlText.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnsMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExportHtml As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlsMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExportHtml As System.Windows.Forms.ToolStripButton
    Friend WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents splLeft As System.Windows.Forms.SplitContainer
    Friend WithEvents pgdCase As System.Windows.Forms.PropertyGrid
    Friend WithEvents splSection As System.Windows.Forms.SplitContainer
    Friend WithEvents lstSections As System.Windows.Forms.ListBox
    Friend WithEvents lstRegions As System.Windows.Forms.ListBox
    Friend WithEvents pgdSection As System.Windows.Forms.PropertyGrid
    Friend WithEvents rtbText As System.Windows.Forms.RichTextBox
    Friend WithEvents pnlText As System.Windows.Forms.Panel
    Friend WithEvents btnApply As System.Windows.Forms.Button
End Class

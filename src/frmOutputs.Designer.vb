<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOutputs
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
        Me.components = New System.ComponentModel.Container
        Me.splMain = New System.Windows.Forms.SplitContainer
        Me.lblType = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.lblGroup = New System.Windows.Forms.Label
        Me.cboGroup = New System.Windows.Forms.ComboBox
        Me.lblVoltage = New System.Windows.Forms.Label
        Me.cboVoltage = New System.Windows.Forms.ComboBox
        Me.lblSpecial = New System.Windows.Forms.Label
        Me.cboSpecial = New System.Windows.Forms.ComboBox
        Me.lblRegion = New System.Windows.Forms.Label
        Me.cboRegion = New System.Windows.Forms.ComboBox
        Me.lblFiles = New System.Windows.Forms.Label
        Me.lvwFiles = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colTitle = New System.Windows.Forms.ColumnHeader
        Me.btnBuild = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.zgcGraph = New ZedGraph.ZedGraphControl
        Me.stsStatus = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.stsStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'splMain
        '
        Me.splMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splMain.Location = New System.Drawing.Point(0, 0)
        Me.splMain.Name = "splMain"
        Me.splMain.Panel1.Controls.Add(Me.lblType)
        Me.splMain.Panel1.Controls.Add(Me.cboType)
        Me.splMain.Panel1.Controls.Add(Me.lblGroup)
        Me.splMain.Panel1.Controls.Add(Me.cboGroup)
        Me.splMain.Panel1.Controls.Add(Me.lblVoltage)
        Me.splMain.Panel1.Controls.Add(Me.cboVoltage)
        Me.splMain.Panel1.Controls.Add(Me.lblSpecial)
        Me.splMain.Panel1.Controls.Add(Me.cboSpecial)
        Me.splMain.Panel1.Controls.Add(Me.lblRegion)
        Me.splMain.Panel1.Controls.Add(Me.cboRegion)
        Me.splMain.Panel1.Controls.Add(Me.lblFiles)
        Me.splMain.Panel1.Controls.Add(Me.lvwFiles)
        Me.splMain.Panel1.Controls.Add(Me.btnBuild)
        Me.splMain.Panel1.Controls.Add(Me.btnStop)
        Me.splMain.Panel1.Controls.Add(Me.btnClose)
        Me.splMain.Panel2.Controls.Add(Me.zgcGraph)
        Me.splMain.Size = New System.Drawing.Size(820, 538)
        Me.splMain.SplitterDistance = 270
        Me.splMain.TabIndex = 0
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(9, 9)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(250, 16)
        Me.lblType.TabIndex = 0
        Me.lblType.Text = "Type:"
        '
        'cboType
        '
        Me.cboType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(12, 26)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(247, 21)
        Me.cboType.TabIndex = 1
        '
        'lblGroup
        '
        Me.lblGroup.Location = New System.Drawing.Point(9, 53)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(250, 16)
        Me.lblGroup.TabIndex = 2
        Me.lblGroup.Text = "Group:"
        '
        'cboGroup
        '
        Me.cboGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.Location = New System.Drawing.Point(12, 70)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(247, 21)
        Me.cboGroup.TabIndex = 3
        '
        'lblVoltage
        '
        Me.lblVoltage.Location = New System.Drawing.Point(9, 97)
        Me.lblVoltage.Name = "lblVoltage"
        Me.lblVoltage.Size = New System.Drawing.Size(250, 16)
        Me.lblVoltage.TabIndex = 4
        Me.lblVoltage.Text = "Voltage:"
        '
        'cboVoltage
        '
        Me.cboVoltage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboVoltage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVoltage.FormattingEnabled = True
        Me.cboVoltage.Location = New System.Drawing.Point(12, 114)
        Me.cboVoltage.Name = "cboVoltage"
        Me.cboVoltage.Size = New System.Drawing.Size(247, 21)
        Me.cboVoltage.TabIndex = 5
        '
        'lblSpecial
        '
        Me.lblSpecial.Location = New System.Drawing.Point(9, 141)
        Me.lblSpecial.Name = "lblSpecial"
        Me.lblSpecial.Size = New System.Drawing.Size(250, 16)
        Me.lblSpecial.TabIndex = 6
        Me.lblSpecial.Text = "Special:"
        '
        'cboSpecial
        '
        Me.cboSpecial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSpecial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpecial.FormattingEnabled = True
        Me.cboSpecial.Location = New System.Drawing.Point(12, 158)
        Me.cboSpecial.Name = "cboSpecial"
        Me.cboSpecial.Size = New System.Drawing.Size(247, 21)
        Me.cboSpecial.TabIndex = 7
        '
        'lblRegion
        '
        Me.lblRegion.Location = New System.Drawing.Point(9, 185)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(250, 16)
        Me.lblRegion.TabIndex = 8
        Me.lblRegion.Text = "Region:"
        '
        'cboRegion
        '
        Me.cboRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRegion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRegion.FormattingEnabled = True
        Me.cboRegion.Location = New System.Drawing.Point(12, 202)
        Me.cboRegion.Name = "cboRegion"
        Me.cboRegion.Size = New System.Drawing.Size(247, 21)
        Me.cboRegion.TabIndex = 9
        '
        'lblFiles
        '
        Me.lblFiles.Location = New System.Drawing.Point(9, 229)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(250, 16)
        Me.lblFiles.TabIndex = 10
        Me.lblFiles.Text = "Files:"
        '
        'lvwFiles
        '
        Me.lvwFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colTitle})
        Me.lvwFiles.FullRowSelect = True
        Me.lvwFiles.HideSelection = False
        Me.lvwFiles.Location = New System.Drawing.Point(12, 246)
        Me.lvwFiles.Name = "lvwFiles"
        Me.lvwFiles.Size = New System.Drawing.Size(247, 247)
        Me.lvwFiles.TabIndex = 11
        Me.lvwFiles.UseCompatibleStateImageBehavior = False
        Me.lvwFiles.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 80
        '
        'colTitle
        '
        Me.colTitle.Text = "Title"
        Me.colTitle.Width = 160
        '
        'btnBuild
        '
        Me.btnBuild.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBuild.Location = New System.Drawing.Point(12, 503)
        Me.btnBuild.Name = "btnBuild"
        Me.btnBuild.Size = New System.Drawing.Size(75, 23)
        Me.btnBuild.TabIndex = 12
        Me.btnBuild.Text = "Build"
        Me.btnBuild.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnStop.Enabled = False
        Me.btnStop.Location = New System.Drawing.Point(93, 503)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(75, 23)
        Me.btnStop.TabIndex = 13
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(184, 503)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'zgcGraph
        '
        Me.zgcGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zgcGraph.Location = New System.Drawing.Point(0, 0)
        Me.zgcGraph.Name = "zgcGraph"
        Me.zgcGraph.ScrollGrace = 0
        Me.zgcGraph.ScrollMaxX = 0
        Me.zgcGraph.ScrollMaxY = 0
        Me.zgcGraph.ScrollMaxY2 = 0
        Me.zgcGraph.ScrollMinX = 0
        Me.zgcGraph.ScrollMinY = 0
        Me.zgcGraph.ScrollMinY2 = 0
        Me.zgcGraph.Size = New System.Drawing.Size(546, 538)
        Me.zgcGraph.TabIndex = 0
        '
        'stsStatus
        '
        Me.stsStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.stsStatus.Location = New System.Drawing.Point(0, 538)
        Me.stsStatus.Name = "stsStatus"
        Me.stsStatus.Size = New System.Drawing.Size(820, 22)
        Me.stsStatus.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(805, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOutputs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(820, 560)
        Me.Controls.Add(Me.splMain)
        Me.Controls.Add(Me.stsStatus)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(600, 480)
        Me.Name = "frmOutputs"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outputs"
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.ResumeLayout(False)
        Me.stsStatus.ResumeLayout(False)
        Me.stsStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblVoltage As System.Windows.Forms.Label
    Friend WithEvents cboVoltage As System.Windows.Forms.ComboBox
    Friend WithEvents lblSpecial As System.Windows.Forms.Label
    Friend WithEvents cboSpecial As System.Windows.Forms.ComboBox
    Friend WithEvents lblRegion As System.Windows.Forms.Label
    Friend WithEvents cboRegion As System.Windows.Forms.ComboBox
    Friend WithEvents lblFiles As System.Windows.Forms.Label
    Friend WithEvents lvwFiles As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnBuild As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents zgcGraph As ZedGraph.ZedGraphControl
    Friend WithEvents stsStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
End Class

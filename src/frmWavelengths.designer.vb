<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWavelengths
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDefault = New System.Windows.Forms.Button
        Me.tabWavelengths = New System.Windows.Forms.TabControl
        Me.pagSingle = New System.Windows.Forms.TabPage
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lblNewValue = New System.Windows.Forms.Label
        Me.txtNewValue = New System.Windows.Forms.TextBox
        Me.pagMultiple = New System.Windows.Forms.TabPage
        Me.btnFill = New System.Windows.Forms.Button
        Me.lblStartValue = New System.Windows.Forms.Label
        Me.lblStepValue = New System.Windows.Forms.Label
        Me.numWavelengths = New System.Windows.Forms.NumericUpDown
        Me.lblWavelengths = New System.Windows.Forms.Label
        Me.txtStartValue = New System.Windows.Forms.TextBox
        Me.txtStepValue = New System.Windows.Forms.TextBox
        Me.lvwWavelengths = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.tabWavelengths.SuspendLayout()
        Me.pagSingle.SuspendLayout()
        Me.pagMultiple.SuspendLayout()
        CType(Me.numWavelengths, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(124, 205)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(205, 205)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        Me.btnDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDefault.Location = New System.Drawing.Point(81, 113)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(75, 23)
        Me.btnDefault.TabIndex = 7
        Me.btnDefault.Text = "Default"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'tabWavelengths
        '
        Me.tabWavelengths.Controls.Add(Me.pagSingle)
        Me.tabWavelengths.Controls.Add(Me.pagMultiple)
        Me.tabWavelengths.Location = New System.Drawing.Point(110, 12)
        Me.tabWavelengths.Name = "tabWavelengths"
        Me.tabWavelengths.SelectedIndex = 0
        Me.tabWavelengths.Size = New System.Drawing.Size(170, 187)
        Me.tabWavelengths.TabIndex = 1
        '
        'pagSingle
        '
        Me.pagSingle.Controls.Add(Me.btnDelete)
        Me.pagSingle.Controls.Add(Me.btnAdd)
        Me.pagSingle.Controls.Add(Me.lblNewValue)
        Me.pagSingle.Controls.Add(Me.txtNewValue)
        Me.pagSingle.Location = New System.Drawing.Point(4, 22)
        Me.pagSingle.Name = "pagSingle"
        Me.pagSingle.Padding = New System.Windows.Forms.Padding(3)
        Me.pagSingle.Size = New System.Drawing.Size(162, 161)
        Me.pagSingle.TabIndex = 0
        Me.pagSingle.Text = "Single"
        Me.pagSingle.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(81, 61)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(81, 32)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lblNewValue
        '
        Me.lblNewValue.Location = New System.Drawing.Point(3, 9)
        Me.lblNewValue.Name = "lblNewValue"
        Me.lblNewValue.Size = New System.Drawing.Size(89, 16)
        Me.lblNewValue.TabIndex = 0
        Me.lblNewValue.Text = "New value (um):"
        '
        'txtNewValue
        '
        Me.txtNewValue.Location = New System.Drawing.Point(98, 6)
        Me.txtNewValue.Name = "txtNewValue"
        Me.txtNewValue.Size = New System.Drawing.Size(58, 20)
        Me.txtNewValue.TabIndex = 1
        '
        'pagMultiple
        '
        Me.pagMultiple.Controls.Add(Me.btnFill)
        Me.pagMultiple.Controls.Add(Me.btnDefault)
        Me.pagMultiple.Controls.Add(Me.lblStartValue)
        Me.pagMultiple.Controls.Add(Me.lblStepValue)
        Me.pagMultiple.Controls.Add(Me.numWavelengths)
        Me.pagMultiple.Controls.Add(Me.lblWavelengths)
        Me.pagMultiple.Controls.Add(Me.txtStartValue)
        Me.pagMultiple.Controls.Add(Me.txtStepValue)
        Me.pagMultiple.Location = New System.Drawing.Point(4, 22)
        Me.pagMultiple.Name = "pagMultiple"
        Me.pagMultiple.Padding = New System.Windows.Forms.Padding(3)
        Me.pagMultiple.Size = New System.Drawing.Size(162, 161)
        Me.pagMultiple.TabIndex = 1
        Me.pagMultiple.Text = "Multiple"
        Me.pagMultiple.UseVisualStyleBackColor = True
        '
        'btnFill
        '
        Me.btnFill.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFill.Location = New System.Drawing.Point(81, 84)
        Me.btnFill.Name = "btnFill"
        Me.btnFill.Size = New System.Drawing.Size(75, 23)
        Me.btnFill.TabIndex = 6
        Me.btnFill.Text = "Fill"
        Me.btnFill.UseVisualStyleBackColor = True
        '
        'lblStartValue
        '
        Me.lblStartValue.Location = New System.Drawing.Point(3, 35)
        Me.lblStartValue.Name = "lblStartValue"
        Me.lblStartValue.Size = New System.Drawing.Size(89, 16)
        Me.lblStartValue.TabIndex = 2
        Me.lblStartValue.Text = "Start value (um):"
        '
        'lblStepValue
        '
        Me.lblStepValue.Location = New System.Drawing.Point(3, 61)
        Me.lblStepValue.Name = "lblStepValue"
        Me.lblStepValue.Size = New System.Drawing.Size(89, 16)
        Me.lblStepValue.TabIndex = 4
        Me.lblStepValue.Text = "Step value (um):"
        '
        'numWavelengths
        '
        Me.numWavelengths.Location = New System.Drawing.Point(98, 6)
        Me.numWavelengths.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numWavelengths.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numWavelengths.Name = "numWavelengths"
        Me.numWavelengths.Size = New System.Drawing.Size(58, 20)
        Me.numWavelengths.TabIndex = 1
        Me.numWavelengths.Value = New Decimal(New Integer() {99, 0, 0, 0})
        '
        'lblWavelengths
        '
        Me.lblWavelengths.Location = New System.Drawing.Point(3, 8)
        Me.lblWavelengths.Name = "lblWavelengths"
        Me.lblWavelengths.Size = New System.Drawing.Size(89, 16)
        Me.lblWavelengths.TabIndex = 0
        Me.lblWavelengths.Text = "Wavelengths:"
        '
        'txtStartValue
        '
        Me.txtStartValue.Location = New System.Drawing.Point(98, 32)
        Me.txtStartValue.Name = "txtStartValue"
        Me.txtStartValue.Size = New System.Drawing.Size(58, 20)
        Me.txtStartValue.TabIndex = 3
        '
        'txtStepValue
        '
        Me.txtStepValue.Location = New System.Drawing.Point(98, 58)
        Me.txtStepValue.Name = "txtStepValue"
        Me.txtStepValue.Size = New System.Drawing.Size(58, 20)
        Me.txtStepValue.TabIndex = 5
        '
        'lvwWavelengths
        '
        Me.lvwWavelengths.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvwWavelengths.FullRowSelect = True
        Me.lvwWavelengths.GridLines = True
        Me.lvwWavelengths.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwWavelengths.HideSelection = False
        Me.lvwWavelengths.LabelWrap = False
        Me.lvwWavelengths.Location = New System.Drawing.Point(12, 12)
        Me.lvwWavelengths.MultiSelect = False
        Me.lvwWavelengths.Name = "lvwWavelengths"
        Me.lvwWavelengths.ShowGroups = False
        Me.lvwWavelengths.Size = New System.Drawing.Size(92, 186)
        Me.lvwWavelengths.TabIndex = 0
        Me.lvwWavelengths.UseCompatibleStateImageBehavior = False
        Me.lvwWavelengths.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 20
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = ""
        Me.ColumnHeader2.Width = 50
        '
        'frmWavelengths
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 240)
        Me.Controls.Add(Me.lvwWavelengths)
        Me.Controls.Add(Me.tabWavelengths)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWavelengths"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wavelengths"
        Me.tabWavelengths.ResumeLayout(False)
        Me.pagSingle.ResumeLayout(False)
        Me.pagSingle.PerformLayout()
        Me.pagMultiple.ResumeLayout(False)
        Me.pagMultiple.PerformLayout()
        CType(Me.numWavelengths, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents tabWavelengths As System.Windows.Forms.TabControl
    Friend WithEvents pagSingle As System.Windows.Forms.TabPage
    Friend WithEvents pagMultiple As System.Windows.Forms.TabPage
    Friend WithEvents btnFill As System.Windows.Forms.Button
    Friend WithEvents lblStartValue As System.Windows.Forms.Label
    Friend WithEvents lblStepValue As System.Windows.Forms.Label
    Friend WithEvents numWavelengths As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblWavelengths As System.Windows.Forms.Label
    Friend WithEvents txtStartValue As System.Windows.Forms.TextBox
    Friend WithEvents txtStepValue As System.Windows.Forms.TextBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lblNewValue As System.Windows.Forms.Label
    Friend WithEvents txtNewValue As System.Windows.Forms.TextBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lvwWavelengths As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
End Class

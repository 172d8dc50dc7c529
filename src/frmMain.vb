''' <summary>
''' Main window: holds one case, shows the case itself, its sections and its text, and opens,
''' saves and exports it. Every change goes through MySections.Write, so the case's events keep the
''' views, the saved flag and the outputs in step.
''' </summary>
Public Class frmMain
    Private WithEvents m_objMyCase As New MyCase
    ''' <summary>
    ''' Set while this form writes to the sections, so SectionChanged can tell its own writes from
    ''' the region and wavelength changes that the dialogs make.
    ''' </summary>
    Private m_blnWriting As Boolean
    ''' <summary>
    ''' Set when the regions or wavelengths changed outside a write, or a row of the section grid
    ''' changed; the change is written once no dialog is open any more.
    ''' </summary>
    Private m_blnChanged As Boolean
    ''' <summary>
    ''' Set when the core programs ran since the last Open or Save, so their results are not on disk.
    ''' </summary>
    Private m_blnBuilt As Boolean

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Translate()
        lstSections.Items.AddRange(MySections.ItemList.ToArray)
        ShowCase()
        AddHandler Application.Idle, AddressOf Application_Idle
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler Application.Idle, AddressOf Application_Idle
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = Not ConfirmSave()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click, tsbOpen.Click
        If Not ConfirmSave() Then Return
        Using dlg As New OpenFileDialog
            dlg.Filter = Language.ReadMain("dlgFilter")
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return
            ' A new case, so nothing of the previous one (saved flag, outputs) carries over.
            m_objMyCase = New MyCase
            ShowCase()
            m_blnWriting = True
            Try
                m_objMyCase.Open(dlg.FileName)
            Catch ex As MyCase.CaseException
                ' The text view already shows the faulty line and those after it in red.
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                m_blnWriting = False
            End Try
        End Using
    End Sub

    Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click, tsbSave.Click
        Save()
    End Sub

    Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click, tsbSaveAs.Click
        SaveAs()
    End Sub

    Private Sub mnuExportHtml_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExportHtml.Click, tsbExportHtml.Click
        Using dlg As New SaveFileDialog
            dlg.Filter = Language.ReadMain("dlgHtmlFilter")
            dlg.DefaultExt = "html"
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return
            Try
                My.Computer.FileSystem.WriteAllText(dlg.FileName, m_objMyCase.Sections.ReadHtml(FileName()), False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    Private Sub pgdSection_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles pgdSection.PropertyValueChanged
        ' The row's own change is written here, so Application_Idle need not write it again.
        m_blnChanged = False
        WriteText()
    End Sub

    ''' <summary>
    ''' The regions and wavelengths editors return the same object, for which the case grid raises
    ''' no PropertyValueChanged; their changes are written here once the dialog has closed.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        If Not m_blnChanged Then Return
        For Each frm As Form In Application.OpenForms
            If frm.Modal Then Return
        Next
        m_blnChanged = False
        WriteText()
        ' Unchanged text raises no SectionChanged, yet a Cancel put new region objects in place.
        ShowRegions()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click
        ' The text box ends lines with a bare LF; the sections split on Environment.NewLine.
        WriteText(rtbText.Text.Replace(Environment.NewLine, vbLf).Replace(vbLf, Environment.NewLine))
    End Sub

    Private Sub lstSections_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSections.SelectedIndexChanged, lstRegions.SelectedIndexChanged
        ShowSection()
    End Sub

    Private Sub m_objMyCase_Building(ByVal msg As String) Handles m_objMyCase.Building
        m_blnBuilt = True
        ' The end of each program's output comes as an empty message, which would blank the strip.
        If String.IsNullOrEmpty(msg) Then Return
        lblStatus.Text = msg
        stsMain.Refresh()
    End Sub

    Private Sub m_objMyCase_FileChanged() Handles m_objMyCase.FileChanged
        ' Open and Save leave MySections.Modified as the last Write set it. Writing the same text
        ' again clears it, so that a dialog closed with Cancel later does not mark the case unsaved.
        m_objMyCase.Sections.Write(m_objMyCase.Sections.Read())
        m_blnBuilt = False
        ShowTitle()
    End Sub

    Private Sub m_objMyCase_SectionChanged() Handles m_objMyCase.SectionChanged
        ' A dialog's change is shown once the dialog has closed: rebuilding the text runs the
        ' message loop, and with it the dialog's next click, in the middle of this change.
        If Not m_blnWriting Then
            m_blnChanged = True
            Return
        End If
        ShowRegions()
        ShowText()
        ShowTitle()
    End Sub

    ''' <summary>
    ''' Asks to save an unsaved case. False means the user chose Cancel, or saving failed or was
    ''' cancelled, so the caller must stop.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        If m_objMyCase.Saved Then Return True
        Select Case MessageBox.Show(String.Format(Language.ReadMessages("msgSAVECHANGES"), FileName()), My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case Windows.Forms.DialogResult.Yes : Return Save()
            Case Windows.Forms.DialogResult.No : Return True
            Case Else : Return False
        End Select
    End Function

    Private Function FileName() As String
        If m_objMyCase.File Is Nothing Then Return Language.ReadMain("msgUntitled")
        Return My.Computer.FileSystem.GetName(m_objMyCase.File)
    End Function

    ''' <summary>
    ''' True when file is the case's own and the case and its results stand there as they are. A
    ''' case reopened with its results reads them from its own folder, which saving would empty.
    ''' </summary>
    Private Function OnDisk(ByVal file As String) As Boolean
        Return m_objMyCase.Saved AndAlso Not m_blnBuilt AndAlso file = m_objMyCase.File
    End Function

    Private Function Save() As Boolean
        If m_objMyCase.File Is Nothing Then Return SaveAs()
        If OnDisk(m_objMyCase.File) Then Return True
        Try
            m_objMyCase.Save()
        Catch ex As MyCase.CaseException
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
        Return True
    End Function

    Private Function SaveAs() As Boolean
        Using dlg As New SaveFileDialog
            dlg.Filter = Language.ReadMain("dlgFilter")
            ' MyCase names the outputs folder after the file name up to its first dot.
            dlg.DefaultExt = "dat"
            If dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return False
            If OnDisk(dlg.FileName) Then Return True
            Try
                m_objMyCase.Save(dlg.FileName)
            Catch ex As MyCase.CaseException
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End Try
        End Using
        Return True
    End Function

    Private Sub ShowCase()
        pgdCase.SelectedObject = m_objMyCase
        If lstSections.SelectedIndex < 0 Then lstSections.SelectedIndex = 0
        ShowRegions()
        ShowText()
        ShowTitle()
    End Sub

    ''' <summary>
    ''' Refills the region list, keeping the selected region where it still exists, and shows the
    ''' chosen section again, since a Write or a region change replaces the objects behind it.
    ''' </summary>
    Private Sub ShowRegions()
        Dim intIndex As Integer = Math.Max(lstRegions.SelectedIndex, 0)
        lstRegions.BeginUpdate()
        lstRegions.Items.Clear()
        lstRegions.Items.AddRange(m_objMyCase.Regions.ItemList.ToArray)
        lstRegions.EndUpdate()
        lstRegions.SelectedIndex = Math.Min(intIndex, lstRegions.Items.Count - 1)
        ShowSection()
    End Sub

    Private Sub ShowSection()
        If lstSections.SelectedIndex < 0 OrElse lstRegions.SelectedIndex < 0 Then Return
        Dim intSection As Integer = lstSections.SelectedIndex + 1
        lstRegions.Enabled = m_objMyCase.Sections.HasRegions(intSection)
        pgdSection.SelectedObject = m_objMyCase.Sections.Item(intSection, lstRegions.SelectedIndex + 1)
        WatchValues(pgdSection.SelectedObject)
        pgdSection.Refresh()
    End Sub

    ''' <summary>
    ''' Mono's PropertyGrid raises no PropertyValueChanged for a choice row: its setter stores the
    ''' label's number, which the grid reads back as no change. So each property of the shown
    ''' section, its groups and their rows reports its own change, which Application_Idle writes.
    ''' </summary>
    Private Sub WatchValues(ByVal value As Object)
        If TypeOf value Is BaseDescriptor Then
            For Each pd As ComponentModel.PropertyDescriptor In ComponentModel.TypeDescriptor.GetProperties(value)
                pd.RemoveValueChanged(value, AddressOf Section_ValueChanged)
                pd.AddValueChanged(value, AddressOf Section_ValueChanged)
                WatchValues(pd.GetValue(value))
            Next
        ElseIf TypeOf value Is Array Then
            For Each item As Object In DirectCast(value, Array)
                WatchValues(item)
            Next
        End If
    End Sub

    Private Sub Section_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        m_blnChanged = True
    End Sub

    Private Sub ShowText()
        Try
            ' The font table comes empty; Mono's RTF reader needs the font that \f0 names.
            rtbText.Rtf = m_objMyCase.Sections.ReadRtf().Replace("{\fonttbl}", "{\fonttbl{\f0\fmodern Courier New;}}")
        Catch ex As MySections.SectionException
            rtbText.Text = ex.Message
        End Try
    End Sub

    Private Sub ShowTitle()
        Text = My.Application.Info.ProductName & " - " & FileName() & CStr(IIf(m_objMyCase.Saved, "", " *"))
    End Sub

    ''' <summary>
    ''' Write marks the case unsaved and raises SectionChanged only for text unlike the last, so a
    ''' grid edit or a dialog's OK counts as a change and a dialog's Cancel, which restored the
    ''' values, does not.
    ''' </summary>
    Private Sub WriteText(Optional ByVal text As String = Nothing)
        m_blnWriting = True
        Try
            ' With no text given, the text rebuilt from the current values is written.
            If text Is Nothing Then text = m_objMyCase.Sections.Read()
            m_objMyCase.Sections.Write(text)
        Catch ex As MySections.SectionException
            ' The text view already shows the faulty line and those after it in red.
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            m_blnWriting = False
        End Try
    End Sub

    Private Sub Translate()
        mnuFile.Text = Language.ReadMain("mnuFile")
        mnuOpen.Text = Language.ReadMain("mnuOpen")
        mnuSave.Text = Language.ReadMain("mnuSave")
        mnuSaveAs.Text = Language.ReadMain("mnuSaveAs")
        mnuExportHtml.Text = Language.ReadMain("mnuExportHtml")
        mnuExit.Text = Language.ReadMain("mnuExit")
        tsbOpen.Text = Language.ReadMain("tsbOpen")
        tsbSave.Text = Language.ReadMain("tsbSave")
        tsbSaveAs.Text = Language.ReadMain("tsbSaveAs")
        tsbExportHtml.Text = Language.ReadMain("tsbExportHtml")
        btnApply.Text = Language.ReadMain("btnApply")
        lblStatus.Text = Language.ReadMain("lblStatus")
    End Sub
End Class

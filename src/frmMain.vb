''' <summary>
''' Main window: holds one case, shows the case itself, its sections and its text, and opens,
''' saves and exports it. Every change goes through MySections.Write, so the case's events keep the
''' views, the saved flag and the outputs in step.
''' </summary>
Public Class frmMain
    Private WithEvents m_objMyCase As New MyCase

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Translate()
        lstSections.Items.AddRange(MySections.ItemList.ToArray)
        ShowCase()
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
            Try
                m_objMyCase.Open(dlg.FileName)
            Catch ex As MyCase.CaseException
                ' The text view already shows the faulty line and those after it in red.
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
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

    ''' <summary>
    ''' A grid edit, or a regions or wavelengths dialog closed, is written back as the rebuilt text:
    ''' Write sees new text only when something changed, and then marks the case unsaved and
    ''' raises SectionChanged. A dialog closed with Cancel has undone its changes, so the text is
    ''' the same and nothing is marked.
    ''' </summary>
    Private Sub pgdSection_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles pgdSection.PropertyValueChanged, pgdCase.PropertyValueChanged
        Try
            m_objMyCase.Sections.Write(m_objMyCase.Sections.Read())
        Catch ex As MySections.SectionException
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnApply.Click
        Try
            ' The text box ends lines with a bare LF; the sections split on Environment.NewLine.
            m_objMyCase.Sections.Write(rtbText.Text.Replace(Environment.NewLine, vbLf).Replace(vbLf, Environment.NewLine))
        Catch ex As MySections.SectionException
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub lstSections_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSections.SelectedIndexChanged, lstRegions.SelectedIndexChanged
        ShowSection()
    End Sub

    Private Sub m_objMyCase_Building(ByVal msg As String) Handles m_objMyCase.Building
        lblStatus.Text = msg
        stsMain.Refresh()
    End Sub

    Private Sub m_objMyCase_FileChanged() Handles m_objMyCase.FileChanged
        ShowTitle()
    End Sub

    Private Sub m_objMyCase_SectionChanged() Handles m_objMyCase.SectionChanged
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

    Private Function Save() As Boolean
        If m_objMyCase.File Is Nothing Then Return SaveAs()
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
        pgdSection.Refresh()
    End Sub

    Private Sub ShowText()
        Try
            rtbText.Rtf = m_objMyCase.Sections.ReadRtf()
        Catch ex As MySections.SectionException
            rtbText.Text = ex.Message
        End Try
    End Sub

    Private Sub ShowTitle()
        Text = My.Application.Info.ProductName & " - " & FileName() & CStr(IIf(m_objMyCase.Saved, "", " *"))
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

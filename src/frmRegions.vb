''' <summary>
''' A dialog for editing a MyRegions collection. Add, Insert and Delete change the collection, and
''' then FillList rebuilds both the combo box and the list from its ItemList. m_IsAddedList runs
''' parallel to the regions, with one flag per region, so that regions added in this dialog get a
''' trailing asterisk. Each handler updates the flags only after the collection call succeeds. A
''' RegionException shows a warning and leaves both unchanged.
''' </summary>
Public NotInheritable Class frmRegions
    Dim m_objMyRegions As MyRegions
    Dim m_IsAddedList As New List(Of Boolean)
    Public Sub New(ByVal regions As MyRegions)

        InitializeComponent()
        m_objMyRegions = regions

        ' Existing regions start unmarked, and the flag count must match the region count because
        ' FillList indexes the flags by row.
        For LoopC As Integer = 1 To m_objMyRegions.Count
            m_IsAddedList.Add(False)
        Next

        FillList()
        Translate()
    End Sub
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Try
            If cboRegions.Text.Length = 0 Then
                m_objMyRegions.Add()
            Else
                ' The combo box's first entry is blank, so its SelectedIndex is offset by one:
                ' picking the first region gives 1.
                m_objMyRegions.Add(cboRegions.SelectedIndex)
            End If
        Catch ex As MyRegions.RegionException
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End Try
        m_IsAddedList.Add(True)
        FillList()
    End Sub
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        Dim res As DialogResult = MessageBox.Show(Language.ReadRegions("msgDELETE"), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then
            Try
                ' The collection is addressed one-based here, so the list's second row (index 1)
                ' removes region 2, while the flag list below uses index 1.
                m_objMyRegions.RemoveAt(lstRegions.SelectedIndex + 1)
            Catch ex As MyRegions.RegionException
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End Try

            m_IsAddedList.RemoveAt(lstRegions.SelectedIndex)
            FillList()
        End If
    End Sub
    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert.Click
        Try
            If cboRegions.Text.Length = 0 Then
                m_objMyRegions.Insert(lstRegions.SelectedIndex + 1)
            Else
                m_objMyRegions.Insert(lstRegions.SelectedIndex + 1, cboRegions.SelectedIndex)
            End If
        Catch ex As MyRegions.RegionException
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End Try

        ' This runs before FillList clears the list, so SelectedIndex still names the row the new
        ' region was placed before.
        m_IsAddedList.Insert(lstRegions.SelectedIndex, True)
        FillList()
    End Sub
    Private Sub lstRegions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstRegions.SelectedIndexChanged
        EnableControls()
    End Sub
    Private Sub EnableControls()
        btnInsert.Enabled = (lstRegions.SelectedIndex >= 0)
        btnDelete.Enabled = (lstRegions.SelectedIndex >= 0)
    End Sub
    Private Sub FillList()
        With cboRegions.Items
            .Clear()
            .Add("")
            .AddRange(m_objMyRegions.ItemList.ToArray)
        End With

        With lstRegions.Items
            .Clear()
            .AddRange(m_objMyRegions.ItemList.ToArray)
            For C As Integer = 0 To m_objMyRegions.Count - 1
                If m_IsAddedList(C) Then .Item(C) = .Item(C).ToString & " *"
            Next
        End With
        ' Clearing the list drops its selection, so Insert and Delete stay disabled until a row is
        ' picked again.
        EnableControls()
    End Sub
    Private Sub Translate()
        lblCopyValues.Text = Language.ReadRegions("lblCopyValues")
        btnAdd.Text = Language.ReadRegions("btnAdd")
        btnInsert.Text = Language.ReadRegions("btnInsert")
        btnDelete.Text = Language.ReadRegions("btnDelete")
        btnOK.Text = Language.ReadMessages("msgOK")
        btnCancel.Text = Language.ReadMessages("msgCANCEL")
    End Sub
End Class

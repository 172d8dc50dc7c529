' Lets the user edit a wavelengths collection passed in by the caller: adding single values,
' filling a stepped range, deleting, or restoring defaults. Each change goes straight to that
' collection and is followed by FillList, which rebuilds the list view. The constructor first
' takes a snapshot of the starting values as Doubles, so FillList can mark every value that was
' not there when the form opened.
Imports System.Globalization

Public NotInheritable Class frmWavelengths

#Region " Private Members "

    Private m_objMyWavelengths As MyWavelengths
    Private m_WavelengthList As New List(Of Double)

#End Region

#Region " Public Methods and Functions "

    Public Sub New(ByVal wavelenghts As MyWavelengths)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_objMyWavelengths = wavelenghts

        'Check wavelenghts
        Dim iCount As Integer
        ' The collection is indexed from 1 to Count. Both this loop and FillList rely on that.
        For iCount = 1 To m_objMyWavelengths.Count
            ' This snapshot is never changed afterwards. It is the baseline that FillList compares
            ' against to flag values added since the form opened.
            m_WavelengthList.Add(CDbl(m_objMyWavelengths(iCount)))
        Next

        FillList()
        Translate()
    End Sub

#End Region

#Region " Private Methods and Functions "

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim decValue As Decimal

        Try
            ' NumberStyles.Any with the current culture accepts signs, thousands separators and
            ' currency symbols. Text that does not parse clears the box and returns without
            ' changing the collection.
            decValue = Decimal.Parse(txtNewValue.Text, NumberStyles.Any)

        Catch ex As Exception
            txtNewValue.Text = Nothing
            txtNewValue.Focus()
            Exit Sub

        End Try

        Try
            m_objMyWavelengths.Add(decValue)
        Catch ex As MyWavelengths.WavelengthException
            ' Errors from the collection itself are shown to the user. The list is not refreshed
            ' in that case.
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        FillList()
    End Sub

    Private Sub btnDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        m_objMyWavelengths.SetDefaultValues()
        FillList()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' The list view's selection index starts at 0, so 1 is added to match the collection's
        ' 1-based index. EnableControls keeps this button disabled unless an item is selected, so
        ' SelectedIndices(0) exists here.
        m_objMyWavelengths.RemoveAt(lvwWavelengths.SelectedIndices(0) + 1)
        If m_objMyWavelengths.Count() = 0 Then
            ' Deleting the last value restores the defaults instead of leaving the collection
            ' empty.
            m_objMyWavelengths.SetDefaultValues()
        End If
        FillList()
    End Sub

    Private Sub btnFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFill.Click
        Dim decStartValue As Decimal
        Dim decStepValue As Decimal

        Try
            decStartValue = Decimal.Parse(txtStartValue.Text, NumberStyles.Any)
        Catch ex As Exception
            txtStartValue.Text = Nothing
            txtStartValue.Focus()
            Exit Sub
        End Try

        Try
            decStepValue = Decimal.Parse(txtStepValue.Text, NumberStyles.Any)
        Catch ex As Exception
            txtStepValue.Text = Nothing
            txtStepValue.Focus()
            Exit Sub
        End Try

        Try
            m_objMyWavelengths.AddRange(decStartValue, CInt(numWavelengths.Value), decStepValue)
        Catch ex As MyWavelengths.WavelengthException
            ' If AddRange raises a WavelengthException, Undo is called on the collection before
            ' the message is shown.
            m_objMyWavelengths.Undo()
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        FillList()
    End Sub

    Private Sub lvwWavelengths_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwWavelengths.SelectedIndexChanged
        EnableControls()
    End Sub

    Private Sub EnableControls()
        btnDelete.Enabled = lvwWavelengths.SelectedIndices.Count > 0
    End Sub

    Private Sub FillList()
        Dim dblWavelength As Double
        Dim iCount As Integer
        Dim strWavelength As String
        With lvwWavelengths.Items
            .Clear()
            For iCount = 1 To m_objMyWavelengths.Count
                dblWavelength = CDbl(m_objMyWavelengths(iCount))
                strWavelength = dblWavelength.ToString("0.000")
                ' Contains uses exact Double equality. For example, 532 added after opening is not
                ' in the snapshot, so it is shown as "532.000 *".
                If Not (m_WavelengthList.Contains(dblWavelength)) Then
                    'pending
                    strWavelength = strWavelength & " *"
                End If
                .Add(iCount.ToString).SubItems.Add(strWavelength)
            Next
        End With

        ' The fill-count control is synced to the current count, so its next suggested count
        ' follows the list.
        numWavelengths.Value = m_objMyWavelengths.Count

        EnableControls()
    End Sub

    Private Sub Translate()
        ' All captions come from the language tables by key. OK and Cancel use the shared messages
        ' section.
        pagSingle.Text = Language.ReadWavelengths("pagSingle")
        lblNewValue.Text = Language.ReadWavelengths("lblNewValue")
        btnAdd.Text = Language.ReadWavelengths("btnAdd")
        btnDelete.Text = Language.ReadWavelengths("btnDelete")
        pagMultiple.Text = Language.ReadWavelengths("pagMultiple")
        lblWavelengths.Text = Language.ReadWavelengths("lblWavelengths")
        lblStartValue.Text = Language.ReadWavelengths("lblStartValue")
        lblStepValue.Text = Language.ReadWavelengths("lblStepValue")
        btnFill.Text = Language.ReadWavelengths("btnFill")
        btnDefault.Text = Language.ReadWavelengths("btnDefault")
        btnOK.Text = Language.ReadMessages("msgOK")
        btnCancel.Text = Language.ReadMessages("msgCANCEL")
    End Sub

#End Region

End Class

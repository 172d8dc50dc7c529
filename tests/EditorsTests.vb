Imports System.Windows.Forms.Design

Public Class EditorsTests

  Public Sub New()
    Language.Initialize()
  End Sub

  ''' <summary>
  ''' Shows the dialog as the property grid does, makes one change in it once it is shown and
  ''' closes it with the given result.
  ''' </summary>
  Private Class DialogService
    Implements IServiceProvider, IWindowsFormsEditorService
    Private ReadOnly m_objChange As Action(Of Form)
    Private ReadOnly m_objResult As DialogResult
    Public Sub New(ByVal change As Action(Of Form), ByVal result As DialogResult)
      m_objChange = change
      m_objResult = result
    End Sub
    ''' <summary>
    ''' Returns itself for every service type, so the editor gets its IWindowsFormsEditorService
    ''' from this same object.
    ''' </summary>
    Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
      Return Me
    End Function
    Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
      ' The change runs only once the form is shown, so its controls exist; setting DialogResult
      ' on a modal form then closes it, and ShowDialog returns that result.
      AddHandler dialog.Shown, Sub()
                                 m_objChange(dialog)
                                 dialog.DialogResult = m_objResult
                               End Sub
      Return dialog.ShowDialog()
    End Function
    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub
    Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
    End Sub
  End Class

  ''' <summary>
  ''' Searches the whole control tree, so the button may sit in a nested container; a missing name
  ''' throws on the index.
  ''' </summary>
  Private Shared Sub Click(ByVal dialog As Form, ByVal name As String)
    DirectCast(dialog.Controls.Find(name, True)(0), Button).PerformClick()
  End Sub

  <Fact>
  Public Sub RegionsDialogKeepsAnAddedRegionOnOkAndUndoesItOnCancel()
    Dim objCase As New MyCase
    Dim intCount As Integer = objCase.Regions.Count
    Dim objEditor As New UIRegionsEditor
    Dim addRegion As Action(Of Form) = Sub(dialog) Click(dialog, "btnAdd")

    objEditor.EditValue(Nothing, New DialogService(addRegion, DialogResult.OK), objCase.Regions)
    Assert.Equal(intCount + 1, objCase.Regions.Count)

    ' After Cancel the count still includes the region that the OK edit kept, so the region this
    ' dialog added is expected to be undone.
    objEditor.EditValue(Nothing, New DialogService(addRegion, DialogResult.Cancel), objCase.Regions)
    Assert.Equal(intCount + 1, objCase.Regions.Count)
  End Sub

  <Fact>
  Public Sub WavelengthsDialogKeepsAnAddedValueOnOkAndUndoesItOnCancel()
    Dim objCase As New MyCase
    Dim intCount As Integer = objCase.Wavelengths.Count
    Dim objEditor As New UIWavelengthsEditor
    Dim addValue As Action(Of Form) = Sub(dialog)
                                        ' The number is written with the current culture, as a
                                        ' user would type it.
                                        dialog.Controls.Find("txtNewValue", True)(0).Text = (0.571).ToString()
                                        Click(dialog, "btnAdd")
                                      End Sub

    ' Cancel comes first here, so the OK edit below adds to the unchanged count.
    objEditor.EditValue(Nothing, New DialogService(addValue, DialogResult.Cancel), objCase.Wavelengths)
    Assert.Equal(intCount, objCase.Wavelengths.Count)

    objEditor.EditValue(Nothing, New DialogService(addValue, DialogResult.OK), objCase.Wavelengths)
    Assert.Equal(intCount + 1, objCase.Wavelengths.Count)
    ' Wavelengths are read with indexes from 1 to Count, and the value is compared as a Decimal.
    Assert.Contains(0.571D, Enumerable.Range(1, objCase.Wavelengths.Count).Select(Function(i) objCase.Wavelengths(i)))
  End Sub

  <Fact>
  Public Sub UndoWithoutASnapshotKeepsTheRegionsAndWavelengths()
    Dim objCase As New MyCase
    Dim intRegions As Integer = objCase.Regions.Count
    Dim intWavelengths As Integer = objCase.Wavelengths.Count
    ' One snapshot followed by two Undo calls, and a Wavelengths Undo with no snapshot at all; all
    ' of them are expected to leave the counts as they were.
    objCase.Regions.SetUndo()
    objCase.Regions.Undo()
    objCase.Regions.Undo()
    objCase.Wavelengths.Undo()

    Assert.Equal(intRegions, objCase.Regions.Count)
    Assert.Equal(intWavelengths, objCase.Wavelengths.Count)
  End Sub

End Class

Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property-grid editor of the case's wavelengths: shows frmWavelengths as a modal dialog. On Cancel the
''' one-level snapshot taken before is restored; on OK it is dropped.
''' </summary>
Public Class UIWavelengthsEditor
  Inherits UITypeEditor

  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
    Return UITypeEditorEditStyle.Modal
  End Function

  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
    Dim objWavelengths As MyWavelengths = DirectCast(value, MyWavelengths)
    Dim objService As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
    objWavelengths.SetUndo()
    Using frm As New frmWavelengths(objWavelengths)
      If objService.ShowDialog(frm) = DialogResult.OK Then
        objWavelengths.ClearUndo()
      Else
        objWavelengths.Undo()
      End If
    End Using
    Return value
  End Function

End Class

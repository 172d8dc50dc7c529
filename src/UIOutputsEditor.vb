Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property-grid editor of the case's outputs: shows frmOutputs as a modal dialog.
''' </summary>
Public Class UIOutputsEditor
  Inherits UITypeEditor

  ''' <summary>
  ''' Modal makes the grid show a button that opens the dialog from EditValue.
  ''' </summary>
  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
    Return UITypeEditorEditStyle.Modal
  End Function

  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
    Dim objService As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
    ' Using disposes the dialog once it closes; its result is not checked.
    Using frm As New frmOutputs(DirectCast(value, MyOutputs))
      objService.ShowDialog(frm)
    End Using
    ' The same object comes back, since the dialog works on it in place.
    Return value
  End Function

End Class

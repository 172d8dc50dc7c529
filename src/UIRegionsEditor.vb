Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property-grid editor of the case's regions: shows frmRegions as a modal dialog. On Cancel the
''' one-level snapshot taken before is restored; on OK it is dropped.
''' </summary>
Public Class UIRegionsEditor
  Inherits UITypeEditor

  Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
    Return UITypeEditorEditStyle.Modal
  End Function

  Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
    Dim objRegions As MyRegions = DirectCast(value, MyRegions)
    Dim objService As IWindowsFormsEditorService = DirectCast(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
    objRegions.SetUndo()
    Using frm As New frmRegions(objRegions)
      If objService.ShowDialog(frm) = DialogResult.OK Then
        objRegions.ClearUndo()
      Else
        objRegions.Undo()
      End If
    End Using
    Return value
  End Function

End Class

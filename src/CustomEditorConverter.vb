' Type converter whose ConvertTo returns Nothing for every value and destination type.
Imports System.ComponentModel

Public Class CustomEditorConverter
  Inherits TypeConverter

  Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    Return Nothing
  End Function

End Class

' Expandable-object converter that keeps the nested property list but returns Nothing from
' ConvertTo for every destination type.
Imports System.ComponentModel

Public Class CustomExpandableObjectConverter
  Inherits ExpandableObjectConverter

  Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    Return Nothing
  End Function
End Class

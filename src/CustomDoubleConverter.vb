' Double converter that accepts text with a "D" exponent marker and prints values ending in zeros
' in exponent form.
Imports System.ComponentModel

Public Class CustomDoubleConverter
  Inherits DoubleConverter
  Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
    If sourceType Is GetType(String) Then
      Return True
    End If
    Return MyBase.CanConvertFrom(context, sourceType)
  End Function

  Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
    If TypeOf value Is String Then
      ' Only uppercase D is replaced, so "1.5D+03" becomes "1.5E+03" and parses to 1500. The
      ' culture argument is ignored: Double.Parse uses the current culture and throws
      ' FormatException on unparsable text.
      Dim strValue As String = value.ToString.Replace("D", "E")
      Return Double.Parse(strValue, Globalization.NumberStyles.Any)
    ElseIf TypeOf value Is Double Then
      Return value
    End If
    Return MyBase.ConvertFrom(context, culture, value)
  End Function

  Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    If destinationType Is GetType(String) Then
      Dim d As Double = CDbl(value)
      Dim s As String = d.ToString
      ' Example: 100000 prints as "100000", which ends in "0000", so it becomes "1E+05"; 12340000
      ' becomes "1.234E+07".
      If s.EndsWith("0000") Then
        Return d.ToString("0.##########E+00")
      Else
        Return s
      End If
    End If
    Return MyBase.ConvertTo(context, culture, value, destinationType)
  End Function

End Class

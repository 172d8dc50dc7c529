' Int32 converter that maps a fixed list of labels to consecutive integers: the label at list
' index i stands for i + base. Labels are generated "(n)" text, messages looked up from keys
' through Language.ReadMessages, or a literal array. The grid receives the labels as an exclusive
' standard-values list. ConvertFrom turns a chosen label back into its integer, and ConvertTo
' turns a stored integer into its label. Each subclass fixes one such list in a parameterless
' constructor.
Imports System.ComponentModel

Public Class CustomInt32Converter
  Inherits Int32Converter

#Region "Private Properties"

  ''' <summary>
  ''' Integer that the first label stands for; ConvertFrom and ConvertTo shift by it.
  ''' </summary>
  Private m_intBase As Integer
  Private m_ValueList As New List(Of String)

#End Region

#Region "Constructors"

  ''' <summary>
  ''' Builds labels "(base)" through "(base+count-1)"; e.g. count 9, base 1 gives "(1)" to "(9)".
  ''' Throws ArgumentException unless count is greater than base.
  ''' </summary>
  Public Sub New(ByVal count As Integer, Optional ByVal base As Integer = 0)
    If count > base Then
      For i As Integer = base To base + count - 1
        m_ValueList.Add("(" + i.ToString + ")")
      Next
      m_intBase = base
    Else
      Throw New ArgumentException
    End If
  End Sub

  Public Sub New(ByVal propertyName As String, ByVal count As Integer, Optional ByVal base As Integer = 0)
    If count > base Then
      For i As Integer = base To base + count - 1
        ' For example, DPEXT with count 3 and base 1 looks up "msgDPEXT_1" to "msgDPEXT_3".
        m_ValueList.Add(Language.ReadMessages("msg" + propertyName + "_" + i.ToString))
      Next
      m_intBase = base
    Else
      Throw New ArgumentException
    End If
  End Sub

  ''' <summary>
  ''' There is no count check here, so an empty array gives an empty list. With isKeyList True each
  ''' entry is a message key; otherwise the entry is the label itself.
  ''' </summary>
  Public Sub New(ByVal values() As String, ByVal isKeyList As Boolean, Optional ByVal base As Integer = 0)
    If values Is Nothing Then
      Throw New ArgumentException
    Else
      If isKeyList Then
        For Each key As String In values
          m_ValueList.Add(Language.ReadMessages(key))
        Next
      Else
        For Each v As String In values
          m_ValueList.Add(v)
        Next
      End If
      m_intBase = base
    End If
  End Sub

#End Region

#Region "Methods of TypeConverter"

  Public Overrides Function CanConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, sourceType As System.Type) As Boolean
    If sourceType Is GetType(String) Then
      Return True
    End If
    Return MyBase.CanConvertFrom(context, sourceType)
  End Function

  Public Overrides Function ConvertFrom(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object) As Object
    Dim idx As Integer
    If TypeOf value Is String Then
      ' List.IndexOf matches exactly and case-sensitively; an unknown label throws a plain
      ' Exception.
      idx = m_ValueList.IndexOf(value.ToString)
      If idx = -1 Then
        Throw New Exception()
      Else
        Return idx + m_intBase
      End If
    ElseIf TypeOf value Is Integer Then
      idx = CInt(value)
      ' Only base to base + count - 1 is accepted; with base 1 and three labels, 0 and 4 throw.
      If (idx < m_intBase OrElse idx >= m_ValueList.Count + m_intBase) Then
        Throw New Exception()
      Else
        Return idx
      End If
    Else
      Return MyBase.ConvertFrom(context, culture, value)
    End If
  End Function

  Public Overrides Function ConvertTo(context As System.ComponentModel.ITypeDescriptorContext, culture As System.Globalization.CultureInfo, value As Object, destinationType As System.Type) As Object
    If TypeOf value Is Integer Then
      ' An integer maps to its label whatever the destination type; an integer outside the range
      ' makes the list indexer throw ArgumentOutOfRangeException.
      Return m_ValueList(CInt(value) - m_intBase)
    ElseIf m_ValueList.Contains(value.ToString) Then
      Return value.ToString
    Else
      Return MyBase.ConvertTo(context, culture, value, destinationType)
    End If
  End Function

  Public Overloads Overrides Function GetStandardValues(context As System.ComponentModel.ITypeDescriptorContext) As System.ComponentModel.TypeConverter.StandardValuesCollection
    ' The standard values are label strings, not integers, so a value picked from the list comes
    ' back through ConvertFrom's string branch.
    Return New StandardValuesCollection(m_ValueList)
  End Function

  Public Overrides Function GetStandardValuesExclusive(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
    ' True limits entry to the listed labels.
    Return True
  End Function

  Public Overrides Function GetStandardValuesSupported(context As System.ComponentModel.ITypeDescriptorContext) As Boolean
    Return True
  End Function

#End Region

End Class

Public Class CustomInt32ConverterDPEXT
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("DPEXT", 3, 1)
  End Sub
End Class

Public Class CustomInt32ConverterGAUSSIANS
  Inherits CustomInt32Converter
  Public Sub New()
    ' Labels "(0)" to "(4)" stand for 0 to 4.
    MyBase.New(5)
  End Sub
End Class

Public Class CustomInt32ConverterIAMP
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IAMP", 2)
  End Sub
End Class

Public Class CustomInt32ConverterIDEP
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IDEP", 8)
  End Sub
End Class

Public Class CustomInt32ConverterIDREC
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IDREC", 3)
  End Sub
End Class

Public Class CustomInt32ConverterIEFMA
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IEFMA", 2, 1)
  End Sub
End Class

Public Class CustomInt32ConverterIFEPO
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IFEPO", 4)
  End Sub
End Class

Public Class CustomInt32ConverterIFIEMOB
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(2, 0)
  End Sub
End Class

Public Class CustomInt32ConverterIFLUX
  Inherits CustomInt32Converter
  Public Sub New()
    ' The key prefix is "FLUX", giving "msgFLUX_1" and "msgFLUX_2" for 1 and 2.
    MyBase.New("FLUX", 2, 1)
  End Sub
End Class

Public Class CustomInt32ConverterIHDIP
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(3)
  End Sub
End Class

Public Class CustomInt32ConverterILBACK
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("ILBACK", 2, 0)
  End Sub
End Class

Public Class CustomInt32ConverterINTER
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("INTER", 3)
  End Sub
End Class

Public Class CustomInt32ConverterIOLAY
  Inherits CustomInt32Converter
  Public Sub New()
    ' Count 2 exceeds base 1, giving "(1)" and "(2)".
    MyBase.New(2, 1)
  End Sub
End Class

Public Class CustomInt32ConverterIOPTOP
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(9, 1)
  End Sub
End Class

Public Class CustomInt32ConverterIS
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("IS", 6, 1)
  End Sub
End Class

Public Class CustomInt32ConverterISRSPE
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("ISRSPE", 2)
  End Sub
End Class

Public Class CustomInt32ConverterISRBOTH
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("ISRBOTH", 2, 1)
  End Sub
End Class

Public Class CustomInt32ConverterITUBA
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("ITUBA", 4)
  End Sub
End Class

Public Class CustomInt32ConverterITUNN
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("ITUNN", 4)
  End Sub
End Class

Public Class CustomInt32ConverterITURE
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(3)
  End Sub
End Class

Public Class CustomInt32ConverterLEVELS
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(3)
  End Sub
End Class

Public Class CustomInt32ConverterLICOH
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("LICOH", 2)
  End Sub
End Class

Public Class CustomInt32ConverterNIP
  Inherits CustomInt32Converter
  Public Sub New()
    ' "PIN" maps to 0 and "NIP" maps to 1.
    MyBase.New(New String() {"PIN", "NIP"}, False)
  End Sub
End Class

Public Class CustomInt32ConverterNOUTFILE
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New("NOUTFILE", 3)
  End Sub
End Class

Public Class CustomInt32ConverterNTRAP
  Inherits CustomInt32Converter
  Public Sub New()
    ' With base 1, "U" maps to 1 and "V" maps to 2.
    MyBase.New(New String() {"U", "V"}, False, 1)
  End Sub
End Class

Public Class CustomInt32ConverterONOFF
  Inherits CustomInt32Converter
  Public Sub New()
    ' These are message keys, not labels: msgOFF's text stands for 0 and msgON's text for 1.
    MyBase.New(New String() {"msgOFF", "msgON"}, True)
  End Sub
End Class

Public Class CustomInt32ConverterYESNO
  Inherits CustomInt32Converter
  Public Sub New()
    MyBase.New(New String() {"msgNO", "msgYES"}, True)
  End Sub
End Class

' Array converter that names array elements "[1]", "[2]" and so on, while reads, writes and resets
' still go to the element descriptors that ArrayConverter supplies. ConvertTo returns Nothing for
' every destination type, so the array's own row gets no text from this converter.
Imports System.ComponentModel

Public Class CustomArrayConverter
  Inherits ArrayConverter

  Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destinationType As System.Type) As Object
    Return Nothing
  End Function

  Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
    ' Numbering is 1-based: a three-element array yields "[1]", "[2]" and "[3]", in the base
    ' converter's order.
    Dim i As Integer = 1
    Dim items As New List(Of CustomPropertyDescriptor)
    For Each pd As PropertyDescriptor In MyBase.GetProperties(context, value, attributes)
      items.Add(New CustomPropertyDescriptor("[" + i.ToString() + "]", pd))
      i += 1
    Next
    Return New PropertyDescriptorCollection(items.ToArray)
  End Function

  ''' <summary>
  ''' Changes only the Name. Attributes, component and property type, read-only state and all value
  ''' access are forwarded to the wrapped descriptor.
  ''' </summary>
  Public Class CustomPropertyDescriptor
    Inherits PropertyDescriptor

    Public Sub New(ByVal name As String, ByVal p As PropertyDescriptor)
      ' No attribute array is passed here because Attributes is overridden to return the wrapped
      ' descriptor's attributes.
      MyBase.New(name, Nothing)
      m_objPropertyDescriptor = p
    End Sub
    Private m_objPropertyDescriptor As PropertyDescriptor

    Public Overrides ReadOnly Property Attributes() As System.ComponentModel.AttributeCollection
      Get
        Return m_objPropertyDescriptor.Attributes
      End Get
    End Property
    Public Overrides Function CanResetValue(ByVal component As Object) As Boolean
      Return m_objPropertyDescriptor.CanResetValue(component)
    End Function
    Public Overrides ReadOnly Property ComponentType() As System.Type
      Get
        Return m_objPropertyDescriptor.ComponentType
      End Get
    End Property
    Public Overrides Function GetValue(ByVal component As Object) As Object
      Return m_objPropertyDescriptor.GetValue(component)
    End Function
    Public Overrides ReadOnly Property IsReadOnly() As Boolean
      Get
        Return m_objPropertyDescriptor.IsReadOnly
      End Get
    End Property
    Public Overrides ReadOnly Property PropertyType() As System.Type
      Get
        Return m_objPropertyDescriptor.PropertyType
      End Get
    End Property
    Public Overrides Sub ResetValue(ByVal component As Object)
      m_objPropertyDescriptor.ResetValue(component)
    End Sub
    Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)
      m_objPropertyDescriptor.SetValue(component, value)
    End Sub
    Public Overrides Function ShouldSerializeValue(ByVal component As Object) As Boolean
      Return m_objPropertyDescriptor.ShouldSerializeValue(component)
    End Function
  End Class

End Class

' Gives derived classes a property-grid description that TypeDescriptor builds from reflection,
' except that property lists are sorted by each property's CustomOrder value. The nested attribute
' classes turn a key into category, description or display-name text through
' Language.ReadProperties, so properties are tagged with keys rather than literal text. Clone
' deep-copies the object by a binary serialization round trip.
Imports System.ComponentModel

<Serializable()> Public Class BaseDescriptor
  Implements System.ComponentModel.ICustomTypeDescriptor
  Implements ICloneable

  ''' <summary>
  ''' Each field reachable from Me must be serializable. A derived class needs its own Serializable
  ''' attribute because the attribute is not inherited; without it Serialize throws
  ''' SerializationException.
  ''' </summary>
  Public Function Clone() As Object Implements System.ICloneable.Clone
    Dim objFormatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
    Dim mstream As New System.IO.MemoryStream
    objFormatter.Serialize(mstream, Me)
    mstream.Position = 0
    Dim objret = objFormatter.Deserialize(mstream)
    mstream.Close()
    Return objret
  End Function

#Region "ICustomTypeDescriptor implementation..."

  Public Function GetAttributes() As System.ComponentModel.AttributeCollection _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetAttributes
    ' Passing True for noCustomTypeDesc makes TypeDescriptor use reflection instead of calling
    ' back into this ICustomTypeDescriptor, which would recurse endlessly; every method below
    ' relies on the same flag.
    Return TypeDescriptor.GetAttributes(Me, True)
  End Function

  Public Function GetClassName() As String _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetClassName
    Return TypeDescriptor.GetClassName(Me, True)
  End Function

  Public Function GetComponentName() As String _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetComponentName
    Return TypeDescriptor.GetComponentName(Me, True)
  End Function

  Public Function GetConverter() As System.ComponentModel.TypeConverter _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetConverter
    Return TypeDescriptor.GetConverter(Me, True)
  End Function

  Public Function GetDefaultEvent() As System.ComponentModel.EventDescriptor _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultEvent
    Return TypeDescriptor.GetDefaultEvent(Me, True)
  End Function

  Public Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetDefaultProperty
    Return TypeDescriptor.GetDefaultProperty(Me, True)
  End Function

  Public Function GetEditor(ByVal editorBaseType As System.Type) As Object _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetEditor
    Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
  End Function

  Public Function GetEvents() As System.ComponentModel.EventDescriptorCollection _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return TypeDescriptor.GetEvents(Me, True)
  End Function

  Public Function GetEvents(ByVal attributes() As System.Attribute) _
    As System.ComponentModel.EventDescriptorCollection _
    Implements System.ComponentModel.ICustomTypeDescriptor.GetEvents
    Return TypeDescriptor.GetEvents(Me, attributes, True)
  End Function

  Public Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    ' Sort returns a new collection ordered by PropertyDescriptorComparer, so properties appear by
    ' ascending CustomOrder rather than by name.
    Return TypeDescriptor.GetProperties(Me, True).Sort(New PropertyDescriptorComparer)
  End Function

  Public Function _
  GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetProperties
    Return TypeDescriptor.GetProperties(Me, attributes, True).Sort(New PropertyDescriptorComparer)
  End Function

  Public Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object _
  Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
    ' Every descriptor returned above acts on this instance, so it owns all of them.
    Return Me
  End Function

#End Region

#Region "PropertyDescriptorComparer"

  ''' <summary>
  ''' Orders descriptors by their CustomOrder value; a property without the attribute counts as 0,
  ''' so it sorts before any positive order.
  ''' </summary>
  Public Class PropertyDescriptorComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
    Implements System.Collections.IComparer.Compare
      Dim o1 As Integer = 0
      Dim o2 As Integer = 0
      Dim x1 As System.Attribute
      Dim p1 As PropertyDescriptor = DirectCast(x, PropertyDescriptor)
      Dim p2 As PropertyDescriptor = DirectCast(y, PropertyDescriptor)
      x1 = p1.Attributes.Item(GetType(CustomOrder))
      If x1 IsNot Nothing Then
        o1 = DirectCast(x1, CustomOrder).Order
      End If
      x1 = p2.Attributes.Item(GetType(CustomOrder))
      If x1 IsNot Nothing Then
        o2 = DirectCast(x1, CustomOrder).Order
      End If
      ' Example: orders 3 and 1 give 3.CompareTo(1) = 1, so the property with order 1 goes first;
      ' equal orders give 0.
      Return o1.CompareTo(o2)
    End Function
  End Class

#End Region

#Region "CustomCategory"

  Public Class CustomCategory
    Inherits System.ComponentModel.CategoryAttribute

    Public Sub New(ByVal key As String)
      ' A key ending in "C" gets no prefix; otherwise the text after the first "C" is put in
      ' parentheses, e.g. "Geo_C2" gives "(2) " plus Language.ReadProperties("Geo_C2"), and a key
      ' with no "C" wraps the whole key. IIf evaluates both branches, so Substring also runs for
      ' keys ending in "C".
      MyBase.New(IIf(key.EndsWith("C"), "", _
        "(" + key.Substring(key.IndexOf("C") + 1) + ") ").ToString() + Language.ReadProperties(key))
    End Sub

  End Class

#End Region

#Region "CustomDescription"

  Public Class CustomDescription
    Inherits System.ComponentModel.DescriptionAttribute

    Public Sub New(ByVal key As String)
      ' For example, key "Depth" looks up "Depth_Desc".
      MyBase.New(Language.ReadProperties(key & "_Desc"))
    End Sub
  End Class

#End Region

#Region "CustomDisplayName"

  Public Class CustomDisplayName
    Inherits System.ComponentModel.DisplayNameAttribute

    Public Sub New(ByVal key As String)
      ' For example, key "Depth" looks up "Depth_Name".
      MyBase.New(Language.ReadProperties(key & "_Name"))
    End Sub
  End Class

#End Region

#Region "CustomOrder"

  Public Class CustomOrder
    Inherits System.Attribute

    Public Sub New(ByVal order As Integer)
      m_intOrder = order
    End Sub

    Private m_intOrder As Integer
    Public ReadOnly Property Order() As Integer
      Get
        Return m_intOrder
      End Get
    End Property
  End Class

#End Region

End Class

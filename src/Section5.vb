' Exposes one section's settings as properties that a property grid can show, grouped by
' CustomCategory into S5C1 to S5C7 and ordered within each group by CustomOrder. Integer settings
' are typed as Object. Each setter passes the incoming value through a TypeConverter's ConvertFrom
' and keeps the result in a private Int32. Each getter hands that Int32 back boxed. Double
' settings are typed Double and stored directly. Properties hold no links to each other, so they
' can be set in any order.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.ComponentModel.Design

''' <summary>
''' Serialization copies the private backing fields, not the properties, so renaming or retyping a
''' field changes the serialized shape of saved instances.
''' </summary>
<Serializable()> _
Public Class Section5
    Inherits BaseDescriptor
    'IAMP     C1
    Private _IAMP As Int32
    ''' <summary>
    ''' DefaultValue(0) is an Integer, which matches the boxed Int32 the getter returns, so a stored
    ''' 0 counts as the default value. CustomOrder counts from 1 again inside each category.
    ''' </summary>
    <CustomDisplayName("IAMP"), CustomCategory("S5C1"), CustomDescription("IAMP"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterIAMP)), CustomOrder(1)> _
    Public Property IAMP() As Object
        Get
            ' No conversion happens on read; the grid gets the raw number and turns it into
            ' display text through the converter named in the attribute.
            Return _IAMP
        End Get
        Set(ByVal Value As Object)
            ' Value may arrive as whatever the caller or grid supplies. ConvertFrom returns an
            ' Object, which is narrowed to Int32 on assignment. If either step throws, the field
            ' keeps its previous value.
            _IAMP = New CustomInt32ConverterIAMP().ConvertFrom(Value)
        End Set
    End Property
    'IDEP     C1
    Private _IDEP As Int32
    ''' <summary>
    ''' Each integer property names its own converter class in both the attribute and the setter, so
    ''' the two must be changed together.
    ''' </summary>
    <CustomDisplayName("IDEP"), CustomCategory("S5C1"), CustomDescription("IDEP"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterIDEP)), CustomOrder(2)> _
    Public Property IDEP() As Object
        Get
            Return _IDEP
        End Get
        Set(ByVal Value As Object)
            ' The converter built here must be the same type as the one in the attribute, or text
            ' shown in the grid and values stored could disagree.
            _IDEP = New CustomInt32ConverterIDEP().ConvertFrom(Value)
        End Set
    End Property
    'IFEPO     C1
    Private _IFEPO As Int32
    <CustomDisplayName("IFEPO"), CustomCategory("S5C1"), CustomDescription("IFEPO"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterIFEPO)), CustomOrder(3)> _
    Public Property IFEPO() As Object
        Get
            Return _IFEPO
        End Get
        Set(ByVal Value As Object)
            _IFEPO = New CustomInt32ConverterIFEPO().ConvertFrom(Value)
        End Set
    End Property
    'ITUBA     C2
    Private _ITUBA As Int32
    ''' <summary>
    ''' The C2 group starts its own ordering at 1, so ITUBA appears first within S5C2 even though
    ''' IAMP also has order 1.
    ''' </summary>
    <CustomDisplayName("ITUBA"), CustomCategory("S5C2"), CustomDescription("ITUBA"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterITUBA)), CustomOrder(1)> _
    Public Property ITUBA() As Object
        Get
            Return _ITUBA
        End Get
        Set(ByVal Value As Object)
            _ITUBA = New CustomInt32ConverterITUBA().ConvertFrom(Value)
        End Set
    End Property
    'ITURE     C2
    Private _ITURE As Int32
    <CustomDisplayName("ITURE"), CustomCategory("S5C2"), CustomDescription("ITURE"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterITURE)), CustomOrder(2)> _
    Public Property ITURE() As Object
        Get
            Return _ITURE
        End Get
        Set(ByVal Value As Object)
            _ITURE = New CustomInt32ConverterITURE().ConvertFrom(Value)
        End Set
    End Property
    'ITAT     C2
    Private _ITAT As Int32
    ''' <summary>
    ''' ITAT, ITATFP, IFIECS, IFIEMO and IFIENCNV all use the same YESNO converter class, so
    ''' changing that class affects all five.
    ''' </summary>
    <CustomDisplayName("ITAT"), CustomCategory("S5C2"), CustomDescription("ITAT"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterYESNO)), CustomOrder(3)> _
    Public Property ITAT() As Object
        Get
            Return _ITAT
        End Get
        Set(ByVal Value As Object)
            ' A fresh converter is created on every set, so nothing carries over between
            ' assignments.
            _ITAT = New CustomInt32ConverterYESNO().ConvertFrom(Value)
        End Set
    End Property
    'ITATFP    C2
    Private _ITATFP As Int32
    <CustomDisplayName("ITATFP"), CustomCategory("S5C2"), CustomDescription("ITATFP"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterYESNO)), CustomOrder(4)> _
    Public Property ITATFP() As Object
        Get
            Return _ITATFP
        End Get
        Set(ByVal Value As Object)
            _ITATFP = New CustomInt32ConverterYESNO().ConvertFrom(Value)
        End Set
    End Property
    'IFIECS   C3
    Private _IFIECS As Int32
    <CustomDisplayName("IFIECS"), CustomCategory("S5C3"), CustomDescription("IFIECS"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterYESNO)), CustomOrder(1)> _
    Public Property IFIECS() As Object
        Get
            Return _IFIECS
        End Get
        Set(ByVal Value As Object)
            _IFIECS = New CustomInt32ConverterYESNO().ConvertFrom(Value)
        End Set
    End Property
    'IFIEMO   C3
    Private _IFIEMO As Int32
    <CustomDisplayName("IFIEMO"), CustomCategory("S5C3"), CustomDescription("IFIEMO"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterYESNO)), CustomOrder(2)> _
    Public Property IFIEMO() As Object
        Get
            Return _IFIEMO
        End Get
        Set(ByVal Value As Object)
            _IFIEMO = New CustomInt32ConverterYESNO().ConvertFrom(Value)
        End Set
    End Property
    'IFIENCNV   C3
    Private _IFIENCNV As Int32
    <CustomDisplayName("IFIENCNV"), CustomCategory("S5C3"), CustomDescription("IFIENCNV"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterYESNO)), CustomOrder(3)> _
    Public Property IFIENCNV() As Object
        Get
            Return _IFIENCNV
        End Get
        Set(ByVal Value As Object)
            _IFIENCNV = New CustomInt32ConverterYESNO().ConvertFrom(Value)
        End Set
    End Property
    'IDAUG    C4
    Private _IDAUG As Int32
    ''' <summary>
    ''' IDAUG and IBBTU share the ONOFF converter class.
    ''' </summary>
    <CustomDisplayName("IDAUG"), CustomCategory("S5C4"), CustomDescription("IDAUG"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterONOFF)), CustomOrder(1)> _
    Public Property IDAUG() As Object
        Get
            Return _IDAUG
        End Get
        Set(ByVal Value As Object)
            _IDAUG = New CustomInt32ConverterONOFF().ConvertFrom(Value)
        End Set
    End Property
    'CNAUG   C4
    Private _CNAUG As Double
    ''' <summary>
    ''' DefaultValue uses 0R so the default is a Double. A boxed Integer 0 would not equal a boxed
    ''' Double 0.0 under Object.Equals, and a zero value would then never count as the default.
    ''' </summary>
    <CustomDisplayName("CNAUG"), CustomCategory("S5C4"), CustomDescription("CNAUG"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(2)> _
    Public Property CNAUG() As Double
        Get
            Return _CNAUG
        End Get
        Set(ByVal Value As Double)
            ' Unlike the integer properties, the setter calls no converter. Any parsing from text
            ' has to happen before this setter runs, because the property only accepts a Double.
            _CNAUG = Value
        End Set
    End Property
    'CPAUG  C4
    Private _CPAUG As Double
    <CustomDisplayName("CPAUG"), CustomCategory("S5C4"), CustomDescription("CPAUG"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(3)> _
    Public Property CPAUG() As Double
        Get
            Return _CPAUG
        End Get
        Set(ByVal Value As Double)
            _CPAUG = Value
        End Set
    End Property
    'IDREC   C5
    Private _IDREC As Int32
    ''' <summary>
    ''' IDREC opens group C5 and, like the C1 and C2 integers, uses a converter type of its own.
    ''' </summary>
    <CustomDisplayName("IDREC"), CustomCategory("S5C5"), CustomDescription("IDREC"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterIDREC)), CustomOrder(1)> _
    Public Property IDREC() As Object
        Get
            Return _IDREC
        End Get
        Set(ByVal Value As Object)
            _IDREC = New CustomInt32ConverterIDREC().ConvertFrom(Value)
        End Set
    End Property
    'CDRAD   C5
    Private _CDRAD As Double
    ''' <summary>
    ''' CDRAD follows the same Double pattern as CNAUG: a 0R default and storage without checks.
    ''' </summary>
    <CustomDisplayName("CDRAD"), CustomCategory("S5C5"), CustomDescription("CDRAD"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(2)> _
    Public Property CDRAD() As Double
        Get
            Return _CDRAD
        End Get
        Set(ByVal Value As Double)
            _CDRAD = Value
        End Set
    End Property
    'TAUMIN    C5
    Private _TAUMIN As Double
    <CustomDisplayName("TAUMIN"), CustomCategory("S5C5"), CustomDescription("TAUMIN"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(3)> _
    Public Property TAUMIN() As Double
        Get
            Return _TAUMIN
        End Get
        Set(ByVal Value As Double)
            ' No range check is made, so negative values, infinities and NaN are all stored as
            ' given.
            _TAUMIN = Value
        End Set
    End Property
    'IBBTU    C6
    Private _IBBTU As Int32
    ''' <summary>
    ''' IBBTU is the only integer in S5C6; the three Doubles after it follow in order 2 to 4.
    ''' </summary>
    <CustomDisplayName("IBBTU"), CustomCategory("S5C6"), CustomDescription("IBBTU"), System.ComponentModel.DefaultValue(0), TypeConverter(GetType(CustomInt32ConverterONOFF)), CustomOrder(1)> _
    Public Property IBBTU() As Object
        Get
            Return _IBBTU
        End Get
        Set(ByVal Value As Object)
            _IBBTU = New CustomInt32ConverterONOFF().ConvertFrom(Value)
        End Set
    End Property
    'ABBT     C6
    Private _ABBT As Double
    <CustomDisplayName("ABBT"), CustomCategory("S5C6"), CustomDescription("ABBT"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(2)> _
    Public Property ABBT() As Double
        Get
            Return _ABBT
        End Get
        Set(ByVal Value As Double)
            _ABBT = Value
        End Set
    End Property
    'BBBT     C6
    Private _BBBT As Double
    <CustomDisplayName("BBBT"), CustomCategory("S5C6"), CustomDescription("BBBT"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(3)> _
    Public Property BBBT() As Double
        Get
            Return _BBBT
        End Get
        Set(ByVal Value As Double)
            _BBBT = Value
        End Set
    End Property
    'CBBT     C6
    Private _CBBT As Double
    <CustomDisplayName("CBBT"), CustomCategory("S5C6"), CustomDescription("CBBT"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(4)> _
    Public Property CBBT() As Double
        Get
            Return _CBBT
        End Get
        Set(ByVal Value As Double)
            _CBBT = Value
        End Set
    End Property
    'CLEN     C7
    Private _CLEN As Double
    ''' <summary>
    ''' CLEN is the only property in S5C7, so its order of 1 just places it first in a group of one.
    ''' </summary>
    <CustomDisplayName("CLEN"), CustomCategory("S5C7"), CustomDescription("CLEN"), System.ComponentModel.DefaultValue(0R), TypeConverter(GetType(CustomDoubleConverter)), CustomOrder(1)> _
    Public Property CLEN() As Double
        Get
            Return _CLEN
        End Get
        Set(ByVal Value As Double)
            ' Stored as given, like the other Double properties; nothing here compares it with any
            ' other field.
            _CLEN = Value
        End Set
    End Property

End Class

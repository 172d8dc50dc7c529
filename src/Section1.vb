' Holds the editable parameters of one section as a serializable object. Its properties carry
' DefaultValue, TypeConverter and custom display attributes for property-grid editing. Most
' setters store their input unchanged, but VOLT1 and VOLT2 clamp and round on assignment. The
' Integer-backed properties are typed Object, so their setters accept any input and store the
' Integer produced by the converter named on that property. Every field starts at the value given
' in its DefaultValue attribute.
Option Strict On

Imports System.ComponentModel

<Serializable()> _
Public Class Section1
    Inherits BaseDescriptor

#Region "Min & Max Constraints"
    ''' <summary>
    ''' VOLT1 uses only the lower bound and VOLT2 only the upper one; neither property applies the
    ''' other bound.
    ''' </summary>
    Private MAX_VOLT As Double = 99.9
    Private MIN_VOLT As Double = -99.9
#End Region

#Region "Section 1 Category 1 members"
    Private _STV1 As Double

    ''' <summary>
    ''' DefaultValue(0) matches the field's zero start, so a grid or designer treats an unchanged
    ''' value as the default. The other Double properties follow the same pattern.
    ''' </summary>
    <DefaultValue(CDbl(0)), CustomDisplayName("STV1"), CustomDescription("STV1"), _
        CustomCategory("S1C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property STV1() As Double
        Get
            Return _STV1
        End Get
        Set(ByVal value As Double)
            ' Stored exactly as given, with no range check or rounding.
            _STV1 = value
        End Set
    End Property

    Private _VJUMP1 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("VJUMP1"), CustomDescription("VJUMP1"), _
        CustomCategory("S1C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property VJUMP1() As Double
        Get
            Return _VJUMP1
        End Get
        Set(ByVal value As Double)
            _VJUMP1 = value
        End Set
    End Property

    Private _STV2 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("STV2"), CustomDescription("STV2"), _
        CustomCategory("S1C1"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property STV2() As Double
        Get
            Return _STV2
        End Get
        Set(ByVal value As Double)
            _STV2 = value
        End Set
    End Property

    Private _VJUMP2 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("VJUMP2"), CustomDescription("VJUMP2"), _
        CustomCategory("S1C1"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property VJUMP2() As Double
        Get
            Return _VJUMP2
        End Get
        Set(ByVal value As Double)
            _VJUMP2 = value
        End Set
    End Property

    Private _STV3 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("STV3"), CustomDescription("STV3"), _
        CustomCategory("S1C1"), CustomOrder(5), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property STV3() As Double
        Get
            Return _STV3
        End Get
        Set(ByVal value As Double)
            _STV3 = value
        End Set
    End Property

    Private _VJUMP3 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("VJUMP3"), CustomDescription("VJUMP3"), _
        CustomCategory("S1C1"), CustomOrder(6), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property VJUMP3() As Double
        Get
            Return _VJUMP3
        End Get
        Set(ByVal value As Double)
            _VJUMP3 = value
        End Set
    End Property

    Private _STV4 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("STV4"), CustomDescription("STV4"), _
        CustomCategory("S1C1"), CustomOrder(7), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property STV4() As Double
        Get
            Return _STV4
        End Get
        Set(ByVal value As Double)
            _STV4 = value
        End Set
    End Property
#End Region

#Region "Section 1 Category 2 members"
    ''' <summary>
    ''' Holds the value after clamping and rounding, so reading VOLT1 back can differ from what was
    ''' assigned.
    ''' </summary>
    Private _VOLT1 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("VOLT1"), CustomDescription("VOLT1"), _
     CustomCategory("S1C2"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property VOLT1() As Double
        Get
            Return _VOLT1
        End Get
        Set(ByVal value As Double)
            ' Values below -99.9 become -99.9. From -99.9 up to -10, one decimal is kept (-15.67
            ' becomes -15.7). Above -10, two are kept (3.14159 becomes 3.14), using Math.Round's
            ' default to-even rule at midpoints.
            If value < Me.MIN_VOLT Then
                _VOLT1 = MIN_VOLT
            ElseIf value <= -10 Then
                _VOLT1 = Math.Round(value, 1)
            Else
                _VOLT1 = Math.Round(value, 2)
            End If
        End Set
    End Property

    Private _VOLT2 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("VOLT2"), CustomDescription("VOLT2"), _
     CustomCategory("S1C2"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property VOLT2() As Double
        Get
            Return _VOLT2
        End Get
        Set(ByVal value As Double)
            ' Mirrors VOLT1. Values above 99.9 become 99.9, values from 10 up keep one decimal
            ' (12.34 becomes 12.3), and values below 10 keep two, including large negatives
            ' (-250.456 becomes -250.46).
            If value > Me.MAX_VOLT Then
                _VOLT2 = MAX_VOLT
            ElseIf value >= 10 Then
                _VOLT2 = Math.Round(value, 1)
            Else
                _VOLT2 = Math.Round(value, 2)
            End If
        End Set
    End Property
#End Region

#Region "Section 1 Category 3 members"
    ''' <summary>
    ''' Backing Integer for an Object-typed property; a caller reading ILIGHT1 receives it boxed and
    ''' must cast it.
    ''' </summary>
    Private _ILIGHT1 As Integer

    <DefaultValue(CInt(0)), CustomDisplayName("ILIGHT1"), CustomDescription("ILIGHT1"), _
     CustomCategory("S1C3"), CustomOrder(1), TypeConverter(GetType(CustomInt32ConverterONOFF))> _
Public Property ILIGHT1() As Object
        Get
            Return _ILIGHT1
        End Get
        Set(ByVal value As Object)
            ' The converter type named in the TypeConverter attribute turns the incoming object
            ' into a value that CInt stores. Input that ConvertFrom or CInt cannot handle throws
            ' before the assignment, so the old value stays.
            _ILIGHT1 = CInt(New CustomInt32ConverterONOFF().ConvertFrom(value))
        End Set
    End Property

    Private _LIGHT_X_1 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("LIGHT_X_1"), CustomDescription("LIGHT_X_1"), _
     CustomCategory("S1C3"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property LIGHT_X_1() As Double
        Get
            Return _LIGHT_X_1
        End Get
        Set(ByVal value As Double)
            _LIGHT_X_1 = value
        End Set
    End Property

    Private _ILIGHT2 As Integer

    <DefaultValue(CInt(0)), CustomDisplayName("ILIGHT2"), CustomDescription("ILIGHT2"), _
     CustomCategory("S1C3"), CustomOrder(3), TypeConverter(GetType(CustomInt32ConverterONOFF))> _
Public Property ILIGHT2() As Object
        Get
            Return _ILIGHT2
        End Get
        Set(ByVal value As Object)
            ' Same conversion path as ILIGHT1, with an independent backing field.
            _ILIGHT2 = CInt(New CustomInt32ConverterONOFF().ConvertFrom(value))
        End Set
    End Property

    Private _LIGHT_X_2 As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("LIGHT_X_2"), CustomDescription("LIGHT_X_2"), _
     CustomCategory("S1C3"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property LIGHT_X_2() As Double
        Get
            Return _LIGHT_X_2
        End Get
        Set(ByVal value As Double)
            _LIGHT_X_2 = value
        End Set
    End Property
#End Region

#Region "Section 1 Category 4 members"
    Private _NIP As Integer

    <DefaultValue(CInt(0)), CustomDisplayName("NIP"), CustomDescription("NIP"), _
     CustomCategory("S1C4"), CustomOrder(1), TypeConverter(GetType(CustomInt32ConverterNIP))> _
Public Property NIP() As Object
        Get
            Return _NIP
        End Get
        Set(ByVal value As Object)
            ' Uses a converter type of its own; the field only ever holds what CInt makes of that
            ' converter's result.
            _NIP = CInt(New CustomInt32ConverterNIP().ConvertFrom(value))
        End Set
    End Property
#End Region

#Region "Section 1 Category 5 members"
    Private _IRSRSH As Integer
    
    <DefaultValue(CInt(0)), CustomDisplayName("IRSRSH"), CustomDescription("IRSRSH"), _
     CustomCategory("S1C5"), CustomOrder(1), TypeConverter(GetType(CustomInt32ConverterYESNO))> _
Public Property IRSRSH() As Object
        Get
            Return _IRSRSH
        End Get
        Set(ByVal value As Object)
            ' Uses the same converter type as ISR, so both properties accept and store input the
            ' same way.
            _IRSRSH = CInt(New CustomInt32ConverterYESNO().ConvertFrom(value))
        End Set
    End Property

    Private _RS As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("RS"), CustomDescription("RS"), _
     CustomCategory("S1C5"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property RS() As Double
        Get
            Return _RS
        End Get
        Set(ByVal value As Double)
            ' Stored unchanged, unlike VOLT1 and VOLT2.
            _RS = value
        End Set
    End Property

    Private _RSH As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("RSH"), CustomDescription("RSH"), _
     CustomCategory("S1C5"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property RSH() As Double
        Get
            Return _RSH
        End Get
        Set(ByVal value As Double)
            _RSH = value
        End Set
    End Property
#End Region

#Region "Section 1 Category 6 members"
    Private _ISR As Integer

    <DefaultValue(CInt(0)), CustomDisplayName("ISR"), CustomDescription("ISR"), _
     CustomCategory("S1C6"), CustomOrder(1), TypeConverter(GetType(CustomInt32ConverterYESNO))> _
Public Property ISR() As Object
        Get
            Return _ISR
        End Get
        Set(ByVal value As Object)
            _ISR = CInt(New CustomInt32ConverterYESNO().ConvertFrom(value))
        End Set
    End Property

    ''' <summary>
    ''' Starts at 1 rather than 0 to match its DefaultValue(1) attribute; changing one without the
    ''' other would make the initial value look modified.
    ''' </summary>
    Private _ISRBOTH As Integer = 1

    <DefaultValue(CInt(1)), CustomDisplayName("ISRBOTH"), CustomDescription("ISRBOTH"), _
     CustomCategory("S1C6"), CustomOrder(2), TypeConverter(GetType(CustomInt32ConverterISRBOTH))> _
Public Property ISRBOTH() As Object
        Get
            Return _ISRBOTH
        End Get
        Set(ByVal value As Object)
            ' Conversion goes through its own converter type, not the one used by ISR and IRSRSH.
            _ISRBOTH = CInt(New CustomInt32ConverterISRBOTH().ConvertFrom(value))
        End Set
    End Property

    Private _SRFLUX As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("SRFLUX"), CustomDescription("SRFLUX"), _
     CustomCategory("S1C6"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
Public Property SRFLUX() As Double
        Get
            Return _SRFLUX
        End Get
        Set(ByVal value As Double)
            ' Plain pass-through like the other Double properties here; only VOLT1 and VOLT2
            ' transform their input.
            _SRFLUX = value
        End Set
    End Property
#End Region

End Class

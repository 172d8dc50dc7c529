Imports System.ComponentModel
Imports System.Windows.Forms.Design

''' <summary>
''' This section determines ray path tracing, integration of equation
''' of eikonal, and calculation of field strength 
''' and fading parameters.
''' </summary>
<Serializable()>
Public Class Section4
    Inherits BaseDescriptor



#Region "Section4 Custom Attributes - Reflective"
    ' NOTE: Some of these things like the description and DisplayName attributes have alternate
    ' custom attributes that are non-reflective (meaning they are thread safe). They look similar but
    ' just have an extra "Custom" to get at them.
    ' NOTE: Description is stored in the resource file! DO NOT CHANGE it in the code below, just change
    ' the text in the .resx file. This file may get lost in later version conversions of the program code.

    Private _INTER As Integer ' null by default
    ''' <summary>
    ''' Like the other Integer fields marked null, _INTER holds 0 rather than Nothing, so the
    ''' getter returns a boxed 0 until a value is set.
    ''' </summary>
    <TypeConverter(GetType(CustomInt32ConverterINTER))>
    <CustomOrder(1)>
    <DefaultValue(0)>
    <CustomDescription("INTER")>
    <CustomDisplayName("INTER")>
    <CustomCategory("S4C1")>
    Public Property INTER() As Object
        Get
            Return _INTER
        End Get
        Set(ByVal value As Object)
            ' A new converter instance is built on every assignment, so no state from one
            ' conversion carries into the next.
            _INTER = CInt(New CustomInt32ConverterINTER().ConvertFrom(value))
        End Set
    End Property

    ''' <summary>
    ''' The initializer 1 must match DefaultValue(1) so that a fresh instance reads as
    ''' unmodified in the grid.
    ''' </summary>
    Private _IOLAY As Integer = 1
    <TypeConverter(GetType(CustomInt32ConverterIOLAY))>
    <CustomDescription("IOLAY")>
    <DefaultValue(1)>
    <CustomDisplayName("IOLAY")>
    <CustomOrder(2)>
    <CustomCategory("S4C1")>
    Public Property IOLAY() As Object
        Get
            Return _IOLAY
        End Get
        Set(ByVal value As Object)
            _IOLAY = CInt(New CustomInt32ConverterIOLAY().ConvertFrom(value))
        End Set
    End Property

    Private _IS As Integer = 1
    ''' <summary>
    ''' IS is a Visual Basic keyword, so the declaration needs brackets. Reflection and the grid
    ''' still see the plain name IS.
    ''' </summary>
    <CustomDescription("IS")>
    <CustomOrder(3)>
    <TypeConverter(GetType(CustomInt32ConverterIS))>
    <CustomCategory("S4C1")>
    <DefaultValue(1)>
    <CustomDisplayName("IS")>
    Public Property [IS]() As Object
        Get
            Return _IS
        End Get
        Set(ByVal value As Object)
            _IS = CInt(New CustomInt32ConverterIS().ConvertFrom(value))
        End Set
    End Property

    ' ILBACK
    ' ISHIFTAL
    Private _ILBACK As Integer ' null by default
    <CustomOrder(4)>
    <TypeConverter(GetType(CustomInt32ConverterILBACK))>
    <DefaultValue(0)>
    <CustomDescription("ILBACK")>
    <CustomDisplayName("ILBACK")>
    <CustomCategory("S4C1")>
    Public Property ILBACK() As Object
        Get
            Return _ILBACK
        End Get
        Set(ByVal value As Object)
            _ILBACK = CInt(New CustomInt32ConverterILBACK().ConvertFrom(value))
        End Set
    End Property

    Private _ISHIFTAL As Double ' null by default
    ''' <summary>
    ''' DefaultValue(GetType(Double), "0") converts the string to the Double 0.0, so it compares
    ''' equal to the Double the getter returns, the same as DefaultValue(0.0).
    ''' </summary>
    <CustomDisplayName("ISHIFTAL")>
    <CustomOrder(5)>
    <CustomCategory("S4C1")>
    <CustomDescription("ISHIFTAL")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(GetType(Double), "0")>
    Public Property ISHIFTAL() As Double
        Get
            Return _ISHIFTAL
        End Get
        Set(ByVal value As Double)
            _ISHIFTAL = value
        End Set
    End Property

    Private _IGENREC As Integer ' null by default
    ''' <summary>
    ''' IGENREC, IENERGY and IFFVOC in Section3 share the YESNO converter. A change to that
    ''' converter alters how all three accept and store values.
    ''' </summary>
    <TypeConverter(GetType(CustomInt32ConverterYESNO))>
    <CustomCategory("S4C2")>
    <CustomOrder(1)>
    <DefaultValue(0)>
    <CustomDescription("IGENREC")>
    <CustomDisplayName("IGENREC")>
    Public Property IGENREC() As Object
        Get
            Return _IGENREC
        End Get
        Set(ByVal value As Object)
            _IGENREC = CInt(New CustomInt32ConverterYESNO().ConvertFrom(value))
        End Set
    End Property


    Private _IENERGY As Integer ' null by default
    <CustomCategory("S4C2")>
    <CustomOrder(2)>
    <TypeConverter(GetType(CustomInt32ConverterYESNO))>
    <DefaultValue(0)>
    <CustomDescription("IENERGY")>
    <CustomDisplayName("IENERGY")>
    Public Property IENERGY() As Object
        Get
            Return _IENERGY
        End Get
        Set(ByVal value As Object)
            _IENERGY = CInt(New CustomInt32ConverterYESNO().ConvertFrom(value))
        End Set
    End Property


    Private _IFIEMOB As Integer ' null by default
    <TypeConverter(GetType(CustomInt32ConverterIFIEMOB))>
    <CustomCategory("S4C2")>
    <CustomOrder(3)>
    <CustomDisplayName("IFIEMOB")>
    <DefaultValue(0)>
    <CustomDescription("IFIEMOB")>
    Public Property IFIEMOB() As Object
        Get
            Return _IFIEMOB
        End Get
        Set(ByVal value As Object)
            _IFIEMOB = CInt(New CustomInt32ConverterIFIEMOB().ConvertFrom(value))
        End Set
    End Property


    Private _REFFIELD As Double ' null by default
    <DefaultValue(GetType(Double), "0")>
    <CustomCategory("S4C2")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomOrder(4)>
    <CustomDescription("REFFIELD")>
    <CustomDisplayName("REFFIELD")>
    Public Property REFFIELD() As Double
        Get
            Return _REFFIELD
        End Get
        Set(ByVal value As Double)
            _REFFIELD = value
        End Set
    End Property

    ' IES - VARIABLE 
    ' ITUNN
    ' IEFMA
    Private _ITUNN As Integer ' null by default
    <CustomOrder(5)>
    <CustomCategory("S4C2")>
    <CustomDisplayName("ITUNN")>
    <TypeConverter(GetType(CustomInt32ConverterITUNN))>
    <DefaultValue(0)>
    <CustomDescription("ITUNN")>
    Public Property ITUNN() As Object
        Get
            Return _ITUNN
        End Get
        Set(ByVal value As Object)
            _ITUNN = CInt(New CustomInt32ConverterITUNN().ConvertFrom(value))
        End Set
    End Property

    ''' <summary>
    ''' Keep the initializer and DefaultValue(1) together. If only one is changed, new objects
    ''' start out flagged as non-default.
    ''' </summary>
    Private _IEFMA As Integer = 1
    <CustomDisplayName("IEFMA")>
    <CustomOrder(6)>
    <CustomDescription("IEFMA")>
    <DefaultValue(1)>
    <TypeConverter(GetType(CustomInt32ConverterIEFMA))>
    <CustomCategory("S4C2")>
    Public Property IEFMA() As Object
        Get
            Return _IEFMA
        End Get
        Set(ByVal value As Object)
            _IEFMA = CInt(New CustomInt32ConverterIEFMA().ConvertFrom(value))
        End Set
    End Property


#End Region


End Class

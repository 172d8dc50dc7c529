' Holds the Section 3 input values as a serializable set of properties, each backed by a private
' field and tagged with attributes for display and editing in a property grid. CustomCategory
' sorts the properties into groups S3C1 through S3C6, and CustomOrder gives each one a rank within
' its group. Most properties are plain Double pass-throughs. IFFVOC, IHDIP and DPEXT are exposed
' as Object but stored as Integer, and each of their setters runs the incoming value through the
' same converter type named in its TypeConverter attribute. Because the class is Serializable, the
' private fields are what gets saved, so renaming a field changes the serialized form.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Section 3 describes the ionographical data for a
''' vertical profile.
''' </summary>
<Serializable()>
Public Class Section3
    Inherits BaseDescriptor

#Region "Section3 Custom Attributes"
    ' NOTE: Some of these things like the description and DisplayName attributes have alternate
    ' custom attributes that are non-reflective (meaning they are thread safe). They look similar but
    ' just have an extra "Custom" to get at them.
    ' NOTE: Description is stored in the resource file! DO NOT CHANGE it in the code below, just change
    ' the text in the .resx file. This file may get lost in later version conversions of the program code.


    Private _T As Double
    ''' <summary>
    ''' Category S3C1 holds only T and IFFVOC, ranked 1 and 2.
    ''' </summary>
    <CustomDescription("T")>
    <CustomOrder(1)>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDisplayName("T")>
    <CustomCategory("S3C1")>
    Public Property T() As Double
        Get
            Return _T
        End Get
        Set(ByVal value As Double)
            _T = value
        End Set
    End Property

    Private _IFFVOC As Integer
    ''' <summary>
    ''' The TypeConverter here is the same type the setter instantiates, so values edited in the
    ''' grid and values assigned in code go through one conversion path.
    ''' </summary>
    <CustomDescription("IFFVOC")>
    <CustomOrder(2)>
    <DefaultValue(0)>
    <CustomCategory("S3C1")>
    <TypeConverter(GetType(CustomInt32ConverterYESNO))>
    <CustomDisplayName("IFFVOC")>
    Public Property IFFVOC() As Object
        Get
            ' Returns the stored boxed Integer, not the value that was originally assigned, so a
            ' reader gets back the converted form.
            Return _IFFVOC
        End Get
        Set(ByVal value As Object)
            ' The signature accepts any value and creates a new converter on each assignment. If
            ' ConvertFrom throws, or returns something CInt cannot turn into an Integer, the
            ' exception reaches the caller and _IFFVOC keeps its previous value.
            _IFFVOC = CInt(New CustomInt32ConverterYESNO().ConvertFrom(value))
        End Set
    End Property


    Private _PSIB0 As Double
    ''' <summary>
    ''' PSIB0, SN0, SP0 and RITOP form category S3C2 at orders 1 to 4. Like the other Double
    ''' properties, they store the value unchecked, so NaN or negative inputs are kept as given.
    ''' </summary>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDescription("PSIB0")>
    <CustomDisplayName("PSIB0")>
    <CustomCategory("S3C2")>
    <CustomOrder(1)>
    Public Property PSIB0() As Double
        Get
            Return _PSIB0
        End Get
        Set(ByVal value As Double)
            _PSIB0 = value
        End Set
    End Property

    Private _SN0 As Double
    <DefaultValue(0.0)>
    <CustomDescription("SN0")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomDisplayName("SN0")>
    <CustomCategory("S3C2")>
    <CustomOrder(2)>
    Public Property SN0() As Double
        Get
            Return _SN0
        End Get
        Set(ByVal value As Double)
            _SN0 = value
        End Set
    End Property


    Private _SP0 As Double
    <CustomDescription("SP0")>
    <CustomOrder(3)>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomDisplayName("SP0")>
    <CustomCategory("S3C2")>
    <DefaultValue(0.0)>
    Public Property SP0() As Double
        Get
            Return _SP0
        End Get
        Set(ByVal value As Double)
            _SP0 = value
        End Set
    End Property

    Private _RITOP As Double
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDescription("RITOP")>
    <CustomDisplayName("RITOP")>
    <CustomCategory("S3C2")>
    <CustomOrder(4)>
    Public Property RITOP() As Double
        Get
            Return _RITOP
        End Get
        Set(ByVal value As Double)
            _RITOP = value
        End Set
    End Property

    Private _PSIBL As Double
    ''' <summary>
    ''' Category S3C3 mirrors S3C2 in layout, with PSIBL, SNL, SPL and RIBOT at orders 1 to 4.
    ''' </summary>
    <DefaultValue(0.0)>
    <CustomDisplayName("PSIBL")>
    <CustomDescription("PSIBL")>
    <CustomOrder(1)>
    <CustomCategory("S3C3")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    Public Property PSIBL() As Double
        Get
            Return _PSIBL
        End Get
        Set(ByVal value As Double)
            _PSIBL = value
        End Set
    End Property

    Private _SNL As Double
    <CustomDescription("SNL")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomDisplayName("SNL")>
    <CustomCategory("S3C3")>
    <CustomOrder(2)>
    <DefaultValue(0.0)>
    Public Property SNL() As Double
        Get
            Return _SNL
        End Get
        Set(ByVal value As Double)
            _SNL = value
        End Set
    End Property

    Private _SPL As Double
    <CustomOrder(3)>
    <CustomDisplayName("SPL")>
    <CustomCategory("S3C3")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDescription("SPL")>
    Public Property SPL() As Double
        Get
            Return _SPL
        End Get
        Set(ByVal value As Double)
            _SPL = value
        End Set
    End Property

    Private _RIBOT As Double
    <CustomDescription("RIBOT")>
    <CustomDisplayName("RIBOT")>
    <DefaultValue(0.0)>
    <CustomCategory("S3C3")>
    <CustomOrder(4)>
    <TypeConverter(GetType(CustomDoubleConverter))>
    Public Property RIBOT() As Double
        Get
            Return _RIBOT
        End Get
        Set(ByVal value As Double)
            _RIBOT = value
        End Set
    End Property

    ' II - VARIABLE 
    ' III - PARAMETER SISIN
    ' IHDIP - IONOSPHERE PARAMETER RHDIP
    ' SISIN (IHDIP=3)
    ' TFREEZ
    Private _TFREEZ As Double
    ''' <summary>
    ''' TFREEZ, IHDIP, SISIN and DPEXT make up category S3C4 at orders 1 to 4.
    ''' </summary>
    <CustomOrder(1)>
    <CustomCategory("S3C4")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDescription("TFREEZ")>
    <CustomDisplayName("TFREEZ")>
    Public Property TFREEZ() As Double
        Get
            Return _TFREEZ
        End Get
        Set(ByVal value As Double)
            _TFREEZ = value
        End Set
    End Property

    Private _IHDIP As Integer ' 0 means null
    <TypeConverter(GetType(CustomInt32ConverterIHDIP))>
    <DefaultValue(0)>
    <CustomDescription("IHDIP")>
    <CustomDisplayName("IHDIP")>
    <CustomCategory("S3C4")>
    <CustomOrder(2)>
    Public Property IHDIP() As Object
        Get
            Return _IHDIP
        End Get
        Set(ByVal value As Object)
            ' Follows the same convert-then-CInt pattern as IFFVOC, but with the IHDIP converter.
            ' DefaultValue(0) matches the field's implicit zero, so a new instance starts at the
            ' attribute's default.
            _IHDIP = CInt(New CustomInt32ConverterIHDIP().ConvertFrom(value))
        End Set
    End Property

    Private _SISIN As Double
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomDisplayName("SISIN")>
    <CustomCategory("S3C4")>
    <CustomOrder(3)>
    <CustomDescription("SISIN")>
    <DefaultValue(0.0)>
    Public Property SISIN() As Double
        Get
            Return _SISIN
        End Get
        Set(ByVal value As Double)
            _SISIN = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only field in the class with a nonzero initializer. The DefaultValue(1)
    ''' attribute does not set the field itself, so the initializer and the attribute must change
    ''' together, or a fresh instance will no longer match its declared default.
    ''' </summary>
    Private _DPEXT As Integer = 1
    <DefaultValue(1)>
    <CustomDisplayName("DPEXT")>
    <CustomOrder(4)>
    <TypeConverter(GetType(CustomInt32ConverterDPEXT))>
    <CustomDescription("DPEXT")>
    <CustomCategory("S3C4")>
    Public Property DPEXT() As Object
        Get
            Return _DPEXT
        End Get
        Set(ByVal value As Object)
            ' As with the other Object properties, the getter later returns the Integer produced
            ' here by the DPEXT converter, not the value passed in.
            _DPEXT = CInt(New CustomInt32ConverterDPEXT().ConvertFrom(value))
        End Set
    End Property

    ' IV - VARIABLE 
    ' POLFAC
    ' SCA_MAXANG
    ' SCA_MINANG
    Private _POLFAC As Double
    ''' <summary>
    ''' POLFAC sits alone in category S3C5.
    ''' </summary>
    <CustomCategory("S3C5")>
    <CustomDisplayName("POLFAC")>
    <CustomOrder(1)>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <DefaultValue(0.0)>
    <CustomDescription("POLFAC")>
    Public Property POLFAC() As Double
        Get
            Return _POLFAC
        End Get
        Set(ByVal value As Double)
            _POLFAC = value
        End Set
    End Property

    Private _SCA_MAXANG As Double
    ''' <summary>
    ''' SCA_MAXANG and SCA_MINANG share category S3C6 at orders 1 and 2. Their setters store each
    ''' angle independently, so the two values are not compared with each other.
    ''' </summary>
    <CustomOrder(1)>
    <DefaultValue(0.0)>
    <CustomDescription("SCA_MAXANG")>
    <CustomDisplayName("SCA_MAXANG")>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomCategory("S3C6")>
    Public Property SCA_MAXANG() As Double
        Get
            Return _SCA_MAXANG
        End Get
        Set(ByVal value As Double)
            _SCA_MAXANG = value
        End Set
    End Property

    Private _SCA_MINANG As Double
    <CustomDisplayName("SCA_MINANG")>
    <CustomOrder(2)>
    <TypeConverter(GetType(CustomDoubleConverter))>
    <CustomCategory("S3C6")>
    <DefaultValue(0.0)>
    <CustomDescription("SCA_MINANG")>
    Public Property SCA_MINANG() As Double
        Get
            Return _SCA_MINANG
        End Get
        Set(ByVal value As Double)
            _SCA_MINANG = value
        End Set
    End Property
#End Region

End Class

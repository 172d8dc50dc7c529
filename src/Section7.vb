Option Strict On

Imports System.ComponentModel

''' <summary>
''' Section 7 parameters: one row of light fluxes for each wavelength.
''' </summary>
<Serializable()> _
Public Class Section7
    Inherits BaseDescriptor

#Region "Section 7's members"
    ''' <summary>
    ''' The VFLUX grid property and Items share this one list.
    ''' </summary>
    Private _VFLUX As New List(Of SectionVFLUX)

    ''' <summary>
    ''' Keeps an ordered list of SectionVFLUX rows and shows them in a property grid, where each row
    ''' holds a LAMBDA value, two flux values, an IFLUX choice and a FILTER value. The VFLUX array
    ''' property and the hidden Items list both work on one backing list. The VFLUX getter copies
    ''' the list to a new array, and the setter clears the list and refills it. LAMBDA is hidden
    ''' from the grid. The other row fields appear under category S7C in their CustomOrder sequence.
    ''' Every IFLUX assignment passes through CustomInt32ConverterIFLUX before it is stored as an
    ''' Integer.
    ''' </summary>
    <CustomDisplayName("VFLUX"), CustomDescription("VFLUX"), CustomCategory("S7C"), _
        CustomOrder(1), [ReadOnly](True), TypeConverter(GetType(CustomArrayConverter))> _
    Public Property VFLUX() As SectionVFLUX()
        Get
            ' ToArray builds a new array each call, so resizing it leaves Items untouched, but its
            ' elements are the same row objects, so editing a row's fields does change the stored
            ' rows.
            Return Me.Items.ToArray()
        End Get
        Set(ByVal value As SectionVFLUX())
            ' Clearing first makes the setter a full replacement, so an empty array leaves no
            ' rows; given Nothing, the list is already cleared before the loop fails.
            Me.Items.Clear()
            For Each item As SectionVFLUX In value
                Me.Items.Add(item)
            Next
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Hidden from the grid; MySections keeps one row per wavelength here.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Items() As List(Of SectionVFLUX)
        Get
            ' The live list itself is returned, so rows added or removed here show up in the next
            ' VFLUX read.
            Return Me._VFLUX
        End Get
    End Property

    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionVFLUX
        Inherits BaseDescriptor

        Private _LAMBDA As Double

        ''' <summary>
        ''' Hidden from the grid, so LAMBDA is set only from code.
        ''' </summary>
        <Browsable(False)> _
        Public Property LAMBDA() As Double
            Get
                Return _LAMBDA
            End Get
            Set(ByVal value As Double)
                _LAMBDA = value
            End Set
        End Property

        Private _FLUX_1 As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("FLUX_1"), CustomDescription("FLUX_1"), _
            CustomCategory("S7C"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property FLUX_1() As Double
            Get
                Return _FLUX_1
            End Get
            Set(ByVal value As Double)
                _FLUX_1 = value
            End Set
        End Property

        ''' <summary>
        ''' The IFLUX choices are numbered from 1, so the field starts at 1.
        ''' </summary>
        Private _IFLUX As Integer = 1

        <DefaultValue(CInt(1)), CustomDisplayName("IFLUX"), CustomDescription("IFLUX"), _
            CustomCategory("S7C"), CustomOrder(2), TypeConverter(GetType(CustomInt32ConverterIFLUX))> _
        Public Property IFLUX() As Object
            Get
                ' The Integer comes back boxed because the property is typed Object for the grid's
                ' converter.
                Return _IFLUX
            End Get
            Set(ByVal value As Object)
                ' Grid text and plain numbers both go through the converter, so _IFLUX is always
                ' stored as an Integer; a value the converter or CInt rejects throws and leaves
                ' the old value.
                _IFLUX = CInt(New CustomInt32ConverterIFLUX().ConvertFrom(value))
            End Set
        End Property

        Private _FILTER As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("FILTER"), CustomDescription("FILTER"), _
            CustomCategory("S7C"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property FILTER() As Double
            Get
                Return _FILTER
            End Get
            Set(ByVal value As Double)
                _FILTER = value
            End Set
        End Property

        Private _FLUX_2 As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("FLUX_2"), CustomDescription("FLUX_2"), _
            CustomCategory("S7C"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property FLUX_2() As Double
            Get
                Return _FLUX_2
            End Get
            Set(ByVal value As Double)
                _FLUX_2 = value
            End Set
        End Property
    End Class

End Class

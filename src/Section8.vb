Option Strict On

Imports System.ComponentModel

''' <summary>
''' Section 8 parameters: the front optical layers' widths and one row of their optical
''' constants for each wavelength.
''' </summary>
<Serializable()> _
Public Class Section8
    Inherits BaseDescriptor

#Region "Section 8's members"
    ''' <summary>
    ''' Starts at 0, equal to the property's DefaultValue, so the grid shows a fresh section's width
    ''' as unchanged and can reset it to 0.
    ''' </summary>
    Private _W_EFOL As Double

    ''' <summary>
    ''' Text typed in the grid is turned into a Double by CustomDoubleConverter before this setter
    ''' runs.
    ''' </summary>
    <DefaultValue(CDbl(0)), CustomDisplayName("W_EFOL"), CustomDescription("W_EFOL"), _
        CustomCategory("S8C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property W_EFOL() As Double
        Get
            Return _W_EFOL
        End Get
        Set(ByVal value As Double)
            ' Any Double is kept as it is; this class checks no range or sign.
            _W_EFOL = value
        End Set
    End Property

    Private _W_IFOL As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("W_IFOL"), CustomDescription("W_IFOL"), _
        CustomCategory("S8C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property W_IFOL() As Double
        Get
            Return _W_IFOL
        End Get
        Set(ByVal value As Double)
            _W_IFOL = value
        End Set
    End Property

    ''' <summary>
    ''' The VFOL grid property and Items share this one list.
    ''' </summary>
    Private _VFOL As New List(Of SectionVFOL)

    <CustomDisplayName("VFOL"), CustomDescription("VFOL"), CustomCategory("S8C2"), _
        CustomOrder(3), [ReadOnly](True), TypeConverter(GetType(CustomArrayConverter))> _
    Public Property VFOL() As SectionVFOL()
        Get
            ' ToArray makes a new array on each call but fills it with the same row objects. A
            ' grid edit to a row's field therefore changes the row in Items, while putting another
            ' object into the returned array does not.
            Return Me.Items.ToArray()
        End Get
        Set(ByVal value As SectionVFOL())
            ' The list is cleared and refilled instead of replaced, so a reference taken earlier
            ' from Items keeps seeing the current rows.
            Me.Items.Clear()
            For Each item As SectionVFOL In value
                ' Rows keep the array's order, and the same object given twice is stored twice.
                Me.Items.Add(item)
            Next
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Hidden from the grid; MySections keeps one row per wavelength here.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Items() As List(Of SectionVFOL)
        Get
            ' This is the live list, not a copy: adding or removing rows through it changes what
            ' VFOL returns next.
            Return Me._VFOL
        End Get
    End Property

    ''' <summary>
    ''' Attaching the converter to the class lets the grid expand every element of the VFOL array
    ''' into its constants.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionVFOL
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
                ' Stored as given; nothing here keeps the rows sorted by it or unique.
                _LAMBDA = value
            End Set
        End Property

        Private _N_EFOL As Double

        ''' <summary>
        ''' N_EFOL to K_IFOL carry CustomOrder 1 to 4 in category S8C2, and each defaults to 0 like
        ''' the widths.
        ''' </summary>
        <DefaultValue(CDbl(0)), CustomDisplayName("N_EFOL"), CustomDescription("N_EFOL"), _
            CustomCategory("S8C2"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property N_EFOL() As Double
            Get
                Return _N_EFOL
            End Get
            Set(ByVal value As Double)
                _N_EFOL = value
            End Set
        End Property

        Private _K_EFOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("K_EFOL"), CustomDescription("K_EFOL"), _
            CustomCategory("S8C2"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property K_EFOL() As Double
            Get
                Return _K_EFOL
            End Get
            Set(ByVal value As Double)
                _K_EFOL = value
            End Set
        End Property

        Private _N_IFOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("N_IFOL"), CustomDescription("N_IFOL"), _
            CustomCategory("S8C2"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property N_IFOL() As Double
            Get
                Return _N_IFOL
            End Get
            Set(ByVal value As Double)
                _N_IFOL = value
            End Set
        End Property

        Private _K_IFOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("K_IFOL"), CustomDescription("K_IFOL"), _
            CustomCategory("S8C2"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property K_IFOL() As Double
            Get
                Return _K_IFOL
            End Get
            Set(ByVal value As Double)
                _K_IFOL = value
            End Set
        End Property
    End Class

End Class

Option Strict On

Imports System.ComponentModel

''' <summary>
''' Section 9 parameters: the back optical layers' widths and one row of their optical
''' constants for each wavelength.
''' </summary>
<Serializable()> _
Public Class Section9
    Inherits BaseDescriptor

#Region "Section 9's members"
    ''' <summary>
    ''' Starts at 0, the DefaultValue given below, so an untouched width reads as unchanged in the
    ''' grid.
    ''' </summary>
    Private _W_IBOL As Double

    ''' <summary>
    ''' Unlike Section8, the IBOL width comes first here: W_IBOL has CustomOrder 1 and W_EBOL has 2.
    ''' </summary>
    <DefaultValue(CDbl(0)), CustomDisplayName("W_IBOL"), CustomDescription("W_IBOL"), _
        CustomCategory("S9C1"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property W_IBOL() As Double
        Get
            Return _W_IBOL
        End Get
        Set(ByVal value As Double)
            ' There is no range or sign check: the setter keeps whatever Double the converter or
            ' code hands it.
            _W_IBOL = value
        End Set
    End Property

    Private _W_EBOL As Double

    <DefaultValue(CDbl(0)), CustomDisplayName("W_EBOL"), CustomDescription("W_EBOL"), _
        CustomCategory("S9C1"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
    Public Property W_EBOL() As Double
        Get
            Return _W_EBOL
        End Get
        Set(ByVal value As Double)
            _W_EBOL = value
        End Set
    End Property

    ''' <summary>
    ''' The VBOL grid property and Items share this one list.
    ''' </summary>
    Private _VBOL As New List(Of SectionVBOL)

    <CustomDisplayName("VBOL"), CustomDescription("VBOL"), CustomCategory("S9C2"), _
        CustomOrder(3), [ReadOnly](True), TypeConverter(GetType(CustomArrayConverter))> _
    Public Property VBOL() As SectionVBOL()
        Get
            ' Each call returns a fresh array holding the same row objects. Editing a row's field
            ' reaches Items, but replacing an array slot does not.
            Return Me.Items.ToArray()
        End Get
        Set(ByVal value As SectionVBOL())
            ' Clearing and refilling keeps the one list object, so Items and VBOL always show the
            ' same rows.
            Me.Items.Clear()
            For Each item As SectionVBOL In value
                ' Array order is kept, and a row repeated in the array is stored twice.
                Me.Items.Add(item)
            Next
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Hidden from the grid; MySections keeps one row per wavelength here.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property Items() As List(Of SectionVBOL)
        Get
            ' Returns the list itself, so rows added or removed through it appear in the next VBOL
            ' read.
            Return Me._VBOL
        End Get
    End Property

    ''' <summary>
    ''' The converter sits on the class, so every element of the VBOL array expands into its
    ''' constants in the grid.
    ''' </summary>
    <Serializable()> _
    <TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionVBOL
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
                ' Kept as given; nothing here sorts the rows by it or rejects a repeated value.
                _LAMBDA = value
            End Set
        End Property

        Private _N_IBOL As Double

        ''' <summary>
        ''' The four constants take CustomOrder 1 to 4 in S9C2, with the IBOL pair before the EBOL
        ''' pair, and each starts at 0 like its DefaultValue.
        ''' </summary>
        <DefaultValue(CDbl(0)), CustomDisplayName("N_IBOL"), CustomDescription("N_IBOL"), _
            CustomCategory("S9C2"), CustomOrder(1), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property N_IBOL() As Double
            Get
                Return _N_IBOL
            End Get
            Set(ByVal value As Double)
                _N_IBOL = value
            End Set
        End Property

        Private _K_IBOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("K_IBOL"), CustomDescription("K_IBOL"), _
            CustomCategory("S9C2"), CustomOrder(2), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property K_IBOL() As Double
            Get
                Return _K_IBOL
            End Get
            Set(ByVal value As Double)
                _K_IBOL = value
            End Set
        End Property

        Private _N_EBOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("N_EBOL"), CustomDescription("N_EBOL"), _
            CustomCategory("S9C2"), CustomOrder(3), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property N_EBOL() As Double
            Get
                Return _N_EBOL
            End Get
            Set(ByVal value As Double)
                _N_EBOL = value
            End Set
        End Property

        Private _K_EBOL As Double

        <DefaultValue(CDbl(0)), CustomDisplayName("K_EBOL"), CustomDescription("K_EBOL"), _
            CustomCategory("S9C2"), CustomOrder(4), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property K_EBOL() As Double
            Get
                Return _K_EBOL
            End Get
            Set(ByVal value As Double)
                _K_EBOL = value
            End Set
        End Property
    End Class

End Class

' Holds three resizable Double arrays (VDARK, VLIGHT, VSR) and an output-file setting. Each
' array's length is edited through a paired count property (NDARK, NLIGHT, NSR) that resizes it.
' The array properties are read-only but return the live array, so individual elements can be
' edited in place. SortValues filters each array to a range, rounds it, removes duplicates and
' sorts it ascending.
Option Strict On

Imports System.ComponentModel

<Serializable()> _
Public Class Section2
    Inherits BaseDescriptor

#Region "Section 2 Category 1 members"
    ''' <summary>
    ''' Starts empty, so NDARK reads 0 to match its DefaultValue.
    ''' </summary>
    Private _VDARK() As Double = New Double(-1) {}

    <DefaultValue(CInt(0)), CustomDisplayName("NDARK"), CustomDescription("NDARK"), _
     CustomCategory("S2C1"), CustomOrder(1), RefreshProperties(RefreshProperties.All)> _
    Public Property NDARK() As Integer
        Get
            Return _VDARK.Length
        End Get
        Set(ByVal value As Integer)
            ' Array.Resize keeps existing elements, pads new slots with 0 and truncates when
            ' shrinking. It allocates a new array, so a reference taken earlier from VDARK keeps
            ' the old contents, and a negative count throws ArgumentOutOfRangeException.
            ' RefreshProperties.All makes the grid reread VDARK afterwards.
            Array.Resize(Of Double)(_VDARK, value)
        End Set
    End Property

    <CustomDisplayName("VDARK"), CustomDescription("VDARK"), CustomCategory("S2C1"), _
     CustomOrder(2), TypeConverter(GetType(CustomArrayConverter))> _
    Public ReadOnly Property VDARK() As Double()
        Get
            Return _VDARK
        End Get
    End Property

    Private _VLIGHT() As Double = New Double(-1) {}

    <DefaultValue(CInt(0)), CustomDisplayName("NLIGHT"), CustomDescription("NLIGHT"), _
     CustomCategory("S2C1"), CustomOrder(3), RefreshProperties(RefreshProperties.All)> _
    Public Property NLIGHT() As Integer
        Get
            Return _VLIGHT.Length
        End Get
        Set(ByVal value As Integer)
            Array.Resize(Of Double)(_VLIGHT, value)
        End Set
    End Property

    <CustomDisplayName("VLIGHT"), CustomDescription("VLIGHT"), CustomCategory("S2C1"), _
     CustomOrder(4), TypeConverter(GetType(CustomArrayConverter))> _
    Public ReadOnly Property VLIGHT() As Double()
        Get
            Return _VLIGHT
        End Get
    End Property

    Private _VSR() As Double = New Double(-1) {}

    <DefaultValue(CInt(0)), CustomDisplayName("NSR"), CustomDescription("NSR"), _
     CustomCategory("S2C1"), CustomOrder(5), RefreshProperties(RefreshProperties.All)> _
    Public Property NSR() As Integer
        Get
            Return _VSR.Length
        End Get
        Set(ByVal value As Integer)
            Array.Resize(Of Double)(_VSR, value)
        End Set
    End Property

    <CustomDisplayName("VSR"), CustomDescription("VSR"), CustomCategory("S2C1"), _
     CustomOrder(6), TypeConverter(GetType(CustomArrayConverter))> _
    Public ReadOnly Property VSR() As Double()
        Get
            Return _VSR
        End Get
    End Property
#End Region

#Region "Section 2 Category 2 members"
    Private _NOUTFILE As Integer

    <DefaultValue(CInt(0)), CustomDisplayName("NOUTFILE"), CustomDescription("NOUTFILE"), _
     CustomCategory("S2C2"), CustomOrder(7), TypeConverter(GetType(CustomInt32ConverterNOUTFILE))> _
Public Property NOUTFILE() As Object
        Get
            Return _NOUTFILE
        End Get
        Set(ByVal value As Object)
            ' Stores CInt of the converter's ConvertFrom result; a failed conversion throws and
            ' leaves the previous value.
            _NOUTFILE = CInt(New CustomInt32ConverterNOUTFILE().ConvertFrom(value))
        End Set
    End Property
#End Region

#Region "Public Functions"
    Public Sub SortValues(ByVal MinValue As Double, ByVal MaxValue As Double)
        ' Each array is replaced by the filtered result, so NDARK, NLIGHT and NSR can shrink
        ' afterwards.
        Me._VDARK = Me.Sort(MinValue, MaxValue, Me._VDARK)
        Me._VLIGHT = Me.Sort(MinValue, MaxValue, Me._VLIGHT)
        Me._VSR = Me.Sort(MinValue, MaxValue, Me._VSR)
    End Sub
#End Region

#Region "Private Functions"
    Private Function Sort(ByVal MinValue As Double, ByVal MaxValue As Double, ByVal values() As Double) As Double()
        Dim list As New List(Of Double)

        For Each value As Double In values
            ' The range test runs on the unrounded value, so 100.04 with MaxValue 100 is dropped
            ' even though it would round to 100.
            If Not (value < MinValue OrElse value > MaxValue) Then
                ' Uses the same magnitude rule as VOLT1 and VOLT2: one decimal at 10 or beyond in
                ' either direction, two decimals otherwise.
                If value >= 10 OrElse value <= -10 Then
                    value = Math.Round(value, 1)
                Else
                    value = Math.Round(value, 2)
                End If
                ' Duplicates are detected after rounding. With range 0..100, {5.126, 5.13, 12.34,
                ' 200} becomes {5.13, 12.3}.
                If Not list.Contains(value) Then
                    list.Add(value)
                End If
            End If
        Next

        list.Sort()

        Return list.ToArray()
    End Function
#End Region

End Class

' Holds an ordered list of SectionVOP entries, each carrying LAMBDA, RILAM and ALPHA, for
' serialization and grid editing. VOP presents the list as an array: reading copies it out, and
' assigning replaces the list's contents. Items exposes the same list directly to code and is
' hidden from the grid.
Option Strict On

Imports System.ComponentModel

<Serializable()> _
Public Class Section10
    Inherits BaseDescriptor

#Region "Section 10's member"

    ''' <summary>
    ''' The single list shared by VOP and Items; it is only cleared and refilled, never replaced.
    ''' </summary>
    Private _VOP As New List(Of SectionVOP)

    <CustomDisplayName("VOP"), CustomDescription("VOP"), CustomCategory("S10C"), [ReadOnly](True), _
    TypeConverter(GetType(CustomArrayConverter))> _
    Public Property VOP() As SectionVOP()
        Get
            ' ToArray builds a new array on each read. Writing into array slots does not reach the
            ' list, but the SectionVOP objects are shared, so edits to their properties do.
            Return Me.Items.ToArray()
        End Get
        Set(ByVal value As SectionVOP())
            ' Clearing happens before the loop, so assigning Nothing leaves the list empty and
            ' then throws NullReferenceException.
            Me.Items.Clear()
            For Each item As SectionVOP In value
                Me.Items.Add(item)
            Next
        End Set
    End Property

#End Region


    <Browsable(False)> _
    Public ReadOnly Property Items() As List(Of SectionVOP)
        Get
            Return Me._VOP
        End Get
    End Property

    <Serializable()> _
<TypeConverter(GetType(CustomExpandableObjectConverter))> _
    Public Class SectionVOP
        Inherits BaseDescriptor

        Private _LAMBDA As Double
        Private _RILAM As Double
        Private _ALPHA As Double

        ''' <summary>
        ''' Browsable(False) keeps LAMBDA out of the grid while it stays serializable and settable
        ''' from code.
        ''' </summary>
        <Browsable(False)> _
            Public Property LAMBDA() As Double
            Get
                Return Me._LAMBDA
            End Get
            Set(ByVal value As Double)
                Me._LAMBDA = value
            End Set
        End Property

        <CustomDisplayName("RILAM"), CustomDescription("RILAM"), CustomOrder(1), _
         DefaultValue(CDbl(0)), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property RILAM() As Double
            Get
                Return Me._RILAM
            End Get
            Set(ByVal value As Double)
                Me._RILAM = value
            End Set
        End Property

        <CustomDisplayName("ALPHA"), CustomDescription("ALPHA"), CustomOrder(2), _
         DefaultValue(CDbl(0)), TypeConverter(GetType(CustomDoubleConverter))> _
        Public Property ALPHA() As Double
            Get
                Return Me._ALPHA
            End Get
            Set(ByVal value As Double)
                Me._ALPHA = value
            End Set
        End Property
    End Class

End Class

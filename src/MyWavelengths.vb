' Keeps a list of Decimal wavelengths with a one-step undo snapshot. The constructor, Resize,
' AddRange and SetDefaultValues all rebuild the whole list through AddRangeValues as a series
' counting down from a start value. Add inserts one checked value and leaves the list in
' descending order. A caller takes a snapshot with SetUndo before an edit and restores it with
' Undo. Add, AddRange, RemoveAt, SetDefaultValues and Undo raise Changed; Resize and the Item
' setter do not.
Option Strict On
Option Explicit On

Public Class MyWavelengths
#Region "Fields"
    ''' <summary>
    ''' With this count, the constructor builds 0.98 down to 0.58 and SetDefaultValues builds 0.78
    ''' down to 0.38, both in 0.02 steps.
    ''' </summary>
    Private Const NWAVES_DEFAULT As Integer = 21
    ''' <summary>
    ''' Only Add enforces this cap; AddRange, Resize and the Item setter do not check it.
    ''' </summary>
    Private Const MAX_WAVES As Integer = 90
    Private Const MIN_VALUE As Decimal = CDec(0.38)
    Private Const MAX_VALUE As Decimal = CDec(0.98)
    Private Const START_LAMBDA As Decimal = CDec(0.78)
    Private Const STEP_LAMBDA As Decimal = CDec(0.02)

    ''' <summary>
    ''' Working list, addressed 1-based through Item and RemoveAt.
    ''' </summary>
    Private m_WavelengthList As New List(Of Decimal)
    ''' <summary>
    ''' Snapshot written by SetUndo and consumed by Undo; empty means there is nothing to undo.
    ''' </summary>
    Private m_UndoWavelengthList As New List(Of Decimal)
#End Region
#Region "Events"
    Public Event Changed()
#End Region
#Region "Constructor"
    Public Sub New()
        ' Builds the default series without raising Changed, since no handler can be attached yet.
        Me.Resize(NWAVES_DEFAULT)
    End Sub
#End Region

    Public Sub Add(ByVal value As Decimal)
        ' The checks run in the order duplicate, capacity, range, so a duplicate reports the
        ' duplicate message even when the list is full.
        If m_WavelengthList.Contains(value) Then
            Throw New WavelengthException(Language.ReadMessages("msgWAVEEXIST"))
        End If

        If Me.Count() = MAX_WAVES Then
            Throw New WavelengthException(String.Format(Language.ReadMessages("msgMAXWAVES"), MAX_WAVES))
        End If

        If value < MIN_VALUE OrElse value > MAX_VALUE Then
            Throw New WavelengthException(String.Format(Language.ReadMessages("msgWAVERANGE"), MIN_VALUE, MAX_VALUE))
        End If

        m_WavelengthList.Add(value)

        ' Sorting ascending then reversing keeps the whole list descending; adding 0.7 to {0.98,
        ' 0.6} gives {0.98, 0.7, 0.6}.
        m_WavelengthList.Sort()
        m_WavelengthList.Reverse()

        RaiseEvent Changed()
    End Sub

    Public Sub AddRange(ByVal start As Decimal, ByVal count As Integer, ByVal [step] As Decimal)
        ' Replaces the whole list without duplicate, capacity or range checks; start 0.9, count 3,
        ' step 0.05 gives {0.9, 0.85, 0.8}.
        AddRangeValues(start, count, [step])
        RaiseEvent Changed()
    End Sub

    Public Sub ClearUndo()
        m_UndoWavelengthList.Clear()
    End Sub

    Public Function Count() As Integer
        Return m_WavelengthList.Count
    End Function

    ''' <summary>
    ''' The index is 1-based, and the setter writes in place without validating, re-sorting or
    ''' raising Changed.
    ''' </summary>
    Default Public Property Item(ByVal wavelength As Integer) As Decimal
        Get
            Return m_WavelengthList(wavelength - 1)
        End Get
        Set(ByVal value As Decimal)
            m_WavelengthList(wavelength - 1) = value
        End Set
    End Property

    Public Sub RemoveAt(ByVal wavelength As Integer)
        ' An index outside 1..Count makes the list throw ArgumentOutOfRangeException.
        m_WavelengthList.RemoveAt(wavelength - 1)
        RaiseEvent Changed()
    End Sub

    Public Sub Resize(ByVal count As Integer)
        ' Discards the current values and rebuilds count entries down from 0.98.
        AddRangeValues(MAX_VALUE, count, STEP_LAMBDA)
    End Sub

    Public Sub SetDefaultValues()
        AddRangeValues(START_LAMBDA, NWAVES_DEFAULT, STEP_LAMBDA)
        RaiseEvent Changed()
    End Sub

    Public Sub SetUndo()
        ' Replaces any earlier snapshot, so only one level of undo exists.
        Me.ClearUndo()
        For i As Integer = 1 To Me.Count()
            m_UndoWavelengthList.Add(Me.Item(i))
        Next
    End Sub

    Public Sub Undo()
        ' Without a snapshot the list stays as it is, so it is never left empty.
        If m_UndoWavelengthList.Count = 0 Then Return
        m_WavelengthList.Clear()
        For Each value As Decimal In m_UndoWavelengthList
            m_WavelengthList.Add(value)
        Next
        ' Discarding the snapshot after restoring it means a second Undo does nothing until
        ' SetUndo runs again.
        Me.ClearUndo()
        RaiseEvent Changed()
    End Sub
#Region "Private Members"
    Private Sub AddRangeValues(ByVal start As Decimal, ByVal count As Integer, ByVal [step] As Decimal)
        ' The check comes before Clear, so a non-positive count leaves the list untouched.
        If count <= 0 Then
            Throw New ArgumentException()
        End If

        m_WavelengthList.Clear()
        m_WavelengthList.Add(start)
        For i As Integer = 2 To count
            ' Item is 1-based, so Item(i - 1) reads the entry added just before; each entry is
            ' that value minus step.
            m_WavelengthList.Add(Item(i - 1) - [step])
        Next
    End Sub
#End Region

    Public Class WavelengthException
        Inherits Exception
#Region "Constructor"
        Public Sub New(ByVal [message] As String)
            MyBase.New([message])
        End Sub
#End Region
    End Class
End Class

' Keeps an ordered list of regions that callers address by 1-based numbers, where each region
' holds a Section5, a Section6 and a Section10 object. Add, Insert, RemoveAt and Undo raise
' Changed after they alter the list, but Resize raises nothing. Adding stops at 50 regions and
' removing stops at one region, and both limits throw RegionException with a localized message.
' SetUndo must run before an edit if that edit is to be undoable, because Undo rebuilds the list
' from the copies SetUndo took.
Option Strict On

Public Class MyRegions
    ''' <summary>
    ''' Every addition passes through CheckAdd, so the count can reach this value but never exceed
    ''' it.
    ''' </summary>
    Private Const MAX_RGS As Integer = 50
    Private Const NRGS_DEFAULT As Integer = 3
    Private m_RegionList As List(Of Region)
    Private m_UndoRegionList As List(Of Region)

    Public Event Changed()

    ''' <summary>
    ''' The object starts with three empty regions through Resize, which raises no Changed event.
    ''' </summary>
    Public Sub New()

        m_RegionList = New List(Of Region)
        m_UndoRegionList = New List(Of Region)
        'Add regiones
        Resize(NRGS_DEFAULT)

    End Sub

    Public Sub Add()

        AddRegion()
        RaiseEvent Changed()

    End Sub

    ''' <summary>
    ''' Appends a copy of the region at position sourceRegion, built from cloned section objects.
    ''' </summary>
    Public Sub Add(ByVal sourceRegion As Integer)

        CheckAdd()
        m_RegionList.Add(CloneRegion(sourceRegion))
        RaiseEvent Changed()

    End Sub

    Public Sub ClearUndo()

        m_UndoRegionList.Clear()

    End Sub

    Public Function Count() As Integer

        Return m_RegionList.Count

    End Function

    Public Sub Insert(ByVal region As Integer)

        CheckAdd()
        ' Converts the number to a 0-based index, so region can be Count+1 to append: with 3
        ' regions, Insert(4) adds a fourth at the end.
        m_RegionList.Insert(region - 1, New Region)
        RaiseEvent Changed()

    End Sub

    Public Sub Insert(ByVal region As Integer, ByVal sourceRegion As Integer)

        CheckAdd()
        ' The source is cloned before the insert, so sourceRegion uses the numbering from before
        ' later regions shift.
        m_RegionList.Insert(region - 1, CloneRegion(sourceRegion))
        RaiseEvent Changed()

    End Sub

    Default Public ReadOnly Property Item(ByVal region As Integer) As Region

        Get
            Return m_RegionList.Item(region - 1)
        End Get

    End Property

    Public Function ItemList() As List(Of String)

        Dim i As Integer
        Dim itemsList As List(Of String)

        itemsList = New List(Of String)
        For i = 1 To Count()
            ' Labels run from 1 to Count to match the 1-based numbers that Item accepts.
            itemsList.Add(Language.ReadMessages("msgREGION") & " " & i.ToString)
        Next i
        Return itemsList

    End Function

    Public Sub RemoveAt(ByVal region As Integer)

        RemoveRegion(region)

        RaiseEvent Changed()

    End Sub

    Public Sub Resize(ByVal count As Integer)

        Dim i As Integer

        If count <> Me.Count() Then

            If count > Me.Count() Then

                'Aumentar regiones
                For i = 1 To count - Me.Count()
                    ' The loop bound is evaluated once, so growing from 3 to 5 adds exactly two
                    ' regions even though Count rises on each pass.
                    AddRegion()
                Next

            Else

                'Reducir regiones

                For i = Me.Count() To count + 1 Step -1
                    ' Regions are removed from the end backwards. Shrinking 5 to 2 removes 5, 4
                    ' and 3. Resize(0) removes down to one region and then CheckRemove throws.
                    RemoveRegion(i)
                Next
            End If
        End If

    End Sub

    Public Sub SetUndo()

        Dim i As Integer

        ' Clearing first makes the snapshot hold only the current regions, not the regions from an
        ' older snapshot.
        ClearUndo()

        For i = 1 To Count()

            'Cloning objects
            m_UndoRegionList.Add(CloneRegion(i))

        Next

    End Sub

    ''' <summary>
    ''' Restores the snapshot from SetUndo and then discards it, so only one step can be undone.
    ''' Without a snapshot the regions stay as they are.
    ''' </summary>
    Public Sub Undo()

        Dim objRegion As Region

        If m_UndoRegionList.Count = 0 Then Return
        m_RegionList.Clear()

        For Each objRegion In m_UndoRegionList
            'Cloning objects
            m_RegionList.Add(New Region(CType(objRegion.Section5.Clone(), Section5), CType(objRegion.Section6.Clone(), Section6), CType(objRegion.Section10.Clone(), Section10)))
        Next

        ClearUndo()
        RaiseEvent Changed()

    End Sub

    Private Sub AddRegion()

        CheckAdd()

        m_RegionList.Add(New Region)

    End Sub

    Private Sub CheckAdd()

        If Count() = MAX_RGS Then
            Throw New RegionException(String.Format(Language.ReadMessages("msgMAXRGS"), MAX_RGS))
        End If

    End Sub

    Private Sub CheckRemove()

        If Count() = 1 Then
            Throw New RegionException(Language.ReadMessages("msgMINRGS"))
        End If

    End Sub

    Private Function CloneRegion(ByVal sourceRegion As Integer) As Region

        Dim objRegion As Region

        ' sourceRegion is 1-based. An out-of-range value makes the List throw
        ' ArgumentOutOfRangeException.
        objRegion = Item(sourceRegion)
        'Cloning objects
        Return New Region(CType(objRegion.Section5.Clone(), Section5), CType(objRegion.Section6.Clone(), Section6), CType(objRegion.Section10.Clone(), Section10))

    End Function

    Private Sub RemoveRegion(ByVal region As Integer)

        CheckRemove()
        m_RegionList.RemoveAt(region - 1)

    End Sub

#Region "Exception"

    Public Class RegionException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

#End Region

    ''' <summary>
    ''' The three section objects are set only by the constructor. The properties return those same
    ''' instances, so callers change a region by editing its sections in place.
    ''' </summary>
    Public Class Region

        Private m_objSection5 As Section5
        Private m_objSection6 As Section6
        Private m_objSection10 As Section10

        Public Sub New()
            ' Supplies fresh empty sections, which Add, Insert and Resize use for new regions.
            Me.New(New Section5, New Section6, New Section10)
        End Sub

        Public Sub New(ByVal mySection5 As Section5, ByVal mySection6 As Section6, ByVal mySection10 As Section10)
            m_objSection5 = mySection5
            m_objSection6 = mySection6
            m_objSection10 = mySection10
        End Sub

        Public ReadOnly Property Section5() As Section5
            Get
                Return m_objSection5
            End Get
        End Property

        Public ReadOnly Property Section6() As Section6
            Get
                Return m_objSection6
            End Get
        End Property

        Public ReadOnly Property Section10() As Section10
            Get
                Return m_objSection10
            End Get
        End Property

    End Class

End Class

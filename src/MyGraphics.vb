''' <summary>
''' Gathers graphs, each with a title, two axis labels and a list of curves that hold x and y data,
''' a label and a color. Add creates a graph and appends it. AddLine then adds curves to that graph.
''' A curve's color is chosen by its position in the graph's list. A curve that repeats an earlier
''' label takes that label's color and an empty label, so each label appears only once.
''' </summary>
Public Class MyGraphics
    Public Class Graphic
        Public Class Curve
            Private m_Color As System.Drawing.Color
            Private m_strLabel As String
            Private m_adblXdata As Double()
            Private m_adblYdata As Double()
            ''' <summary>
            ''' The arrays are stored by reference, so later changes the caller makes to them show
            ''' through Xdata and Ydata.
            ''' </summary>
            Public Sub New(ByVal label As String, ByVal xData() As Double, ByVal yData() As Double, ByVal color As System.Drawing.Color)
                m_strLabel = label
                m_adblXdata = xData
                m_adblYdata = yData
                m_Color = color
            End Sub
            Public ReadOnly Property Color() As System.Drawing.Color
                Get
                    Return m_Color
                End Get
            End Property
            Public ReadOnly Property Label() As String
                Get
                    Return m_strLabel
                End Get
            End Property
            Public ReadOnly Property Xdata() As Double()
                Get
                    Return m_adblXdata
                End Get
            End Property
            Public ReadOnly Property Ydata() As Double()
                Get
                    Return m_adblYdata
                End Get
            End Property
        End Class
        ''' <summary>
        ''' Each graph has its own ten-color table, so every graph starts again at Black.
        ''' </summary>
        Private m_aColorTable() As System.Drawing.Color = {Color.Black, Color.Blue, Color.LimeGreen, Color.Red, Color.Gold, Color.Magenta, Color.Gray, Color.Cyan, Color.Orange, Color.Beige}
        Private m_strTitle As String
        Private m_strXAxisLabel As String
        Private m_strYAxisLabel As String
        Private m_objCurveList As New List(Of Curve)
        Public Sub New(ByVal title As String, ByVal xAxisLabel As String, ByVal yAxisLabel As String)
            m_strTitle = title
            m_strXAxisLabel = xAxisLabel
            m_strYAxisLabel = yAxisLabel
        End Sub
        ''' <summary>
        ''' The search stops at the first curve whose label matches. intColor counts the curves
        ''' passed before that point, or all curves when nothing matches.
        ''' </summary>
        Public Function AddLine(ByVal label As String, ByVal xData() As Double, ByVal yData() As Double) As Curve
            Dim intColor As Integer = 0
            Dim objCurve As Curve = Nothing
            For i As Integer = 0 To (m_objCurveList.Count - 1)
                If m_objCurveList.Item(i).Label = label Then
                    ' The repeat keeps the matched curve's color, and its label is String.Empty.
                    objCurve = New Curve(String.Empty, xData, yData, m_objCurveList.Item(i).Color)
                    Exit For
                Else
                    intColor += 1
                End If
            Next
            If objCurve Is Nothing Then
                ' Labelled curves and repeats both advance the index. For example, adding "A",
                ' "B", then "A" again, then "C" gives C index 3, which is Red. With ten curves
                ' already in the list, index 10 is past the table and the call throws.
                objCurve = New Curve(label, xData, yData, m_aColorTable(intColor))
            End If
            m_objCurveList.Add(objCurve)
            Return objCurve
        End Function
        Public ReadOnly Property Count() As Integer
            Get
                Return m_objCurveList.Count
            End Get
        End Property
        ''' <summary>
        ''' index runs from 0 to Count - 1 in the order the curves were added.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As Curve
            Get
                Return m_objCurveList.Item(index)
            End Get
        End Property
        Public ReadOnly Property Title() As String
            Get
                Return m_strTitle
            End Get
        End Property
        Public ReadOnly Property XAxisLabel() As String
            Get
                Return m_strXAxisLabel
            End Get
        End Property
        Public ReadOnly Property YAxisLabel() As String
            Get
                Return m_strYAxisLabel
            End Get
        End Property
    End Class
    Private m_objGraphicList As New List(Of Graphic)
    ''' <summary>
    ''' The new graph is appended, so its index equals Count - 1 after the call.
    ''' </summary>
    Public Function Add(ByVal title As String, ByVal xAxisLabel As String, ByVal yAxisLabel As String) As Graphic
        Dim objGraphic As New Graphic(title, xAxisLabel, yAxisLabel)
        m_objGraphicList.Add(objGraphic)
        Return objGraphic
    End Function
    Public Function Count() As Integer
        Return m_objGraphicList.Count
    End Function
    Default Public ReadOnly Property Item(ByVal index As Integer) As Graphic
        Get
            Return m_objGraphicList.Item(index)
        End Get
    End Property
End Class

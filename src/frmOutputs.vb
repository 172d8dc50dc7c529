Imports ZedGraph

''' <summary>
''' Dialog that builds the given MyOutputs, lists the result files that match the chosen type,
''' group, voltage, special and region, and draws the files chosen in the list.
''' </summary>
Public NotInheritable Class frmOutputs
    Private WithEvents m_objMyOutputs As MyOutputs
    ''' <summary>
    ''' The last line of program output, shown with the error code when a program fails.
    ''' </summary>
    Private m_strLastStatus As String = String.Empty
    Public Sub New(ByVal outputs As MyOutputs)

        InitializeComponent()
        m_objMyOutputs = outputs

        Translate()
        ' Selecting the first type fills the other lists in turn, and then the files.
        cboType.Items.AddRange(m_objMyOutputs.OptionList(MyOutputs.OptionConstants.Type).ToArray)
        cboType.SelectedIndex = 0
        EnableControls(False)
    End Sub
    Private Sub btnBuild_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuild.Click
        m_strLastStatus = String.Empty
        lvwFiles.Items.Clear()
        EnableControls(True)
        Try
            m_objMyOutputs.Build()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        EnableControls(False)
        If m_objMyOutputs.ErrorCode() <> 0 Then
            MessageBox.Show(String.Format(Language.ReadOutputs("msgERROR"), m_objMyOutputs.ErrorCode(), m_strLastStatus), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        FillFiles()
    End Sub
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        If m_objMyOutputs.Building Then
            m_objMyOutputs.Cancel()
            lblStatus.Text = Language.ReadOutputs("msgSTOPPED")
        End If
    End Sub
    Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboType.SelectedIndexChanged
        FillOptions(cboGroup, MyOutputs.OptionConstants.Group, 0)
        FillOptions(cboSpecial, MyOutputs.OptionConstants.Special, 0)
        ' An emptied list raises no change of its own, so the lists that depend on it are refilled
        ' here.
        FillOptions(cboVoltage, MyOutputs.OptionConstants.Voltage, cboGroup.SelectedIndex)
        FillOptions(cboRegion, MyOutputs.OptionConstants.Region, cboSpecial.SelectedIndex)
        FillFiles()
    End Sub
    Private Sub cboGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboGroup.SelectedIndexChanged
        FillOptions(cboVoltage, MyOutputs.OptionConstants.Voltage, cboGroup.SelectedIndex)
        FillFiles()
    End Sub
    Private Sub cboSpecial_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSpecial.SelectedIndexChanged
        FillOptions(cboRegion, MyOutputs.OptionConstants.Region, cboSpecial.SelectedIndex)
        FillFiles()
    End Sub
    Private Sub cboVoltage_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboVoltage.SelectedIndexChanged, cboRegion.SelectedIndexChanged
        FillFiles()
    End Sub
    Private Sub frmOutputs_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A build of this dialog is still running inside its click: stop it first, then the dialog
        ' may close.
        If btnStop.Enabled Then
            m_objMyOutputs.Cancel()
            e.Cancel = True
        End If
    End Sub
    Private Sub lvwFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvwFiles.SelectedIndexChanged
        DrawFiles()
    End Sub
    Private Sub m_objMyOutputs_Status(ByVal msg As String) Handles m_objMyOutputs.Status
        ' The end of the output may come as one chunk of several lines; its last line is shown.
        Dim astrLines() As String = msg.Trim.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        If astrLines.Length > 0 Then
            m_strLastStatus = astrLines(astrLines.Length - 1).Trim
            lblStatus.Text = m_strLastStatus
        End If
    End Sub
    Private Sub DrawFiles()
        Dim objGraphics As New MyGraphics
        Dim intType As Integer = cboType.SelectedIndex
        Dim strYAxisLabel As String = Language.ReadOutputs("lblYAxis_" & (intType + 1).ToString)

        ' Voltage files other than the plain ones hold the quantity that the special list names.
        If intType = 1 AndAlso cboSpecial.SelectedIndex > 0 Then strYAxisLabel = cboSpecial.Text
        For Each objItem As ListViewItem In lvwFiles.SelectedItems
            Dim objFile As MyOutputs.OutputFile = CType(objItem.Tag, MyOutputs.OutputFile)
            Dim objGraphic As MyGraphics.Graphic = objGraphics.Add(objFile.Title, Language.ReadOutputs("lblXAxis_" & (intType + 1).ToString), strYAxisLabel)
            Dim colDataList As List(Of MyOutputs.OutputData) = m_objMyOutputs.DataList(objFile.Name)
            For intSeries As Integer = 0 To colDataList.Count - 1
                Dim strLabel As String = objFile.Name
                If colDataList.Count > 1 Then strLabel &= " (" & (intSeries + 1).ToString & ")"
                objGraphic.AddLine(strLabel, colDataList(intSeries).Xdata, colDataList(intSeries).Ydata)
            Next
        Next
        Draw(objGraphics)
    End Sub
    ''' <summary>
    ''' One pane per Graphic, one line per Curve; with nothing chosen, one empty pane.
    ''' </summary>
    Private Sub Draw(ByVal objGraphics As MyGraphics)
        With zgcGraph.MasterPane
            .PaneList.Clear()
            .Title.IsVisible = False
            For intGraphic As Integer = 0 To objGraphics.Count - 1
                Dim objGraphic As MyGraphics.Graphic = objGraphics(intGraphic)
                Dim objPane As New GraphPane(.Rect, objGraphic.Title, objGraphic.XAxisLabel, objGraphic.YAxisLabel)
                For intCurve As Integer = 0 To objGraphic.Count - 1
                    With objGraphic(intCurve)
                        objPane.AddCurve(.Label, .Xdata, .Ydata, .Color, SymbolType.None)
                    End With
                Next
                .Add(objPane)
            Next
            If objGraphics.Count = 0 Then .Add(New GraphPane(.Rect, String.Empty, String.Empty, String.Empty))
            Using objGraphicsContext As Graphics = zgcGraph.CreateGraphics
                .SetLayout(objGraphicsContext, PaneLayout.SquareColPreferred)
            End Using
        End With
        zgcGraph.AxisChange()
        zgcGraph.Invalidate()
    End Sub
    Private Sub EnableControls(ByVal building As Boolean)
        btnBuild.Enabled = Not building
        btnStop.Enabled = building
        btnClose.Enabled = Not building
        cboType.Enabled = Not building
        cboGroup.Enabled = Not building AndAlso cboGroup.Items.Count > 0
        cboVoltage.Enabled = Not building AndAlso cboVoltage.Items.Count > 0
        cboSpecial.Enabled = Not building AndAlso cboSpecial.Items.Count > 0
        cboRegion.Enabled = Not building AndAlso cboRegion.Items.Count > 0
        lvwFiles.Enabled = Not building
    End Sub
    ''' <summary>
    ''' The files of the chosen options with their titles; none after a failed build.
    ''' </summary>
    Private Sub FillFiles()
        lvwFiles.Items.Clear()
        If m_objMyOutputs.ErrorCode() = 0 AndAlso cboType.SelectedIndex >= 0 Then
            Dim dblVoltage As Double
            If cboVoltage.SelectedIndex >= 0 Then dblVoltage = Double.Parse(cboVoltage.Text)
            For Each objFile As MyOutputs.OutputFile In m_objMyOutputs.FileList(cboType.SelectedIndex, Math.Max(cboGroup.SelectedIndex, 0), dblVoltage, Math.Max(cboSpecial.SelectedIndex, 0), cboRegion.SelectedIndex)
                With lvwFiles.Items.Add(objFile.Name)
                    .SubItems.Add(objFile.Title)
                    .Tag = objFile
                End With
            Next
        End If
        DrawFiles()
    End Sub
    ''' <summary>
    ''' Refills one list from OptionList for the chosen type and item, and selects its first entry,
    ''' which refills the lists that depend on it.
    ''' </summary>
    Private Sub FillOptions(ByVal cbo As ComboBox, ByVal listOption As MyOutputs.OptionConstants, ByVal itemIndex As Integer)
        cbo.Items.Clear()
        cbo.Items.AddRange(m_objMyOutputs.OptionList(listOption, cboType.SelectedIndex, itemIndex).ToArray)
        cbo.Enabled = cbo.Items.Count > 0
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub
    Private Sub Translate()
        Me.Text = Language.ReadOutputs("frmOutputs")
        lblType.Text = Language.ReadOutputs("lblType")
        lblGroup.Text = Language.ReadOutputs("lblGroup")
        lblVoltage.Text = Language.ReadOutputs("lblVoltage")
        lblSpecial.Text = Language.ReadOutputs("lblSpecial")
        lblRegion.Text = Language.ReadOutputs("lblRegion")
        lblFiles.Text = Language.ReadOutputs("lblFiles")
        colName.Text = Language.ReadOutputs("colName")
        colTitle.Text = Language.ReadOutputs("colTitle")
        btnBuild.Text = Language.ReadOutputs("btnBuild")
        btnStop.Text = Language.ReadOutputs("btnStop")
        btnClose.Text = Language.ReadOutputs("btnClose")
    End Sub
End Class

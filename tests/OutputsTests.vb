Imports System.IO

Public Class OutputsTests
  Implements IDisposable

  ''' <summary>
  ''' A random folder name for each test instance; Dispose removes it, and xUnit disposes each test
  ''' class instance after its test.
  ''' </summary>
  Private m_strDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
  Private m_colStatus As New List(Of String)

  Public Sub New()
    Language.Initialize()
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    If Directory.Exists(m_strDir) Then Directory.Delete(m_strDir, True)
  End Sub

  ''' <summary>
  ''' Two regions, dark voltages 0.1, 0.2 and -0.1, light voltage 0.3, VOLT1 -0.1 and VOLT2 0.3.
  ''' </summary>
  Private Function Build(ByVal wLayer2 As Double, ByVal idep1 As Integer) As MyOutputs
    ' Region 1's W-LAYER is fixed at 0.5 and region 2's comes from the caller, so passing 0 makes
    ' the core program stop on that region; idep1 sets IDEP of region 1.
    Dim objSections As New MySections
    With objSections
      .Regions.Resize(2)
      .Section1.VOLT1 = -0.1 : .Section1.VOLT2 = 0.3
      .Section2.NDARK = 3 : .Section2.VDARK(0) = 0.1 : .Section2.VDARK(1) = 0.2 : .Section2.VDARK(2) = -0.1
      .Section2.NLIGHT = 1 : .Section2.VLIGHT(0) = 0.3
      .Section3.T = 300
      .Section5(1).IDEP = idep1
      .Section6(1).W_LAYER = 0.5 : .Section6(1).GAP.EG = 1.12
      .Section6(2).W_LAYER = wLayer2 : .Section6(2).GAP.EG = 1.5
    End With
    Dim objOutputs As New MyOutputs(objSections)
    AddHandler objOutputs.Status, Sub(msg As String) m_colStatus.Add(msg)
    objOutputs.ResetData(m_strDir)
    objOutputs.Build()
    Return objOutputs
  End Function

  Private Shared Function Names(ByVal files As List(Of MyOutputs.OutputFile)) As String()
    Dim astrNames() As String = files.ConvertAll(Function(f) f.Name).ToArray
    Array.Sort(astrNames)
    Return astrNames
  End Function

  <Fact>
  Public Sub BuildRunsTheCoreProgramsAndFileListFindsTheirFiles()
    Dim objOutputs As MyOutputs = Build(1, 0)

    Assert.Equal(0, objOutputs.ErrorCode())
    ' The codes follow the core program's VoltCode: dark 0.2 V gives prefix 0 and "020", so
    ' BG.0020; dark -0.1 V gives 0 + 2 and "010", so 2010 for region 2; light 0.3 V gives 1 and
    ' "030".
    Assert.Equal({"BG.0020"}, Names(objOutputs.FileList(1, 0, 0.2, 0)))
    Assert.Equal({"02DT.2010"}, Names(objOutputs.FileList(1, 0, -0.1, 3, 1)))
    Assert.Equal({"01DT.1030"}, Names(objOutputs.FileList(1, 1, 0.3, 3, 0)))
    ' PRNET writes JD.DBT itself; the test expects JD.F and JD.R in the same list.
    Assert.Equal({"JD.DBT", "JD.F", "JD.R"}, Names(objOutputs.FileList(2, 0)))
    Assert.Equal("Dark current-voltage, forward", objOutputs.FileList(2, 0).Find(Function(f) f.Name = "JD.F").Title)
  End Sub

  <Fact>
  Public Sub ARegionWithIdep4RunsPrnesAndPrnetTwice()
    ' With IDEP 4 in region 1 the test expects PRNES to run forward with DPST 1 and then 2, and
    ' PRNET to run in reverse with DPST 2.
    Dim objOutputs As MyOutputs = Build(1, 4)

    Assert.Equal(0, objOutputs.ErrorCode())
    For Each strRun As String In {"PRNES: non-equilibrium FOR, DPST 1", "PRNES: non-equilibrium FOR, DPST 2", "PRNET: current-voltage curve REV, DPST 2"}
      Assert.Contains(m_colStatus, Function(msg) msg.StartsWith(strRun))
    Next
  End Sub

  <Fact>
  Public Sub AFailingCoreProgramLeavesItsExitCode()
    ' A zero W-LAYER in region 2 makes the core program print the not-positive message and exit
    ' with 2, and no PRNES step may follow.
    Dim objOutputs As MyOutputs = Build(0, 0)

    Assert.NotEqual(0, objOutputs.ErrorCode())
    Assert.Contains(m_colStatus, Function(msg) msg.Contains("W-LAYER of region 2"))
    Assert.DoesNotContain(m_colStatus, Function(msg) msg.StartsWith("PRNES"))
  End Sub

  <Fact>
  Public Sub DataListReadsABandFileAsSeveralSeriesAndOthersAsOne()
    Directory.CreateDirectory(m_strDir)
    ' A text header, a space-separated row and a comma-separated row; every column after the first
    ' is expected to become a series on the shared X, so EV, the third column, is series 1.
    File.WriteAllText(Path.Combine(m_strDir, "BG.000"), "X EC EV EF" & vbLf & "0 1.5 -0.5 0.1" & vbLf & "1, 1.0, -1.0, 0.1" & vbLf)
    ' The third column is not read as a second series: the test expects one series made from the
    ' second column.
    File.WriteAllText(Path.Combine(m_strDir, "JD.F"), "0 1E-12 7" & vbLf & "0.3 2.5E-06 7" & vbLf)
    Dim objOutputs As New MyOutputs(New MySections)
    objOutputs.ResetData(m_strDir)

    Dim colBands As List(Of MyOutputs.OutputData) = objOutputs.DataList("BG.000")
    Assert.Equal(3, colBands.Count)
    Assert.Equal({0.0, 1.0}, colBands(0).Xdata)
    Assert.Equal({-0.5, -1.0}, colBands(1).Ydata)
    Dim colCurve As List(Of MyOutputs.OutputData) = objOutputs.DataList("JD.F")
    Assert.Equal(1, colCurve.Count)
    Assert.Equal({0.000000000001, 0.0000025}, colCurve(0).Ydata)
  End Sub

  <Fact>
  Public Sub ResultsLoadedAfterAStoppedRunAreListed()
    Dim objOutputs As New MyOutputs(New MySections)
    ' Cancelling on the first status message stops the build, so Updated stays False.
    AddHandler objOutputs.Status, Sub(msg As String) objOutputs.Cancel()
    objOutputs.ResetData(m_strDir)
    objOutputs.Build()
    Assert.False(objOutputs.Updated)
    File.WriteAllText(Path.Combine(m_strDir, "JD.F"), "0 1E-12" & vbLf)

    objOutputs.Build(m_strDir)
    Assert.True(objOutputs.Updated)
    Assert.Equal({"JD.F"}, Names(objOutputs.FileList()))
  End Sub

  <Fact>
  Public Sub AFailedPublishKeepsTheFilesThatWereThereBefore()
    Dim strTarget As String = Path.Combine(m_strDir, "target")
    Dim strSource As String = Path.Combine(m_strDir, "source")
    ' A folder named JD.F in the target blocks copying that file, so the publish fails; the test
    ' expects notes.txt alone, with no BG.000 left behind.
    Directory.CreateDirectory(Path.Combine(strTarget, "JD.F"))
    Directory.CreateDirectory(strSource)
    File.WriteAllText(Path.Combine(strTarget, "notes.txt"), "kept")
    File.WriteAllText(Path.Combine(strSource, "JD.F"), "0 2" & vbLf)
    File.WriteAllText(Path.Combine(strSource, "BG.000"), "0 1 2" & vbLf)
    Dim objOutputs As New MyOutputs(New MySections)
    objOutputs.Build(strSource)

    objOutputs.Publish(strTarget)
    Assert.False(objOutputs.Updated)
    Assert.Equal({Path.Combine(strTarget, "notes.txt")}, Directory.GetFiles(strTarget))
  End Sub

End Class

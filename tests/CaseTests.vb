''' <summary>
''' Each test runs a MyCase through saving, opening and building in its own folder under the temp
''' path, which the constructor creates after loading the language file. The tests check the Saved
''' flag, the File the case stays bound to, the error line number that a bad case text leaves, and
''' that an empty results folder beside the case file is filled when the case is saved after a
''' build.
''' </summary>
Public Class CaseTests

  ''' <summary>
  ''' A new GUID for each test class instance keeps each test's files apart from other tests and
  ''' from earlier runs.
  ''' </summary>
  Private ReadOnly m_strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "CaseTests" & Guid.NewGuid.ToString("N"))

  Public Sub New()
    Language.Initialize()
    IO.Directory.CreateDirectory(m_strDir)
  End Sub

  <Fact>
  Public Sub ChangedCaseIsUnsavedUntilSavedAndKeepsItsValuesOnReopening()
    Dim strFile As String = IO.Path.Combine(m_strDir, "run.dat")
    Dim objCase As New MyCase
    objCase.Save(strFile)
    objCase = New MyCase
    objCase.Open(strFile)
    Assert.True(objCase.Saved)

    objCase.Sections.Section1.STV1 = 0.25
    objCase.Regions.Add()
    ' Writing the section text back is the step the test expects to mark the case as changed; with
    ' the region added above the count becomes four, as the check after reopening expects.
    objCase.Sections.Write(objCase.Sections.Read())
    Assert.False(objCase.Saved)
    objCase.Save()
    Assert.True(objCase.Saved)

    Dim objReopened As New MyCase
    objReopened.Open(strFile)
    Assert.Equal(0.25, objReopened.Sections.Section1.STV1)
    Assert.Equal(4, objReopened.Regions.Count)
    Assert.Equal(objCase.Sections.Read(), objReopened.Sections.Read())
  End Sub

  <Fact>
  Public Sub BadLineGivesCaseExceptionAndLeavesErrorLineNumberOnIt()
    Dim strFile As String = IO.Path.Combine(m_strDir, "bad.dat")
    ' The VOLT1 line is found in a fresh case's own text, so the test does not depend on where it
    ' sits; its index is zero-based, hence the plus one in the check below.
    Dim astrLines As String() = New MyCase().Sections.Read().Split(New String() {Environment.NewLine}, StringSplitOptions.None)
    Dim intLine As Integer = Array.FindIndex(astrLines, Function(s) s.Contains("!VOLT1, VOLT2"))
    astrLines(intLine) = "   0,x !VOLT1, VOLT2"
    IO.File.WriteAllText(strFile, String.Join(Environment.NewLine, astrLines))

    Dim objCase As New MyCase
    Assert.Throws(Of MyCase.CaseException)(Sub() objCase.Open(strFile))
    Assert.Equal(intLine + 1, objCase.Sections.ErrorLineNumber)
    Assert.Equal(strFile, objCase.File)
  End Sub

  <Fact>
  Public Sub FailedSaveLeavesTheCaseUnsavedOnItsOwnFile()
    Dim strFile As String = IO.Path.Combine(m_strDir, "run.dat")
    Dim strBlocked As String = IO.Path.Combine(m_strDir, "blocked.dat")
    ' A folder at the target path makes writing the case file there fail.
    IO.Directory.CreateDirectory(strBlocked)
    Dim objCase As New MyCase
    objCase.Save(strFile)
    objCase.Sections.Section1.STV1 = 0.25
    objCase.Sections.Write(objCase.Sections.Read())

    Assert.Throws(Of MyCase.CaseException)(Sub() objCase.Save(strBlocked))
    Assert.False(objCase.Saved)
    Assert.Equal(strFile, objCase.File)
  End Sub

  <Fact>
  Public Sub CaseOpenedWithAnEmptyResultsFolderBuildsAndSavesItsResults()
    Dim strFile As String = IO.Path.Combine(m_strDir, "c1.dat")
    Dim objCase As New MyCase
    With objCase.Sections
      .Section1.VOLT2 = 0.3
      .Section6(1).W_LAYER = 0.5 : .Section6(2).W_LAYER = 0.5 : .Section6(3).W_LAYER = 0.5
      .Write(.Read())
    End With
    objCase.Save(strFile)
    ' The empty folder named after the case file is where the test expects Save to put the
    ' results.
    IO.Directory.CreateDirectory(IO.Path.Combine(m_strDir, "c1"))
    objCase = New MyCase
    objCase.Open(strFile)
    ' The run takes a numbered folder under Temp at the root of the temp folder's drive.
    Dim strRuns As String = IO.Path.Combine(IO.Path.GetPathRoot(IO.Path.GetTempPath()), "Temp")
    IO.Directory.CreateDirectory(strRuns)
    ' Run folders that exist before the build are noted so that only the ones it adds are deleted
    ' at the end.
    Dim astrRuns As String() = IO.Directory.GetDirectories(strRuns)

    objCase.Outputs.Build()
    Assert.Equal(0, objCase.Outputs.ErrorCode())
    Assert.True(objCase.Outputs.Updated)
    objCase.Save()
    Assert.NotEmpty(IO.Directory.GetFiles(IO.Path.Combine(m_strDir, "c1")))
    For Each strRun As String In IO.Directory.GetDirectories(strRuns).Except(astrRuns)
      IO.Directory.Delete(strRun, True)
    Next
  End Sub

End Class

Public Class CaseTests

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
    Dim astrLines As String() = New MyCase().Sections.Read().Split(New String() {Environment.NewLine}, StringSplitOptions.None)
    Dim intLine As Integer = Array.FindIndex(astrLines, Function(s) s.Contains("!VOLT1, VOLT2"))
    astrLines(intLine) = "   0,x !VOLT1, VOLT2"
    IO.File.WriteAllText(strFile, String.Join(Environment.NewLine, astrLines))

    Dim objCase As New MyCase
    Assert.Throws(Of MyCase.CaseException)(Sub() objCase.Open(strFile))
    Assert.Equal(intLine + 1, objCase.Sections.ErrorLineNumber)
    Assert.Equal(strFile, objCase.File)
  End Sub

End Class

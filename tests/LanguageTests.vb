''' <summary>
''' Checks that Language.Initialize loads the shipped D-AMPS.lng and throws when its Application
''' entry names another program.
''' </summary>
Public Class LanguageTests

  <Fact>
  Public Sub InitializeAcceptsTheShippedFileAndRefusesAnotherApplication()
    Language.Initialize()
    Assert.Equal("D-AMPS", Language.ReadInfo("Application"))

    Dim strFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Language).Assembly.Location), "D-AMPS.lng")
    Dim strShipped As String = IO.File.ReadAllText(strFile)
    ' Finally restores the shipped text and reloads it.
    Try
      IO.File.WriteAllText(strFile, strShipped.Replace("Application=D-AMPS", "Application=OTHER"))
      Assert.Throws(Of Exception)(Sub() Language.Initialize())
    Finally
      IO.File.WriteAllText(strFile, strShipped)
      Language.Initialize()
    End Try
  End Sub

End Class

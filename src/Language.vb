' Loads the program's user-interface text from an INI-style language file stored next to the
' executable, and returns it by section. Initialize must run first: it opens the file into shared
' state and rejects it unless the Info section's Application key reads D-AMPS. Each Read function
' then looks up a key in one fixed section, with "Untranslated" as the fallback value.
Imports AMS.Profile

Public Class Language
    Private Const LANGUAGE_FILE As String = "D-AMPS.lng"
    Private Const DEFAULT_DATA As String = "Untranslated"

    ''' <summary>
    ''' Shared by every Read call and Nothing until Initialize runs, so reading earlier fails.
    ''' </summary>
    Private Shared m_objProfile As Ini

    Public Shared Sub Initialize()
        Dim strFileName As String

        ' The path is built from the application directory, not the current working directory.
        strFileName = My.Computer.FileSystem.CombinePath(My.Application.Info.DirectoryPath, LANGUAGE_FILE)
        m_objProfile = New Ini(strFileName)

        ' A missing key returns DEFAULT_DATA, which also fails this comparison, so a file without
        ' the marker is rejected.
        If ReadInfo("Application") <> "D-AMPS" Then
            Throw New Exception("Invalid language file. Reinstall aplication.")
        End If
    End Sub

    Public Shared Function ReadAbout(ByVal key As String) As String
        Return m_objProfile.GetValue("About", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadInfo(ByVal key As String) As String
        Return m_objProfile.GetValue("Info", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadMain(ByVal key As String) As String
        Return m_objProfile.GetValue("Main", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadMessages(ByVal key As String) As String
        Return m_objProfile.GetValue("Messages", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadOutputs(ByVal key As String) As String
        Return m_objProfile.GetValue("Outputs", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadProperties(ByVal key As String) As String
        Return m_objProfile.GetValue("Properties", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadRegions(ByVal key As String) As String
        Return m_objProfile.GetValue("Regions", key, DEFAULT_DATA)
    End Function
    Public Shared Function ReadWavelengths(ByVal key As String) As String
        Return m_objProfile.GetValue("Wavelengths", key, DEFAULT_DATA)
    End Function
End Class

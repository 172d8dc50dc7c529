' Stand-in for the AMS.Profile INI reader, which no package registry serves. It holds only what
' Language calls: New Ini(fileName) and GetValue(section, entry, default).
Namespace Global.AMS.Profile

    Public Class Ini
        Private m_strFileName As String

        Public Sub New(ByVal fileName As String)
            m_strFileName = fileName
        End Sub

        ''' <summary>
        ''' Reads "[section]" headers and "entry=value" lines; names match without regard to case.
        ''' A missing file, section or entry gives defaultValue.
        ''' </summary>
        Public Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As String) As String
            If Not System.IO.File.Exists(m_strFileName) Then Return defaultValue
            Dim strSection As String = Nothing
            For Each strLine As String In System.IO.File.ReadAllLines(m_strFileName)
                strLine = strLine.Trim()
                If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                    strSection = strLine.Substring(1, strLine.Length - 2).Trim()
                ElseIf String.Equals(strSection, section, StringComparison.OrdinalIgnoreCase) Then
                    Dim intEqual As Integer = strLine.IndexOf("="c)
                    If intEqual > 0 AndAlso String.Equals(strLine.Substring(0, intEqual).Trim(), entry, StringComparison.OrdinalIgnoreCase) Then
                        Return strLine.Substring(intEqual + 1).Trim()
                    End If
                End If
            Next
            Return defaultValue
        End Function
    End Class

End Namespace

Namespace Ini

    ''' <summary>
    ''' Reads and writes Key=Value lines under [Section] headers of a plain text ini file.
    ''' </summary>
    Public Class IniFile
        Public path As String

        Public Sub New(ByVal INIPath As String)
            path = INIPath
        End Sub

        ''' <summary>
        ''' Returns the line index of Key in Section, or -1. SectionEnd is set to the line after the
        ''' section's last line, or -1 when the section is missing.
        ''' </summary>
        Private Function FindKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String, ByRef SectionEnd As Integer) As Integer
            Dim InSection As Boolean = False
            Dim KeyLine As Integer = -1
            SectionEnd = -1
            For i As Integer = 0 To Lines.Count - 1
                If Lines(i).Trim.StartsWith("[") Then
                    InSection = (Lines(i).Trim = "[" & Section & "]")
                ElseIf InSection And KeyLine = -1 And Lines(i).Split("="c)(0).Trim = Key Then
                    KeyLine = i
                End If
                If InSection Then SectionEnd = i + 1
            Next
            Return KeyLine
        End Function

        Public Sub IniWriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
            Dim Lines As New List(Of String)
            If System.IO.File.Exists(path) Then Lines.AddRange(System.IO.File.ReadAllLines(path))
            Dim SectionEnd As Integer
            Dim KeyLine As Integer = FindKey(Lines, Section, Key, SectionEnd)

            If KeyLine >= 0 Then
                Lines(KeyLine) = Key & "=" & Value
            ElseIf SectionEnd >= 0 Then
                Lines.Insert(SectionEnd, Key & "=" & Value)
            Else
                Lines.Add("[" & Section & "]")
                Lines.Add(Key & "=" & Value)
            End If
            System.IO.File.WriteAllLines(path, Lines)
        End Sub

        Public Function IniReadValue(ByVal Section As String, ByVal Key As String) As String
            If Not System.IO.File.Exists(path) Then Return ""
            Dim Lines As New List(Of String)(System.IO.File.ReadAllLines(path))
            Dim KeyLine As Integer = FindKey(Lines, Section, Key, 0)
            If KeyLine = -1 Then Return ""
            Return Lines(KeyLine).Substring(Lines(KeyLine).IndexOf("=") + 1).Trim
        End Function

    End Class

End Namespace

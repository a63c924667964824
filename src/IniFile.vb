''' <summary>
''' Reads and writes "key=value" lines under "[section]" headers in one INI file. Section and key
''' names are matched without regard to case.
''' </summary>
Public Class IniFile
    Private ReadOnly IniPath As String

    Public Sub New(ByVal Path As String)
        IniPath = Path
    End Sub

    ''' <summary>
    ''' Gives "" when the file, the section or the key is missing.
    ''' </summary>
    Public Function ReadValue(ByVal Section As String, ByVal Key As String) As String
        Dim Lines As List(Of String) = ReadLines()
        Dim Index As Integer = FindKey(Lines, Section, Key, Nothing)
        If Index = -1 Then Return ""
        Return Lines(Index).Substring(Lines(Index).IndexOf("=") + 1).Trim()
    End Function

    ''' <summary>
    ''' Replaces the key's value, or adds the key (and the section) where it is missing; every
    ''' other line stays as it was.
    ''' </summary>
    Public Sub WriteValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        Dim Lines As List(Of String) = ReadLines()
        Dim SectionEnd As Integer
        Dim Index As Integer = FindKey(Lines, Section, Key, SectionEnd)
        If Index >= 0 Then
            Lines(Index) = Lines(Index).Substring(0, Lines(Index).IndexOf("=") + 1) & Value
        ElseIf SectionEnd >= 0 Then
            Lines.Insert(SectionEnd, Key & "=" & Value)
        Else
            Lines.Add("[" & Section & "]")
            Lines.Add(Key & "=" & Value)
        End If
        IO.File.WriteAllLines(IniPath, Lines)
    End Sub

    Private Function ReadLines() As List(Of String)
        If Not IO.File.Exists(IniPath) Then Return New List(Of String)
        Return IO.File.ReadAllLines(IniPath).ToList()
    End Function

    ' Returns the key's line, or -1. SectionEnd is the line after the section's last filled line,
    ' or -1 when the section is missing.
    Private Function FindKey(ByVal Lines As List(Of String), ByVal Section As String, ByVal Key As String, ByRef SectionEnd As Integer) As Integer
        Dim InSection As Boolean = False
        SectionEnd = -1
        For I As Integer = 0 To Lines.Count - 1
            Dim Line As String = Lines(I).Trim()
            If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                InSection = String.Equals(Line.Substring(1, Line.Length - 2).Trim(), Section, StringComparison.OrdinalIgnoreCase)
                If InSection Then SectionEnd = I + 1
            ElseIf InSection AndAlso Line <> "" Then
                SectionEnd = I + 1
                If Line.Contains("=") AndAlso String.Equals(Line.Substring(0, Line.IndexOf("=")).Trim(), Key, StringComparison.OrdinalIgnoreCase) Then Return I
            End If
        Next
        Return -1
    End Function
End Class

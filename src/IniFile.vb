Imports System.IO

''' <summary>
''' Reads and writes the settings file: key=value lines under [section] headers. Keys and sections
''' match without regard to case, as in Windows INI files. A path of Nothing stands for the
''' program's own settings file, GIniFile, looked up on each read or write because GIniFile is
''' still Nothing when the first frmMain is built.
''' </summary>
Public Class IniFile
    Private _Path As String

    Public Sub New(ByVal path As String)
        _Path = path
    End Sub

    ''' <summary>
    ''' The value of key under [section], or "" where the file, the section or the key is missing.
    ''' </summary>
    Public Function Read(ByVal key As String, ByVal section As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim sectionEnd As Integer
        Dim i As Integer = FindKey(lines, key, section, sectionEnd)
        If i < 0 Then
            Return ""
        End If
        Return lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Sets key under [section], adding the key, the section or the file where missing. Every
    ''' other line stays as it is.
    ''' </summary>
    Public Sub Write(ByVal key As String, ByVal value As String, ByVal section As String)
        Dim lines As List(Of String) = ReadLines()
        Dim sectionEnd As Integer
        Dim i As Integer = FindKey(lines, key, section, sectionEnd)
        If i >= 0 Then
            lines(i) = key & "=" & value
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, key & "=" & value)
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        End If
        File.WriteAllLines(FilePath(), lines)
    End Sub

    Private Function FilePath() As String
        If _Path Is Nothing Then
            Return GIniFile
        End If
        Return _Path
    End Function

    Private Function ReadLines() As List(Of String)
        If Not File.Exists(FilePath()) Then
            Return New List(Of String)
        End If
        Return New List(Of String)(File.ReadAllLines(FilePath()))
    End Function

    ''' <summary>
    ''' The index of the key's line in the section, or -1. sectionEnd is set to the index just after
    ''' the section's last non-blank line, or to -1 where the section is missing.
    ''' </summary>
    Private Shared Function FindKey(ByVal lines As List(Of String), ByVal key As String, ByVal section As String, ByRef sectionEnd As Integer) As Integer
        sectionEnd = -1
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then
                    sectionEnd = i + 1
                End If
            ElseIf inSection And line <> "" Then
                sectionEnd = i + 1
                Dim equals As Integer = line.IndexOf("="c)
                If equals > 0 AndAlso String.Equals(line.Substring(0, equals).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
End Class

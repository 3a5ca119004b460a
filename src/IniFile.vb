Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Collections.Generic

''' <summary>
''' Plain managed INI file reader and writer (sections, key=value lines, UTF-8).
''' </summary>
Public Class IniFile
    ''' <summary>
    ''' Every public call reads the whole file again from this path, and WriteString rewrites all of
    ''' it, so nothing is cached between calls.
    ''' </summary>
    Private strPath As String

    Public Sub New(ByVal path As String)
        strPath = path
    End Sub

    ''' <summary>
    ''' A missing file gives an empty list, so GetString returns its default and WriteString creates
    ''' the file with a new section.
    ''' </summary>
    Private Function ReadLines() As List(Of String)
        If File.Exists(strPath) Then Return New List(Of String)(File.ReadAllLines(strPath, Encoding.UTF8))
        Return New List(Of String)
    End Function

    ''find the line of key in section; intEnd returns the line where that section ends (-1 when missing)
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef intEnd As Integer) As Integer
        ' intEnd lands just after the section's last non-blank line, so a new key goes before
        ' trailing blank lines: for [POP3], Port=110, a blank line and [X], a missing key gives
        ' intEnd 2.
        Dim blnInSection As Boolean = False
        intEnd = -1
        For i As Integer = 0 To lines.Count - 1
            Dim strLine As String = lines(i).Trim
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                ' Section names are trimmed and compared ignoring case; if a section appears
                ' twice, intEnd ends in the later copy, while the first matching key found still
                ' wins.
                blnInSection = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
                If blnInSection Then intEnd = i + 1
            ElseIf blnInSection Then
                If strLine <> "" Then intEnd = i + 1
                If strLine.Contains("=") AndAlso String.Equals(strLine.Substring(0, strLine.IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal [default] As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim intEnd As Integer
        Dim intLine As Integer = FindKey(lines, section, key, intEnd)
        If intLine = -1 Then Return [default]
        ' The value is everything after the first =, untrimmed, so "Port = 110" gives " 110", and
        ' a value may itself contain =.
        Return lines(intLine).Substring(lines(intLine).IndexOf("=") + 1)
    End Function

    Public Sub WriteString(ByVal section As String, ByVal key As String, ByVal value As String)
        Dim lines As List(Of String) = ReadLines()
        Dim intEnd As Integer
        Dim intLine As Integer = FindKey(lines, section, key, intEnd)
        If intLine <> -1 Then
            lines(intLine) = key & "=" & value
        ElseIf intEnd <> -1 Then
            lines.Insert(intEnd, key & "=" & value)
        Else
            lines.Add("[" & section & "]")
            lines.Add(key & "=" & value)
        End If
        ' The file is written without a byte order mark; reading with Encoding.UTF8 accepts either
        ' form.
        File.WriteAllLines(strPath, lines.ToArray, New UTF8Encoding(False))
    End Sub
End Class

' Stand-in for the Windows profile-string API (GetPrivateProfileStringA and WritePrivateProfileStringA
' of KERNEL32.DLL), which Mono can't load. It reads and writes a real ini file: [section] lines and
' key=value lines, names matched without regard to case, in the system code page (Encoding.Default).
Imports System.IO
Imports System.Text

Public Module ProfileString
    ''' <summary>
    ''' Puts the value (or lpDefault when the file, section or key is missing) into lpReturnedString,
    ''' cut to nSize - 1 characters and ended with Chr(0). Returns the number of characters copied.
    ''' </summary>
    Public Function GetPrivateProfileString(lpAppName As String, lpKeyName As String, lpDefault As String, ByRef lpReturnedString As String, nSize As Integer, lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim index As Integer = FindKey(lines, lpAppName, lpKeyName)
        Dim value As String = lpDefault
        If index >= 0 Then value = lines(index).Substring(lines(index).IndexOf("=") + 1).Trim()
        If value Is Nothing Then value = ""
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value & Chr(0)
        Return value.Length
    End Function

    ''' <summary>
    ''' Sets the key (creating the file and the section as needed), or removes it when lpString is
    ''' Nothing. Returns 0 when the file can't be written.
    ''' </summary>
    Public Function WritePrivateProfileString(lpAppName As String, lpKeyName As String, lpString As String, lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim index As Integer = FindKey(lines, lpAppName, lpKeyName)
        If index >= 0 Then
            If lpString Is Nothing Then
                lines.RemoveAt(index)
            Else
                lines(index) = lpKeyName & "=" & lpString
            End If
        ElseIf lpString IsNot Nothing Then
            Dim pos As Integer = FindSection(lines, lpAppName)
            If pos < 0 Then
                lines.Add("[" & lpAppName & "]")
                pos = lines.Count - 1
            End If
            pos += 1
            While pos < lines.Count AndAlso Not lines(pos).TrimStart().StartsWith("[")
                pos += 1
            End While
            lines.Insert(pos, lpKeyName & "=" & lpString)
        End If
        Try
            File.WriteAllLines(lpFileName, lines, Encoding.Default)
            Return 1
        Catch ex As IOException
            Return 0
        End Try
    End Function

    Private Function ReadLines(fileName As String) As List(Of String)
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return New List(Of String)(File.ReadAllLines(fileName, Encoding.Default))
    End Function

    ''' <summary>Line index of "[section]", or -1.</summary>
    Private Function FindSection(lines As List(Of String), section As String) As Integer
        For cnt As Integer = 0 To lines.Count - 1
            If String.Equals(lines(cnt).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return cnt
        Next
        Return -1
    End Function

    ''' <summary>Line index of "key=value" inside the section, or -1.</summary>
    Private Function FindKey(lines As List(Of String), section As String, key As String) As Integer
        Dim pos As Integer = FindSection(lines, section)
        If pos < 0 Then Return -1
        For cnt As Integer = pos + 1 To lines.Count - 1
            If lines(cnt).TrimStart().StartsWith("[") Then Exit For
            Dim eq As Integer = lines(cnt).IndexOf("=")
            If eq >= 0 AndAlso String.Equals(lines(cnt).Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return cnt
        Next
        Return -1
    End Function
End Module

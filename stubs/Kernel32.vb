' STAND-IN for kernel32's GetPrivateProfileString and WritePrivateProfileString, which are
' Windows DLL functions (DllNotFoundException under Mono). Same names and parameters; the
' returned string comes back ByRef. Reads and writes [Section] / key=value files and keeps the
' other sections and keys.

Namespace Kernel32
    Public Module IniFiles
        Private Function ReadLines(fileName As String) As List(Of String)
            If File.Exists(fileName) Then Return New List(Of String)(File.ReadAllLines(fileName))
            Return New List(Of String)
        End Function

        Private Function IsSection(line As String, section As String) As Boolean
            Dim t As String = line.Trim()
            Return t.StartsWith("[") AndAlso t.EndsWith("]") AndAlso
                String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
        End Function

        ' The index of the key's line within the section, -1 where it has none. sectionEnd is
        ' where a new key of the section goes, -1 where the section is missing.
        Private Function FindKey(lines As List(Of String), section As String, key As String, ByRef sectionEnd As Integer) As Integer
            sectionEnd = -1
            Dim inSection As Boolean = False
            For i As Integer = 0 To lines.Count - 1
                Dim t As String = lines(i).Trim()
                If t.StartsWith("[") Then
                    inSection = IsSection(t, section)
                    If inSection Then sectionEnd = i + 1
                ElseIf inSection AndAlso t <> "" Then
                    sectionEnd = i + 1
                    Dim eq As Integer = t.IndexOf("="c)
                    If eq > 0 AndAlso String.Equals(t.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
                End If
            Next
            Return -1
        End Function

        Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
            Dim lines As List(Of String) = ReadLines(lpFileName)
            Dim sectionEnd As Integer
            Dim i As Integer = FindKey(lines, lpApplicationName, lpKeyName, sectionEnd)
            Dim value As String = If(lpDefault, "")
            If i >= 0 Then value = lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
            If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
            lpReturnedString = value
            Return value.Length
        End Function

        Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
            Dim lines As List(Of String) = ReadLines(lpFileName)
            Dim sectionEnd As Integer
            Dim i As Integer = FindKey(lines, lpApplicationName, lpKeyName, sectionEnd)
            Dim line As String = lpKeyName & "=" & lpString
            If i >= 0 Then
                lines(i) = line
            ElseIf sectionEnd >= 0 Then
                lines.Insert(sectionEnd, line)
            Else
                lines.Add("[" & lpApplicationName & "]")
                lines.Add(line)
            End If
            File.WriteAllLines(lpFileName, lines)
            Return 1
        End Function
    End Module
End Namespace

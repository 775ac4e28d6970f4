''' <summary>
''' The lines of a reply of the vendor's bridge, each trimmed of spaces and of a trailing comma.
''' The readers rely on one JSON key per line.
''' </summary>
Public Class StringArray
    Private m_lines As New List(Of String)

    Public Sub New(text As String)
        For Each line As String In text.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
            line = line.Trim()
            If line.EndsWith(",") Then
                line = line.Substring(0, line.Length - 1).Trim()
            End If
            m_lines.Add(line)
        Next
    End Sub

    Default Public ReadOnly Property Item(index As Integer) As String
        Get
            Return m_lines(index)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_lines.Count
        End Get
    End Property

    ''' <summary>The index of the first line holding "tag" in quotes, -1 where none does.</summary>
    Public Function LocateTag(tag As String) As Integer
        Return m_lines.FindIndex(Function(line) line.Contains("""" & tag & """"))
    End Function

    ''' <summary>The value after ": " in a line such as "key": "value", without its quotes.</summary>
    Public Function ParseValue(line As String) As String
        Dim pos As Integer = line.IndexOf(": ")
        If pos = -1 Then Return ""
        Return line.Substring(pos + 2).Trim().Trim(""""c)
    End Function
End Class

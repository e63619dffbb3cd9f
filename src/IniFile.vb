''' <summary>
''' Reads a file of [Section] lines, each followed by its name=value lines. CaseSensitive False
''' finds a section whatever the case of its name.
''' </summary>
Public Class IniFile

    Private iniLines As String()
    Private iniCaseSensitive As Boolean

    ''' <summary>One name=value line: the name before the first "=", the value after it.</summary>
    Public Class IniKey
        Public name As String
        Public value As String
    End Class

    Public Sub New(ByVal FileName As String, ByVal CaseSensitive As Boolean)
        iniLines = IO.File.ReadAllLines(FileName)
        iniCaseSensitive = CaseSensitive
    End Sub

    ''' <summary>
    ''' The keys of a section in file order, as IniKey entries; a missing section gives an empty list.
    ''' </summary>
    Public Function GetKeys(ByVal Section As String) As ArrayList
        Dim keys As New ArrayList
        Dim inSection As Boolean = False
        For Each line As String In iniLines
            line = line.Trim
            If line.StartsWith("[") And line.EndsWith("]") Then
                inSection = (String.Compare(line.Substring(1, line.Length - 2).Trim, Section, Not iniCaseSensitive) = 0)
            ElseIf inSection And InStr(line, "=") > 1 Then
                Dim key As New IniKey
                key.name = Left(line, InStr(line, "=") - 1).Trim
                key.value = Mid(line, InStr(line, "=") + 1).Trim
                keys.Add(key)
            End If
        Next
        Return keys
    End Function

End Class

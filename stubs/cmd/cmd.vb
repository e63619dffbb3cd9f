' Stands in for cmd.exe, the Windows command shell, for "cmd /c <program> <arguments>[><file>]":
' runs the program and writes its output into the file after ">" (or to the console without one).
Module cmd
    Function Main(ByVal cmdArgs() As String) As Integer
        Dim line As String = String.Join(" ", cmdArgs.Skip(1).Select(Function(s) If(s.Contains(" "), """" & s & """", s)))
        Dim outFile As String = Nothing
        If line.Contains(">") Then
            outFile = line.Substring(line.LastIndexOf(">") + 1).Trim()
            line = line.Remove(line.LastIndexOf(">"))
        End If
        Dim words() As String = line.Trim().Split(New Char() {" "c}, 2)
        Dim p As New Process
        p.StartInfo.FileName = words(0)
        If words.Length > 1 Then p.StartInfo.Arguments = words(1)
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.Start()
        Dim text As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        If outFile Is Nothing Then
            Console.Write(text)
        Else
            IO.File.WriteAllText(outFile, text)
        End If
        Return p.ExitCode
    End Function
End Module

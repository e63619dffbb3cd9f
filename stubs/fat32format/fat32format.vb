' Stands in for fat32format.exe, which formats a drive as FAT32. Here the drive is a folder given by
' path in place of a device, and formatting empties it. Exit codes as the caller reads them:
' 0 done, 1 no such drive, 32 in use by another process.
Imports System.IO

Module fat32format
    Function Main(ByVal cmdArgs() As String) As Integer
        If cmdArgs.Length = 0 OrElse Not Directory.Exists(cmdArgs(0).Replace("\", "/")) Then
            Console.WriteLine("usage: fat32format.exe <drive>")
            Return 1
        End If
        Dim drive As String = cmdArgs(0).Replace("\", "/")
        Try
            For Each f As String In Directory.GetFiles(drive)
                File.Delete(f)
            Next
            For Each d As String In Directory.GetDirectories(drive)
                Directory.Delete(d, True)
            Next
        Catch ex As IOException
            Console.WriteLine(ex.Message)
            Return 32
        End Try
        Console.WriteLine(drive & " formatted as FAT32")
        Return 0
    End Function
End Module

' Helper of the stand-ins in this folder: the program passes Windows-style paths ("\" separators),
' which SQLite and the file calls here take with this machine's separator.
Friend Module WinPath
    Friend Function ToLocal(ByVal strPath As String) As String
        Return strPath.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
    End Function
End Module

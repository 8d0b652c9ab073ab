' The tests share AqtModule1's state, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Writes small test files into a fresh temporary folder.
''' </summary>
Module TestFiles
    Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir & Path.DirectorySeparatorChar
    End Function

    Function WriteFile(dir As String, name As String, ParamArray lines() As String) As String
        File.WriteAllLines(dir & name, lines)
        Return dir & name
    End Function
End Module

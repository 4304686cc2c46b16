Imports PelveRia

Public Class ExitTests
    <Fact> Public Sub Exit_ClosesTheLogAndBothDatabasesAndEndsTheProgram()
        Dim folder As String = NewSystem("exit")
        Dim file As String = CodeFile(folder, "code.sys", 2, "CREATE TABLE HD_STATE_CODE (CODE TEXT(20), NAME TEXT(100));")

        ' RunMain returns only after basMente.Main does, so the checks below see the state the
        ' Exit step left behind: no form open, both connections released and the closing line last
        ' in Mente.log.
        RunMain(ImportSteps(file).Concat({ExitStep}).ToArray())

        Assert.Empty(Application.OpenForms)
        Assert.False(gclsDB.IsEnabled())
        Assert.False(gdbCode.IsEnabled())
        Assert.StartsWith("====== コードデータの入れ換え正常終了", IO.File.ReadAllLines(Path.Combine(folder, "Mente.log")).Last())
    End Sub
End Class

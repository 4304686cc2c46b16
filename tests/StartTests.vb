Imports PelveRia

Public Class StartTests
    <Fact> Public Sub Start_CompactsTheDatabaseOpensTheLogAndShowsTheMenu()
        Dim folder As String = NewSystem("start")
        Dim db As String = Path.Combine(folder, "Doryo.mdb")
        ' 500 rows of 500 characters are written and then dropped, leaving free pages, so a
        ' compacted copy must come out smaller (checked below).
        Exec(db, "INSERT INTO DC_SURVEY_RANK VALUES ('01', 'A');" &
                 "CREATE TABLE FILLER (X TEXT); WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 500)" &
                 " INSERT INTO FILLER SELECT printf('%.500c', 'x') FROM n; DROP TABLE FILLER;")
        Dim size As Long = New FileInfo(db).Length

        Dim messages As List(Of String) = RunMain(
            OnForm(Of frmMain)(Sub(f)
                                   Assert.True(f.cmdImpMaster.Visible AndAlso f.cmdInpRireki.Visible AndAlso f.cmdExit.Visible)
                                   Assert.True(gclsDB.IsEnabled())
                                   Assert.True(File.Exists(Path.Combine(folder, "Mente.log")))
                               End Sub),
            ExitStep)

        Assert.Empty(messages)
        ' The file shrank, yet its data survived (DC_SURVEY_RANK still holds '01'), and the
        ' working copy, the database name plus KARI with .sys, is gone.
        Assert.True(New FileInfo(db).Length < size)
        Assert.False(File.Exists(Path.Combine(folder, "DoryoKARI.sys")))
        Assert.Equal({"01|A"}, Rows(db, "SELECT * FROM DC_SURVEY_RANK"))
    End Sub

    <Fact> Public Sub Start_RefusesAMissingMdbKeyOrAMissingDatabase()
        NewSystem("nokey", "[PATH]" & vbLf & "MENTE_LOG=nokey\Mente.log" & vbLf)
        ' Without an MDB key, Main shows this one message and ends, so RunMain needs no steps.
        Assert.Equal({"データベース名が取得できません。"}, RunMain())

        ' A working file left beside a missing database is its only copy, and stays.
        Dim kari As String = Path.Combine(NewSystem("missing", "[PATH]" & vbLf & "MDB=missing\Nothing.mdb" & vbLf), "NothingKARI.sys")
        File.WriteAllText(kari, "the only copy")
        Dim messages As List(Of String) = RunMain()
        ' Compaction fails first for the missing database, then the database-access message ends
        ' the run. Only the last two messages are checked.
        Assert.Equal("DBの最適化に失敗しました。", messages(messages.Count - 2))
        Assert.Equal(GC_ERRORMSG_DBACCESS, messages.Last())
        Assert.True(File.Exists(kari))
    End Sub

    <Fact> Public Sub Start_FailedCompactionOnlyWarns()
        ' A folder in the working file's place: the compacted copy can't be written there.
        Directory.CreateDirectory(Path.Combine(NewSystem("workdir"), "DoryoKARI.sys"))

        Dim messages As List(Of String) = RunMain(OnForm(Of frmMain)(Sub(f) Assert.True(gclsDB.IsEnabled())), ExitStep)

        ' Two messages, the compaction warning last. The menu still opens with the database
        ' connected, so the program goes on.
        Assert.Equal(2, messages.Count)
        Assert.Equal("DBの最適化に失敗しました。", messages.Last())
    End Sub
End Class

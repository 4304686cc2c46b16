Imports PelveRia

Public Class ImportTests
    ''' <summary>
    ''' Two columns, as DC_SURVEY_RANK has in the system database (the tests insert two values into
    ''' it there), so code files built with this pass the column-count check.
    ''' </summary>
    Private Const MC_RANK As String = "CREATE TABLE DC_SURVEY_RANK (CODE TEXT(20), NAME TEXT(100));"

    <Fact> Public Sub Import_ReplacesTheCodeTablesAndWritesTheHistory()
        Dim folder As String = NewSystem("import")
        Dim db As String = Path.Combine(folder, "Doryo.mdb")
        ' This row must be gone after the import: tables are replaced, not appended to.
        Exec(db, "INSERT INTO DC_SURVEY_RANK VALUES ('99', 'old');")
        ' The file covers a quote inside a value ('O''Brien'), a NULL text, a three-column table,
        ' an INTEGER column holding NULL, and OTHER. The log below counts OTHER as a failure, yet
        ' the import as a whole still reports success.
        Dim file As String = CodeFile(folder, "code.sys", 2, MC_RANK &
            "INSERT INTO DC_SURVEY_RANK VALUES ('01', 'O''Brien'), ('02', NULL);" &
            "CREATE TABLE HD_ADDRESS_CODE_MASTER (CODE TEXT(20), NAME TEXT(100), RIREKI TEXT(255));" &
            "INSERT INTO HD_ADDRESS_CODE_MASTER VALUES ('13101', '千代田区', '2026');" &
            "CREATE TABLE HD_STATE_CODE (CODE INTEGER, NAME TEXT(100)); INSERT INTO HD_STATE_CODE VALUES (1, '一'), (NULL, '未定');" &
            "CREATE TABLE OTHER (X TEXT);")

        Dim messages As List(Of String) = RunMain(ImportSteps(file).Concat({ExitStep}).ToArray())

        Assert.Equal({"コードデータは正常に取り込まれました。"}, messages)
        Assert.Equal({"01|O'Brien", "02|"}, Rows(db, "SELECT * FROM DC_SURVEY_RANK ORDER BY CODE"))
        Assert.Equal({"13101|千代田区|2026"}, Rows(db, "SELECT * FROM HD_ADDRESS_CODE_MASTER"))
        ' SQLite sorts the NULL CODE first, and Convert.ToString in Rows turns it into an empty
        ' string, hence "|未定".
        Assert.Equal({"|未定", "1|一"}, Rows(db, "SELECT * FROM HD_STATE_CODE ORDER BY CODE"))
        Dim history As List(Of String) = Rows(db, "SELECT * FROM DC_MASTER_IMPORT_HISTORY ORDER BY VERSION")
        Assert.Equal("1|-|初期コードデータ|-", history(0))
        ' The new row takes VERSION and PUBLIC_DATE from the file's VERSION table (CodeFile wrote
        ' 2 and '2026/02/01'), the file name without its folder, and a 14-digit import timestamp.
        Assert.Matches("^2\|2026/02/01\|code\.sys\|20\d{12}$", history(1))
        ' With テーブル一覧 empty, the new history table is registered as number 1. The versions test
        ' shows the next number after the highest (7 gives 8).
        Assert.Equal({"1|DC_MASTER_IMPORT_HISTORY|コードデータ取り込み履歴"}, Rows(db, "SELECT * FROM テーブル一覧"))
        Dim log As String() = IO.File.ReadAllLines(Path.Combine(folder, "Mente.log"))
        ' Skip(1) passes over the log's first line. One line per table follows, in the file's
        ' order, then the totals: three successes and one failure, OTHER.
        Assert.Equal({" DC_SURVEY_RANK  成功", " HD_ADDRESS_CODE_MASTER  成功", " HD_STATE_CODE  成功", " OTHER  失敗", " 成功数 : 3", " 失敗数 : 1"},
                     log.Skip(1).Take(6))
        Assert.StartsWith("====== コードデータの入れ換え正常終了", log.Last())
    End Sub

    <Fact> Public Sub Import_RefusesBadPathsAndFilesThatAreNotDatabases()
        Dim folder As String = NewSystem("paths")
        Dim notDb As String = Path.Combine(folder, "text.sys")
        File.WriteAllText(notDb, "not a database")
        ' An empty folder is a valid one: only the file is missing.
        Dim empty As String = Directory.CreateDirectory(Path.Combine(folder, "empty")).FullName
        ' This folder is never created, so the directory part fails first and gives the path
        ' message, not the "does not exist" one.
        Dim noDir As String = Typed(Path.Combine(folder, "nodir")) & "\"

        Dim messages As List(Of String) = RunMain(
            OnForm(Of frmMain)(Sub(f) f.cmdImpMaster.PerformClick()),
            OnForm(Of frmImpMaster)(Sub(f)
                                        ' The expected messages pair up in order: a blank name, a
                                        ' name with no folder, a missing folder, a missing file in
                                        ' an existing empty folder, a missing file, and a file
                                        ' that is not a database.
                                        For Each name As String In {"  ", "code.sys", noDir & "code.sys", Typed(Path.Combine(empty, "code.sys")),
                                                                      Typed(Path.Combine(folder, "none.sys")), Typed(notDb)}
                                            f.txtFName.Text = name
                                            f.cmdKakutei.PerformClick()
                                        Next
                                        ' No refusal closes the import screen, so every name is
                                        ' tried in the same window.
                                        Assert.True(f.Visible)
                                        f.cmdExit.PerformClick()
                                    End Sub),
            ExitStep)

        Assert.Equal({"ファイル名を指定してください｡", "ディレクトリを指定してください｡",
                      "パス'" & noDir & "'が正しくありません。" & vbCrLf & "パス名を確認して下さい。",
                      "'" & Typed(Path.Combine(empty, "code.sys")) & "'は存在しません。",
                      "'" & Typed(Path.Combine(folder, "none.sys")) & "'は存在しません。", "データベースに接続できません。"}, messages)
        ' None of the six refusals got far enough to create the history table in the system
        ' database.
        Assert.Empty(Rows(Path.Combine(folder, "Doryo.mdb"), "SELECT * FROM sqlite_master WHERE name = 'DC_MASTER_IMPORT_HISTORY'"))
    End Sub

    <Fact> Public Sub Import_RefusesVersionsAlreadyImportedOrLowerAndFilesWithoutCodeTables()
        Dim folder As String = NewSystem("versions")
        Dim db As String = Path.Combine(folder, "Doryo.mdb")
        ' An existing list row numbered 7, so the history table must get 8, the highest plus one.
        Exec(db, "INSERT INTO テーブル一覧 VALUES (7, 'T', 'X');")
        Dim v3 As String = CodeFile(folder, "v3.sys", 3, MC_RANK & "INSERT INTO DC_SURVEY_RANK VALUES ('03', 'three');")
        Dim v2 As String = CodeFile(folder, "v2.sys", 2, MC_RANK & "INSERT INTO DC_SURVEY_RANK VALUES ('02', 'two');")
        Dim v4 As String = CodeFile(folder, "v4.sys", 4, "CREATE TABLE OTHER (X TEXT);")

        ' The second ImportSteps starts on frmMain, so a successful import must return to the
        ' menu. The refused v3 keeps frmImpMaster open, so the next step works on that screen
        ' directly.
        Dim messages As List(Of String) = RunMain(
            ImportSteps(v3).Concat(ImportSteps(v3)).Concat(
            {OnForm(Of frmImpMaster)(Sub(f)
                                         f.txtFName.Text = Typed(v2)
                                         f.cmdKakutei.PerformClick()
                                         f.txtFName.Text = Typed(v4)
                                         f.cmdKakutei.PerformClick()
                                         f.cmdExit.PerformClick()
                                     End Sub), ExitStep}).ToArray())

        ' The second refusal names version 2, the version of the refused file, not the 3 already
        ' imported. v4 holds only OTHER, no code table, and gets the last message.
        Assert.Equal({"コードデータは正常に取り込まれました。", "既に、バージョン 3 のコードデータは取り込み済みです。",
                      "既に、バージョン 2 のコードデータは取り込み済みです。", "コードデータを取得できません。"}, messages)
        ' Only v3 reached the data; the '02' row of v2 never arrived.
        Assert.Equal({"03|three"}, Rows(db, "SELECT * FROM DC_SURVEY_RANK"))
        Assert.Equal({"1", "3"}, Rows(db, "SELECT VERSION FROM DC_MASTER_IMPORT_HISTORY ORDER BY VERSION"))
        ' The history table was registered once, on the first import, as 8.
        Assert.Equal({"7|T", "8|DC_MASTER_IMPORT_HISTORY"}, Rows(db, "SELECT Ｎｏ, テーブル名 FROM テーブル一覧 ORDER BY Ｎｏ"))
    End Sub

    ''' <summary>
    ''' DC_SURVEY_RANK comes first in the file and would be replaced before SOSHIKI_SAIBUNRUI fails.
    ''' It keeps its old row, so every table of one import is replaced in a single transaction.
    ''' </summary>
    <Fact> Public Sub Import_ColumnCountMismatchRollsBackTheWholeImport()
        Dim folder As String = NewSystem("mismatch")
        Dim db As String = Path.Combine(folder, "Doryo.mdb")
        Exec(db, "INSERT INTO DC_SURVEY_RANK VALUES ('99', 'old'); INSERT INTO SOSHIKI_SAIBUNRUI VALUES ('S', 'old');")
        Dim file As String = CodeFile(folder, "bad.sys", 2, MC_RANK & "INSERT INTO DC_SURVEY_RANK VALUES ('01', 'new');" &
            "CREATE TABLE SOSHIKI_SAIBUNRUI (CODE TEXT(20), NAME TEXT(100));" &
            "INSERT INTO SOSHIKI_SAIBUNRUI VALUES ('T', 'new');")

        Dim messages As List(Of String) = RunMain(ImportSteps(file).Concat(
            {OnForm(Of frmImpMaster)(Sub(f) f.cmdExit.PerformClick()), ExitStep}).ToArray())

        Assert.Equal(2, messages.Count)
        ' The first message names the failing table and, below, the file as the user typed it,
        ' with "\" separators.
        Assert.Contains("テーブル「SOSHIKI_SAIBUNRUI」の項目数が違っています。", messages(0))
        Assert.Contains("「" & Typed(file) & "」", messages(0))
        Assert.Equal("コードデータの取り込みに失敗しました。", messages(1))
        Assert.Equal({"99|old"}, Rows(db, "SELECT * FROM DC_SURVEY_RANK"))
        Assert.Equal({"S|old"}, Rows(db, "SELECT * FROM SOSHIKI_SAIBUNRUI"))
        ' Only version 1 remains: no history row for version 2 survives the rollback.
        Assert.Equal({"1"}, Rows(db, "SELECT VERSION FROM DC_MASTER_IMPORT_HISTORY"))
    End Sub

    <Fact> Public Sub Import_AFailedTableListRowRollsBackTheHistoryTableAndKeepsTheDatabase()
        Dim folder As String = NewSystem("nolist")
        Dim db As String = Path.Combine(folder, "Doryo.mdb")
        ' Without テーブル一覧, registering the newly made history table fails.
        Exec(db, "DROP TABLE テーブル一覧;")
        Dim file As String = CodeFile(folder, "code.sys", 2, MC_RANK)

        Dim messages As List(Of String) = RunMain(ImportSteps(file).Concat(
            {OnForm(Of frmImpMaster)(Sub(f) f.cmdExit.PerformClick()), ExitStep}).ToArray())

        ' Single: the failure is the only message, so no success message follows.
        Assert.StartsWith("'テーブル一覧'テーブル更新時にエラーが発生しました。", messages.Single())
        ' The history table's creation is undone along with the failed list row.
        Assert.Empty(Rows(db, "SELECT * FROM sqlite_master WHERE name = 'DC_MASTER_IMPORT_HISTORY'"))
    End Sub
End Class

Imports PelveRia

Public Class HistoryTests
    <Fact> Public Sub History_ListsEveryImportNewestFirst()
        Dim folder As String = NewSystem("history")
        ' The rows are stored out of order (1, 10, 2). The expected grid is 10, 2, 1, which is
        ' numeric descending order; descending as text would give 2, 10, 1.
        Exec(Path.Combine(folder, "Doryo.mdb"),
             "CREATE TABLE DC_MASTER_IMPORT_HISTORY (VERSION INTEGER, PUBLIC_DATE TEXT(10), FILE_NAME TEXT(100), IMPORT_DATE TEXT(14));" &
             "INSERT INTO DC_MASTER_IMPORT_HISTORY VALUES (1, '-', '初期コードデータ', '-'), (10, '2026/10/01', 'v10.sys', '20261002093005')," &
             " (2, '2026/02/01', 'v2.sys', '20260203180000');")
        Dim grid As New List(Of String)

        RunMain(OnForm(Of frmMain)(Sub(f) f.cmdInpRireki.PerformClick()),
                OnForm(Of frmMasRirekiList)(Sub(f)
                                                For Each row As DataGridViewRow In f.GridView.Rows
                                                    grid.Add(String.Join("|", row.Cells.Cast(Of DataGridViewCell)().Select(Function(c) c.Value)))
                                                Next
                                                f.cmdReturn.PerformClick()
                                            End Sub),
                ExitStep)

        Assert.Equal({"10|2026/10/01|v10.sys|2026/10/02　09:30:05", "2|2026/02/01|v2.sys|2026/02/03　18:00:00",
                      "1|-|初期コードデータ|-"}, grid)
    End Sub

    ''' <summary>
    ''' A fresh system from Doryo.sql has no DC_MASTER_IMPORT_HISTORY table, so the list must open
    ''' empty instead of failing.
    ''' </summary>
    <Fact> Public Sub History_IsEmptyWithoutTheTableAndClosingTheWindowShowsTheMenu()
        NewSystem("nohistory")

        RunMain(OnForm(Of frmMain)(Sub(f) f.cmdInpRireki.PerformClick()),
                OnForm(Of frmMasRirekiList)(Sub(f)
                                                Assert.Equal(0, f.GridView.RowCount)
                                                ' Closing the window, not pressing cmdReturn, must
                                                ' still bring frmMain back visible. Otherwise
                                                ' ExitStep never finds it and RunMain times out
                                                ' after 60 seconds.
                                                f.Close()
                                            End Sub),
                ExitStep)
    End Sub
End Class

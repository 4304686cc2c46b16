Option Strict Off
Option Explicit On
''' <summary>
''' Read-only list of DC_MASTER_IMPORT_HISTORY, opened from frmMain and returning to it.
''' </summary>
Friend Class frmMasRirekiList
	Inherits System.Windows.Forms.Form

	'名称                                  : 取込履歴表示フォーム
	'機能                                  : １．コードデータの取り込み履歴を表示するためのフォーム
	'
	'位置づけ
	'    呼び出し元
	'        frmMain                       : 作業選択画面

    Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
        '関数名     : cmdReturn_Click
        '機能       : 戻るボタン   画面を閉じる。
        Call frmMain.Show()
        Me.Close()
    End Sub

	Private Sub frmMasRirekiList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'関数名     : Form_Load
		'機能       : 画面初期表示処理
		Dim intRtn As Integer

		'フォームのとじるボタンの使用の可不可
		intRtn = basMente.Remove_SysMenu(Me.Handle.ToInt32, SC_CLOSE)

		'一覧を表示する
		intRtn = mGetDBData()

	End Sub

    ''' <summary>
    ''' Only a user-initiated close shows the main menu again; no close is refused here.
    ''' </summary>
    Private Sub frmMasRirekiList_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '関数名     : Form_Unload
        '機能       : 終了処理
        Select Case eventArgs.CloseReason
            Case System.Windows.Forms.CloseReason.UserClosing
                '通常終了
                'ユーザーは'x'ボタンをクリックしました。
                Call frmMain.Show()
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Returns True (-1 as Short) once the grid is filled, False if the history table is not found
    ''' or the row count cannot be set.
    ''' </summary>
    Private Function mGetDBData() As Short
		'機能 : 取込履歴内容の取得
		'返り値 : True=取得成功、False=取得失敗
		'機能 : コード取込履歴内容を表示させる
		Dim rsData As DataTable
		Dim strSQL As String = ""
        Dim intRec As Short '; //処理中レコード位置（カーソル）
        Dim intRirekiCount As Integer 'テーブルのレコード数
        Dim strVersion As String 'バージョン
        Dim strPublic As String '公開日
        Dim strFileName As String '取り込みファイル名
		Dim strTorikomiDate As String '取り込み日


		strVersion = ""
		strPublic = ""
		strTorikomiDate = ""
		intRirekiCount = 0


		'初期処理
		mGetDBData = False      '返り値


		'マスタ用テーブルの存在チェック
		'テーブルが存在しない場合は処理を終了
		If (basMente.pChkExistTable(basMente.gclsDB, "DC_MASTER_IMPORT_HISTORY") <> GC_SUCCESS) Then
			' Any result other than GC_SUCCESS is taken as a missing table, so the grid is left empty and
			' the function returns without an error.
			GridView.RowCount = 0
			Exit Function
		End If

        'SQL文作成
        Call mGetImportMastSQLString(strSQL)

        intRec = 0
        'データテーブルの読込み
        rsData = gclsDB.GetDataTable(strSQL)

        'DataTableのレコード数を取得し、表示させる行数に設定する
        Try
            ' Rows are created up front so each cell can be set by index; grid order follows the
            ' query's VERSION DESC order.
            GridView.RowCount = rsData.Rows.Count
        Catch ex As Exception
            GoTo ERROR_PROC
        End Try

        'テーブルの件数分ループ
        While (intRirekiCount < rsData.Rows.Count)
            ' intRec runs one ahead of intRirekiCount, so intRec - 1 is the same row index in both
            ' the table and the grid.
            intRec = intRec + 1

            'バージョンを設定する
            strVersion = rsData.Rows(intRirekiCount).Item("VERSION")
            GridView.Item(0, intRec - 1).Value = strVersion

            '公開日を設定する
            strPublic = rsData.Rows(intRirekiCount).Item("PUBLIC_DATE")
            GridView.Item(1, intRec - 1).Value = strPublic

            '取り込みファイル名を設定する
            strFileName = rsData.Rows(intRirekiCount).Item("FILE_NAME")
            GridView.Item(2, intRec - 1).Value = strFileName

            '取り込み日時を設定する
            strTorikomiDate = rsData.Rows(intRirekiCount).Item("IMPORT_DATE")
            ' "-" marks a row without an import time and is shown as stored.
            If strTorikomiDate <> "-" Then
                strTorikomiDate = Mid(strTorikomiDate, 1, 4) & "/" & Mid(strTorikomiDate, 5, 2) & "/" & Mid(strTorikomiDate, 7, 2) & "　" & Mid(strTorikomiDate, 9, 2) & ":" & Mid(strTorikomiDate, 11, 2) & ":" & Mid(strTorikomiDate, 13, 2)
            End If
            GridView.Item(3, intRec - 1).Value = strTorikomiDate

            intRirekiCount = intRirekiCount + 1
        End While

        'クローズ
        rsData.Dispose()
		rsData = Nothing

        '列のサイズを自動調整する
        GridView.AutoResizeColumns()
        '列の中央寄せ
        GridView.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

		mGetDBData = True      '返り値

		Exit Function
ERROR_PROC: 'エラー時の処理

		rsData = Nothing

		mGetDBData = False
	End Function

	Private Function mGetImportMastSQLString(ByRef rstrSQL As String) As Short
		'機能 : 取込履歴SQL文の設定
		'機能 : 取込履歴内容を表示させるためのSQL文をセットする
		'
		'SQL文の設定時に使用する変数など
		Dim strTableName As String 'テーブル名称
		'初期処理
		mGetImportMastSQLString = False      '返り値

		'メンテナンスマスタ　取習履歴データのSQL文を取得
		strTableName = "DC_MASTER_IMPORT_HISTORY"

        'SQL文の生成
        rstrSQL = "SELECT "
        rstrSQL = rstrSQL & "VERSION"
        rstrSQL = rstrSQL & ",PUBLIC_DATE"
        rstrSQL = rstrSQL & ",FILE_NAME"
        rstrSQL = rstrSQL & ",IMPORT_DATE"
        ' This table name must stay the same as the one checked in mGetDBData.
        rstrSQL = rstrSQL & " FROM " & strTableName
        rstrSQL = rstrSQL & " ORDER BY "
        rstrSQL = rstrSQL & " VERSION DESC"

		'返り値 : TRUE=成功、False=失敗
		mGetImportMastSQLString = True
	End Function
End Class

' Runs a maintenance tool for the system's Jet database and imports code-master data into it. Main
' reads the database and log paths from the INI file beside the executable and opens an append log
' if one is configured. It then compacts the database through a working file, opens gclsDB on it,
' fills the code-table name arrays and runs frmMain. For an import, pCheckGetFile validates the
' source database held in gdbCode and checks its version against the import history.
' pCodeTranspose then replaces the rows of every listed code table inside one gclsDB transaction
' and records a history row, writing progress through pLogWrite. pSetCodeTableName must run before
' both, and gdbCode must already refer to an open DBClass.
Option Strict Off
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports JRO

Module basMente
    '定数の定義＞
    Public Const GC_SUCCESS As Short = -1
    Public Const GC_FAIL As Short = 0

    ''' <summary>
    ''' Highest index of gstrCodeTable. Slots 1 to 18 hold names and slot 0 stays empty, so every
    ''' loop over the list starts at 1.
    ''' </summary>
    Public Const GC_CODE_MAX As Short = 18

    ''' <summary>
    ''' A bare file name that pGetINI joins to the application directory on each call.
    ''' </summary>
    Public Const GC_INIFNANE = "Doryo.ini"
    Public Const GC_MSG_TITLE = "公共工事土量調査入力システム(メンテナンス)"
    Public Const GC_ERRORMSG_DBACCESS = "データベースに接続できません。"

    ' pPutErrMsg の表示種別
    Public Const GC_MSGKIND_EXCLAMATION As Short = 0
    Public Const GC_MSGKIND_CRITICAL As Short = 3

    Public gstrDBName As String
    Public gstrdbFName As String  'システムアクセス用データベース名フルパス
    Public gstrLogFName As String
    ''' <summary>
    ''' A value of 0 means no log file is open. pLogWrite and pLogFileClose act only when it is
    ''' greater than 0.
    ''' </summary>
    Public gintLogFNum As Short


    ''' <summary>
    ''' GetSystemMenu and RemoveMenu are used only by Remove_SysMenu.
    ''' </summary>
    Public Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As Integer, ByVal bRevert As Integer) As Integer
    Public Declare Function RemoveMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    ''' <summary>
    ''' The ANSI entry point fills a buffer the caller preallocates and returns the number of
    ''' characters copied. pGetINI relies on that count.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32"  _
                       Alias "GetPrivateProfileStringA" _
                       (ByVal lpApplicationName As String, _
                        ByVal lpKeyName As String, _
                        ByVal lpDefault As String, _
                        ByVal lpReturnedString As String, _
                        ByVal nSize As Integer, _
                        ByVal lpFileName As String) As Integer

    '******************************************
    'RemoveMenu　にて使用します。
    '******************************************
    Public Const MF_BYCOMMAND As Integer = &H0

    ''' <summary>
    ''' System-menu command IDs. A caller passes them as uItem to Remove_SysMenu, which removes them
    ''' by command through MF_BYCOMMAND.
    ''' </summary>
    Public Const SC_MOVE As Integer = &HF010
    Public Const SC_SIZE As Integer = &HF000
    Public Const SC_MINIMIZE As Integer = &HF020
    Public Const SC_MAXIMIZE As Integer = &HF030
    Public Const SC_CLOSE As Integer = &HF060


    '定数の定義（メンテナンスプログラム専用）

    Public Const GC_MastTable = "DC_MASTER_IMPORT_HISTORY"
    ''' <summary>
    ''' The version table in the source database. pCodeTranspose does not count it as a failed
    ''' table.
    ''' </summary>
    Private Const MC_VersionTable = "VERSION"
    ''' <summary>
    ''' The column added by pCodeTranspose to the yearly tables in the target when it is absent,
    ''' using the type on the next constant.
    ''' </summary>
    Private Const MC_FIELD = "RIREKI"
    Private Const MC_FIELD_TYPE = "TEXT(255)"

    '定義の変数＞
    Public gstrCodeTable(GC_CODE_MAX) As String
    ''' <summary>
    ''' Indexes 1 and 2 name the tables that are updated every year. Both are copies of entries in
    ''' gstrCodeTable.
    ''' </summary>
    Public gstrCodeTable2(2) As String

    '外部参照の変数
    Public gFrmMain As frmMain

    ''' <summary>
    ''' The target database that Main opens and that imports write into.
    ''' </summary>
    Public gclsDB As DBClass
    ''' <summary>
    ''' The source database of an import, which is only read.
    ''' </summary>
    Public gdbCode As DBClass

    ''' <summary>
    ''' Both arguments are file paths, and each is wrapped into a Jet 4.0 OLE DB connection string.
    ''' The source must not be open. The result is GC_SUCCESS unless the compaction throws; in that
    ''' case the exception text is shown in a message box and GC_FAIL is returned.
    ''' </summary>
    Public Function CompactDatabase(ByVal strOldDB As String, ByVal strNewDB As String) As Short

        Dim JetEng As JRO.JetEngine
        Dim strProviderStr1 As String
        Dim strProviderStr2 As String
        ' The result is preset to success, so only the Catch branch changes it.
        CompactDatabase = GC_SUCCESS


        'メソッドの呼び出し
        'DBクラスのオブジェクト生成
        JetEng = New JRO.JetEngine

        'データ圧縮
        'オープン状態でないこと
        strProviderStr1 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strOldDB
        strProviderStr2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strNewDB

        Try
            ' The compaction writes a new file at the second path and leaves the source file in
            ' place. pFitDataBase handles swapping the files.
            JetEng.CompactDatabase(strProviderStr1, strProviderStr2)
        Catch ex As Exception
            MessageBox.Show(ex.ToString(), "例外発生")
            CompactDatabase = GC_FAIL
            Exit Function
        End Try

    End Function

    Public Sub Main()
        Dim retint As Integer
        Dim rIntRetval As Integer
        Dim strMsg As String
        Dim varNull As Object = Nothing
        '******************************************

        gstrdbFName = pGetINI("PATH", "MDB", "")

        ' pGetINI returns "" when the key is missing. Otherwise the name is treated as relative to
        ' the executable's folder, so MDB=x.mdb becomes the application directory plus \x.mdb.
        If (gstrdbFName <> "") Then
            gstrdbFName = My.Application.Info.DirectoryPath & "\" & gstrdbFName
        Else
            retint = MsgBox("データベース名が取得できません。", MsgBoxStyle.Critical, GC_MSG_TITLE)
            Exit Sub
        End If

        ' Logging is optional. An empty MENTE_LOG leaves gintLogFNum at 0, which makes every
        ' pLogWrite call do nothing.
        gstrLogFName = pGetINI("PATH", "MENTE_LOG", "")
        If gstrLogFName <> "" Then
            gstrLogFName = My.Application.Info.DirectoryPath & "\" & gstrLogFName
        End If

        If gstrLogFName <> "" Then
            retint = pLogFileOpen(gstrLogFName)
        Else
            gintLogFNum = 0
        End If

        ' Compaction runs before gclsDB opens the file because the source must not be open. A
        ' failure is only reported, and startup continues with whatever file is then at the path.
        rIntRetval = pFitDataBase(gstrdbFName)

        If rIntRetval <> GC_SUCCESS Then
            pPutErrMsg("DBの最適化に失敗しました。", GC_MSGKIND_CRITICAL, GC_MSG_TITLE, varNull)
        End If

        gclsDB = New DBClass(gstrdbFName)

        ' If the connection fails, the error is shown and Main ends without showing the form.
        If gclsDB.IsEnabled() = False Then
            strMsg = GC_ERRORMSG_DBACCESS
            pPutErrMsg(strMsg, GC_MSGKIND_CRITICAL, GC_MSG_TITLE, varNull)

        Else
            ''メンテナンスで使用するテーブル名を控える
            '(２)メンテナンス処理のため、あらかじめ取り込み対象テーブル名を退避
            '参照用の内部変数を用意
            pSetCodeTableName()

            '***************************
            gFrmMain = New frmMain
            ' Application.Run blocks until frmMain closes, so Main returns only when the program
            ' is finishing.
            Application.Run(gFrmMain)
        End If


    End Sub

    ''' <summary>
    ''' FreeFile picks an unused file number, and Append mode creates the file or extends it. The
    ''' function returns that number and also stores it in gintLogFNum. Any error returns 0 and
    ''' clears gintLogFNum, which turns logging off.
    ''' </summary>
    Public Function pLogFileOpen(ByRef rstrLogFileName As Object) As Short
        On Error GoTo L0
        Dim tmpLogNum As Short

        tmpLogNum = FreeFile()


        FileOpen(tmpLogNum, CStr(rstrLogFileName), OpenMode.Append)

        gintLogFNum = tmpLogNum

        Return tmpLogNum

L0:

        gintLogFNum = 0
        Return 0

    End Function

    ''' <summary>
    ''' Closes the log only when a number is held. The result is GC_SUCCESS, or GC_FAIL if FileClose
    ''' raises an error.
    ''' </summary>
    Public Function pLogFileClose() As Short
        On Error GoTo L0


        If gintLogFNum > 0 Then
            FileClose(gintLogFNum)
        End If


        Return GC_SUCCESS
L0:
        Return GC_FAIL
    End Function

    ''' <summary>
    ''' Each call writes rstrMsg as one line followed by a newline. It returns GC_SUCCESS even when
    ''' no log is open, and GC_FAIL only on a runtime error.
    ''' </summary>
    Public Function pLogWrite(ByRef rstrMsg As String) As Integer
        On Error GoTo L0

        If gintLogFNum > 0 Then
            PrintLine((gintLogFNum), rstrMsg)
        End If

        Return GC_SUCCESS

L0:

        Return GC_FAIL

    End Function


    ''' <summary>
    ''' Fixes the mapping from index to table name that pCodeTranspose and pCheckGetFile loop over.
    ''' gstrCodeTable2 copies entries 2 and 18, so it must be filled after them.
    ''' </summary>
    Public Sub pSetCodeTableName()

        gstrCodeTable(1) = "DC_SURVEY_RANK"
        gstrCodeTable(2) = "HD_ADDRESS_CODE_MASTER"
        gstrCodeTable(3) = "HD_ADJUSTMENT_CONDITION"
        gstrCodeTable(4) = "HD_APPOINT_DISPOSE_CODE"
        gstrCodeTable(5) = "HD_CARRY_CODE"
        gstrCodeTable(6) = "HD_CARRY_LAST_CODE"
        gstrCodeTable(7) = "HD_CARRY_USE_CODE"
        gstrCodeTable(8) = "HD_CONSTRUCTION_ADJUSTMENT"
        gstrCodeTable(9) = "HD_CONSTRUCTION_KIND_CODE"
        gstrCodeTable(10) = "HD_INFORMATION_RANK"
        gstrCodeTable(11) = "HD_MUD_KIND_CODE"
        gstrCodeTable(12) = "HD_STATE_CODE"
        gstrCodeTable(13) = "HD_TEMPORARY_PUT_CODE"
        gstrCodeTable(14) = "HD_UNREAL_REASON_CODE"
        gstrCodeTable(15) = "SOSHIKI_DAIBUNRUI"
        gstrCodeTable(16) = "SOSHIKI_CHUBUNRUI"
        gstrCodeTable(17) = "SOSHIKI_SYOBUNRUI"
        gstrCodeTable(18) = "SOSHIKI_SAIBUNRUI"

        '毎年更新するテーブル
        gstrCodeTable2(1) = gstrCodeTable(2)
        gstrCodeTable2(2) = gstrCodeTable(18)

    End Sub

    ''' <summary>
    ''' Replaces target code tables with source rows. For each table in the source schema, a name
    ''' that matches a gstrCodeTable entry has its target rows deleted and then every source row
    ''' inserted. Tables that do not match, apart from VERSION, are logged as failures but do not
    ''' stop the run. Any SQL failure or column-count mismatch jumps to L1, which rolls everything
    ''' back and returns GC_FAIL.
    ''' </summary>
    Public Function pCodeTranspose(ByRef rstrFile As String _
                                , ByRef rstrVersion As String _
                                , ByRef rstrPDate As String) As Integer


        On Error GoTo L1
        Dim flgCodeFind As Boolean

        Dim colSuccess As New Collection
        Dim colFaild As New Collection

        Dim recData As DataRow
        Dim intTblIndex As Integer
        Dim l_i As Integer
        Dim intDataIndex As Integer
        Dim intTargetIndex As Integer
        Dim rIntRet As Integer
        Dim tblSchemaTbl As DataTable
        Dim tblData As DataTable
        Dim tblTargetData As DataTable

        Dim rstrTbl As String
        Dim strSQL As String
        Dim strMsg As String


        Dim tr As System.Data.OleDb.OleDbTransaction = Nothing

        'ログファイル書き込み
        strMsg = "------ コードデータの入れ換え開始 " & VB.Now & " ------"
        pLogWrite(strMsg)

        ' A single transaction covers every delete, every insert and the history insert, so a
        ' later failure undoes all of them.
        tr = gclsDB.BeginTansaction()

        tblSchemaTbl = gdbCode.GetDbSchemaTable()

        For intTblIndex = 0 To tblSchemaTbl.Rows.Count - 1
            rstrTbl = tblSchemaTbl.Rows(intTblIndex)("TABLE_NAME").ToString()

            flgCodeFind = False

            'コード用のテーブル特定
            For intDataIndex = 1 To GC_CODE_MAX
                ' Target rows are deleted before insertion, so after a commit the table holds
                ' exactly the source rows.
                If rstrTbl = gstrCodeTable(intDataIndex) Then

                    'Delete 既存のデータ
                    gclsDB.ExecuteNonQuery("DELETE FROM " & rstrTbl, tr)

                    ' Only for yearly tables, the RIREKI column is added when missing. mAlterTable
                    ' uses its own transaction and commits at once, so the added column stays even
                    ' if tr is rolled back later.
                    For l_i = 1 To UBound(gstrCodeTable2)
                        If rstrTbl = gstrCodeTable2(l_i) Then
                            'メンテ用テーブルにフィールドがなければ作成
                            rIntRet = mChkExistField(gclsDB, rstrTbl, MC_FIELD)
                            If rIntRet <> GC_SUCCESS Then

                                rIntRet = mAlterTable(gclsDB, rstrTbl, MC_FIELD, MC_FIELD_TYPE)
                                If rIntRet <> GC_SUCCESS Then
                                    GoTo L1
                                End If
                            End If
                            Exit For
                        End If
                    Next


                    ' Lets the window repaint between tables during a long import.
                    System.Windows.Forms.Application.DoEvents()

                    'Insert　新しいデータ
                    strSQL = ""
                    strSQL = "SELECT * FROM " & rstrTbl

                    tblTargetData = gdbCode.GetDataTable(strSQL)
                    tblData = gclsDB.GetDataTable(strSQL)

                    ' Inserts are positional, so the source and target must have the same number
                    ' of columns. On a mismatch the message is placed in Err.Description, which L1
                    ' then displays and logs.
                    If tblTargetData.Columns.Count <> tblData.Columns.Count Then

                        strMsg = "テーブル「" & rstrTbl & "」の項目数が違っています。"
                        strMsg = strMsg & vbCr & vbCr & "「" & rstrFile & "」" & Space(4)
                        strMsg = strMsg & vbCr & "を確認してください"
                        Err.Description = strMsg

                        GoTo L1
                    End If

                    strSQL = ""
                    ' Builds one positional INSERT per row. Every non-null value is sent as a
                    ' quoted text literal with its quotes doubled. For example, a row (1, null,
                    ' O'K) becomes INSERT INTO T VALUES('1',Null,'O''K'). Column order must
                    ' therefore match between the two databases.
                    For intTargetIndex = 0 To tblTargetData.Rows.Count - 1
                        recData = tblTargetData.Rows(intTargetIndex)

                        strSQL = "INSERT INTO "
                        strSQL = strSQL & rstrTbl & " VALUES("

                        For l_i = 0 To tblTargetData.Columns.Count - 1
                            If Not IsDBNull(recData(l_i)) Then
                                strSQL = strSQL & "'" & Replace(CStr(recData(l_i)), "'", "''") & "'" & ","
                            Else
                                ' Nulls go in as the bare keyword Null.
                                strSQL = strSQL & "Null" & ","
                            End If
                        Next l_i

                        ' Drops the comma left after the last value before the closing
                        ' parenthesis.
                        strSQL = VB.Left(strSQL, Len(strSQL) - 1)
                        strSQL = strSQL & ")"

                        ' A single failed row aborts the whole import.
                        rIntRet = gclsDB.ExecuteNonQuery(strSQL, tr)

                        If rIntRet <> GC_SUCCESS Then
                            GoTo L1
                        End If

                    Next
                    ' A table is added to the success count only after all of its rows are
                    ' inserted.
                    colSuccess.Add(gstrCodeTable(intDataIndex))

                    strMsg = " " & gstrCodeTable(intDataIndex) & "  成功"
                    pLogWrite(strMsg)

                    flgCodeFind = True
                    Exit For

                End If
            Next intDataIndex

            ' Source tables with no match in the list are counted and logged as failures. VERSION
            ' is excluded because it holds version information rather than code data.
            If rstrTbl <> MC_VersionTable Then
                If flgCodeFind = False Then
                    colFaild.Add(rstrTbl)

                    strMsg = " " & rstrTbl & "  失敗"
                    pLogWrite(strMsg)
                End If
            End If
        Next intTblIndex

        '取り込み履歴レコードの作成
        strSQL = ""

        ' pTourokuRireki builds the history INSERT into strSQL. The commit happens only if that
        ' insert succeeds; otherwise control goes to L1.
        Call pTourokuRireki(strSQL, rstrFile, rstrVersion, rstrPDate)
        rIntRet = gclsDB.ExecuteNonQuery(strSQL, tr)

        If rIntRet = GC_SUCCESS Then
            tr.Commit()

            tr = Nothing

            'ログファイル書き込み
            strMsg = " 成功数 : " & colSuccess.Count
            pLogWrite(strMsg)

            strMsg = " 失敗数 : " & colFaild.Count
            pLogWrite(strMsg)

            strMsg = "====== コードデータの入れ換え正常終了 " & VB.Now & " ======"
            pLogWrite(strMsg)

            colSuccess = Nothing
            colFaild = Nothing

            Return GC_SUCCESS

        Else
            GoTo L1
        End If

' Reached from every failure path. Err.Description holds either a runtime error or the message set
' for a column-count mismatch.
L1:
        tr.Rollback()
        tr = Nothing

        MsgBox(Err.Description, MsgBoxStyle.Critical, GC_MSG_TITLE)

        'ログファイル書き込み
        strMsg = " " & Err.Description

        pLogWrite(strMsg)


        strMsg = " コードの入れ換えを中止してロールバックします。"

        pLogWrite(strMsg)

        strMsg = "====== コードデータの入れ換え異常終了 " & VB.Now & " ======"
        pLogWrite(strMsg)

        colSuccess = Nothing
        colFaild = Nothing

        Return GC_FAIL
    End Function

    ''' <summary>
    ''' Reads a key from Doryo.ini in the application directory into a 256-character buffer. A zero
    ''' count returns "". Otherwise the text is cut at the first NUL and trimmed. For example, a
    ''' value of ab fills the buffer as ab followed by NUL, InStr finds position 3, and Left keeps 2
    ''' characters.
    ''' </summary>
    Public Function pGetINI(ByRef rSection As String, ByRef rKeyName As String, Optional ByRef rDefault As String = "") As String

        Dim RetStr As String
        Dim RetLong As Integer

        RetStr = Space(256)
        RetLong = GetPrivateProfileString(rSection, rKeyName, rDefault, RetStr, Len(RetStr), My.Application.Info.DirectoryPath & "\" & GC_INIFNANE)

        If RetLong = 0 Then
            Return ""
        Else
            Return Trim(VB.Left(RetStr, InStr(RetStr, Chr(0)) - 1))
        End If

    End Function
    '機能：　システムメニューからクローズボタン等を削除する
    Public Function Remove_SysMenu(ByRef hWnd As Integer, ByRef uItem As Integer) As Integer
        hWnd = GetSystemMenu(hWnd, 0)

        Remove_SysMenu = RemoveMenu(hWnd, uItem, MF_BYCOMMAND)
    End Function


    ''' <summary>
    ''' Validates a full path before a save (rintReadOnly = 0) or an open (any other value). Each
    ''' failure shows an exclamation box and returns GC_FAIL. When the user cancels an overwrite,
    ''' Exit Function leaves the result at 0, which also equals GC_FAIL.
    ''' </summary>
    Public Function pChkFile(ByRef rstrFName As String _
                        , ByRef rintReadOnly As Short) As Integer

        Dim intRet As Short

        Dim strPath As String
        Dim strFName As String
        Dim strFolder As String
        Dim strMsg As String
        Dim strTmp As String
        Dim varNull As Object

        strFolder = ""
        strFName = ""
        varNull = ""

        ''''     Path Name ''''
        ' 計算時に参照するためintPosを宣言します。
        Dim intPos As Short
        strPath = rstrFName


        strPath = Trim(strPath)
        If Len(strPath) = 0 Then
            strMsg = "ファイル名を指定してください｡"
            intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
            Return GC_FAIL
        End If

        ''''********************************''''
        ''''     フルパスからファイル名他を分解    ''''
        ''''********************************''''
        ''''     バックスラッシュを逆方向から検索    ''''

        intPos = InStrRev(strPath, "\")
        ' For C:\data\x.mdb, InStrRev returns 8, so the folder is C:\data\ (keeping its trailing
        ' backslash) and the name is x.mdb. The folder and name are later joined directly.
        If intPos > 0 Then
            '''' バックスラッシュが見つかった時、それより右
            '''' （とバックスラッシュ）がファイル名になります。
            strFName = Right(strPath, Len(strPath) - intPos)

            '''' バックスラッシュより左がフォルダ名になります。
            strFolder = Left(strPath, intPos)
        Else

            ' ＝０の時はフォルダが入っていない
            strFolder = ""
            strFName = strPath

        End If


        ' A bare file name with no folder is rejected.
        If Len(strFolder) = 0 Then
            strMsg = "ディレクトリを指定してください｡"
            intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
            Return GC_FAIL
        End If

        ' The drive is checked before the folder so that a not-ready drive gets its own message.
        If DriveReadyCheck(strFolder) = False Then
            strMsg = "'" & strPath & "'のドライブが準備できていません。"
            intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
            Return GC_FAIL
        End If

        If Not System.IO.Directory.Exists(strFolder) Then
            strMsg = "パス'" & strFolder & "'が正しくありません。" & vbCrLf & "パス名を確認して下さい。"
            intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
            Return GC_FAIL
        End If

        ' For a Short, Nothing compares equal to 0, so this branch is the save case.
        If rintReadOnly = Nothing Then
            'セーブの時
            If (GetAttr(strFolder) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                'フォルダが読み取り専用になっている
                strMsg = "'" & strPath & "'は保存できません。" & vbCrLf & "フォルダが読み取り専用に設定されています。"
                intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
                Return GC_FAIL
            End If

            ' Dir returns the matching name, or "" when no normal file by that name exists.
            strTmp = Dir(strFolder & strFName, FileAttribute.Normal)

            If Len(strTmp) > 0 Then
                '指定されたファイルが既に存在する時

                'ファイル属性チェック
                If (GetAttr(strFolder & strFName) And FileAttribute.ReadOnly) = FileAttribute.ReadOnly Then
                    strMsg = "'" & strPath & "'は保存できません。" & vbCrLf & "同じ名前のファイルが読み取り専用に設定されています。保存場所、または、ファイル名を変更して下さい。"
                    intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
                    Return GC_FAIL
                End If


                strMsg = "'" & strPath & "'は既に存在します。" & vbCrLf & "上書きしますか？"
                ' Kind 1 shows OK/Cancel, and only OK continues to the overwrite.
                intRet = pPutErrMsg(strMsg, 1, GC_MSG_TITLE, varNull)

                If intRet <> MsgBoxResult.Ok Then
                    'Cancel is Pushed

                    Exit Function
                End If

            End If

        Else
            'オープンの時

            strTmp = Dir(strFolder & strFName, FileAttribute.Normal)

            ' In the open case, the file must already exist.
            If Len(strTmp) <= 0 Then
                strMsg = "'" & strPath & "'は存在しません。"

                intRet = pPutErrMsg(strMsg, GC_MSGKIND_EXCLAMATION, GC_MSG_TITLE, varNull)
                Return GC_FAIL
            End If

        End If

        Return GC_SUCCESS

    End Function

    ''' <summary>
    ''' Uses FileSystemObject to find the drive of the absolute path and report whether it is ready.
    ''' It returns False when no drive name can be found or when any call raises an error.
    ''' </summary>
    Public Function DriveReadyCheck(ByRef strCopyPath As Object) As Boolean

        DriveReadyCheck = False
        On Error GoTo NG

        Dim Fs As Object
        Dim retval As String
        Dim Dri As Object

        Fs = CreateObject("Scripting.FileSystemObject")
        retval = Fs.GetDriveName(Fs.GetAbsolutePathName(strCopyPath))

        If Trim(retval) = "" Then
            Exit Function
        End If

        Dri = Fs.GetDrive(retval)

        If Dri.IsReady Then
            DriveReadyCheck = True
        End If

        Fs = Nothing
        Dri = Nothing
        Exit Function

NG:
        Fs = Nothing
        Dri = Nothing
        Exit Function

    End Function

    ''' <summary>
    ''' Maps a kind from 0 to 4 onto a MsgBox style and returns the button result as an Object. A
    ''' kind outside 0 to 4 shows no box and returns 0.
    ''' </summary>
    Public Function pPutErrMsg(ByRef rstrMsg As String, ByRef rintBKind As Short, ByRef rstrTitle As String, ByRef rval As Object) As Object
        Dim intRet As Short

        Select Case rintBKind
            Case 0
                intRet = MsgBox(rstrMsg, MsgBoxStyle.Exclamation, rstrTitle)

            Case 1
                intRet = MsgBox(rstrMsg, CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Question, MsgBoxStyle), rstrTitle)

            Case 2
                intRet = MsgBox(rstrMsg, MsgBoxStyle.Question, rstrTitle)

            Case 3
                intRet = MsgBox(rstrMsg, MsgBoxStyle.Critical, rstrTitle)

            Case 4
                intRet = MsgBox(rstrMsg, MsgBoxStyle.Information, rstrTitle)

        End Select

        Return intRet

    End Function

    ''' <summary>
    ''' Checks the distributed file before import. It reads its version and creates the history
    ''' table on first use. It refuses a version that is already recorded or lower than one
    ''' recorded, and it requires at least one code table. Returns GC_SUCCESS with version and date,
    ''' or GC_FAIL with a message.
    ''' </summary>
    Public Function pCheckGetFile(ByRef rstrMsg As String _
                                , ByRef rstrVersion As String _
                                , ByRef rstrPDate As String) As Short
        Dim rIntRet As Short
        Dim intResult As Short, rstrSQL As String, rstrMsgWork As String

        Dim strVer As String
        Dim strPDate As String
        Dim strErr As String
        Dim strTbl As String
        Dim strSQL As String

        '処理データ作成
        Dim Rs As System.Data.OleDb.OleDbDataReader = Nothing
        Dim tr As System.Data.OleDb.OleDbTransaction = Nothing

        strVer = ""
        strPDate = ""
        strErr = ""

        intResult = 0
        rstrMsgWork = ""
        rstrSQL = ""

        rstrMsg = ""
        rstrVersion = ""
        rstrPDate = ""

        ' The source must contain VERSION. If it does not, the function fails with an empty
        ' message.
        rIntRet = pChkExistTable(gdbCode, MC_VersionTable)

        If rIntRet <> GC_SUCCESS Then
            GoTo L2
        End If

        strTbl = MC_VersionTable

        strSQL = "SELECT VERSION, PUBLIC_DATE FROM " & strTbl
        gdbCode.DataReader(strSQL, Rs)

        ' Only the first row is read. If the table is empty, the version stays "" and is returned
        ' that way.
        If Rs.Read() Then
            strVer = Rs(MC_VersionTable)
            strPDate = Rs("PUBLIC_DATE")
        End If

        Rs.Close()
        Rs = Nothing

        ' On the first import there is no history table yet. It is created, seeded with version 1
        ' and registered in テーブル一覧 in one transaction, and no version comparison is made.
        rIntRet = pChkExistTable(gclsDB, GC_MastTable)

        If rIntRet <> GC_SUCCESS Then
            '通常処理
            '取り込み履歴テーブル及びテーブル一覧を作成
            tr = gclsDB.BeginTansaction()

            intResult = mCreateTable(rstrSQL)
            gclsDB.ExecuteNonQuery(rstrSQL, tr)

            intResult = mInsertTable(rstrSQL)
            gclsDB.ExecuteNonQuery(rstrSQL, tr)

            If intResult <> GC_SUCCESS Then
                rstrMsgWork = "'DC_MASTER_IMPORT_HISTORY'テーブル作成時にエラーが発生しました。" & vbCrLf & _
                                     "エラー内容：" & strErr
                GoTo L4
            End If
            '今回取得したコードデータを管理テーブル(テーブル一覧)に更新する
            intResult = mAddTableIchiran(gclsDB, GC_MastTable, "コードデータ取り込み履歴", strErr, tr)

            If intResult <> GC_SUCCESS Then
                rstrMsgWork = "'テーブル一覧'テーブル更新時にエラーが発生しました。" & vbCrLf & _
                              "エラー内容：" & strErr
                GoTo L4
            End If

            tr.Commit()
        Else

            '既に取り込み履歴テーブルが存在する時

            'ＤＢの最新バージョンより一つ古いバージョンかを確認
            strSQL = ""
            ' strVer is appended unquoted because VERSION is an INTEGER column. For example,
            ' version 5 gives WHERE VERSION =5.
            strSQL = "SELECT COUNT(VERSION) FROM DC_MASTER_IMPORT_HISTORY"
            strSQL = strSQL + " WHERE VERSION =" & strVer

            gclsDB.DataReader(strSQL, Rs)

            If Rs.Read() Then

                If CShort(Rs.Item(0)) <> 0 Then

                    rstrMsgWork = "既に、バージョン " & strVer & " のコードデータは取り込み済みです。"
                    Rs.Close()
                    Rs = Nothing
                    GoTo L2

                End If

            End If

            Rs.Close()
            Rs = Nothing


            strSQL = ""
            ' A version lower than any recorded one is also refused. With versions 1 and 3
            ' recorded, a source at version 2 counts one row and is rejected.
            strSQL = "SELECT COUNT(VERSION) FROM DC_MASTER_IMPORT_HISTORY"
            strSQL = strSQL + " WHERE VERSION > "
            strSQL = strSQL + strVer

            gclsDB.DataReader(strSQL, Rs)

            If Rs.Read() Then
                If CShort(Rs.Item(0)) <> 0 Then
                    rstrMsgWork = "既に、バージョン " & strVer & " のコードデータは取り込み済みです。"
                    Rs.Close()
                    Rs = Nothing
                    GoTo L2
                End If
            End If
            Rs.Close()
            Rs = Nothing
        End If

        intResult = 0

        ' rIntRet is reused as the loop index. The check passes as soon as any one listed code
        ' table exists in the source.
        For rIntRet = 1 To UBound(gstrCodeTable)

            intResult = pChkExistTable(gdbCode, gstrCodeTable(rIntRet))

            If intResult = GC_SUCCESS Then
                Exit For
            End If
        Next

        If intResult <> GC_SUCCESS Then
            rstrMsgWork = "コードデータを取得できません。"
            GoTo L2
        End If

        rstrVersion = strVer
        rstrPDate = strPDate

        Return GC_SUCCESS
' L4 rolls back and then falls through to L2, which clears the outputs and returns GC_FAIL.
L4:
        ' tr is set only in the first-import branch, and only that branch jumps here.
        tr.Rollback()
L2:
        tr = Nothing
        rstrMsg = rstrMsgWork
        rstrVersion = ""
        rstrPDate = ""
        Return GC_FAIL
    End Function

    ''' <summary>
    ''' Returns GC_SUCCESS when the schema table lists rstrTable exactly. Names beginning with MS
    ''' are skipped first.
    ''' </summary>
    Public Function pChkExistTable(ByRef objDb As DBClass, ByRef rstrTable As String) As Short
        Dim rintCnt As Integer, i As Integer
        Dim strTblName As String
        Dim tblSchemaTbl As DataTable

        strTblName = ""

        '       SchemaTable取得
        tblSchemaTbl = objDb.GetDbSchemaTable()
        '       SchemaTableの件数取得
        rintCnt = tblSchemaTbl.Rows.Count

        For i = 0 To rintCnt - 1

            strTblName = tblSchemaTbl.Rows(i)("TABLE_NAME").ToString()
            If Microsoft.VisualBasic.Left(strTblName, 2) <> "MS" Then
                If strTblName = rstrTable Then
                    'テーブルが存在します。
                    Return GC_SUCCESS
                End If
            End If
        Next
        Return GC_FAIL
    End Function

    ''' <summary>
    ''' Only builds the CREATE TABLE statement; the caller executes it. VERSION is the primary key,
    ''' so inserting a version twice fails.
    ''' </summary>
    Private Function mCreateTable(ByRef strSQL As String) As Short
        '        SQL
        '取り込み履歴を作成する
        '-- テーブル作成

        strSQL = "CREATE TABLE DC_MASTER_IMPORT_HISTORY("
        strSQL = strSQL & "VERSION INTEGER, "
        strSQL = strSQL & "PUBLIC_DATE TEXT(10), "
        strSQL = strSQL & "FILE_NAME TEXT(100), "
        strSQL = strSQL & "IMPORT_DATE TEXT(14), "
        strSQL = strSQL & "CONSTRAINT MyTableConstraint PRIMARY KEY("
        strSQL = strSQL & "VERSION)"
        strSQL = strSQL & ")"
        Return GC_SUCCESS
    End Function

    ''' <summary>
    ''' Builds the seed history row with version 1 and placeholder text. After it, importing version
    ''' 1 is refused as already done.
    ''' </summary>
    Private Function mInsertTable(ByRef strSQL As String) As Short
        '内容:取り込み履歴テーブルの初期レコードを作成
        strSQL = ""

        strSQL = "INSERT INTO DC_MASTER_IMPORT_HISTORY ("
        strSQL = strSQL & "VERSION,"
        strSQL = strSQL & "PUBLIC_DATE,"
        strSQL = strSQL & "FILE_NAME,"
        strSQL = strSQL & "IMPORT_DATE"
        strSQL = strSQL & " ) VALUES ("

        strSQL = strSQL & 1 & ","
        strSQL = strSQL & "'-',"
        strSQL = strSQL & "'初期コードデータ',"
        strSQL = strSQL & "'-'"
        strSQL = strSQL & " )"

        Return GC_SUCCESS

    End Function


    '機能：　コードデータ取込履歴テーブルにデータを登録
    Public Sub pTourokuRireki(ByRef strSQL As String _
                            , ByRef rstrFile As String _
                            , ByRef rstrVersion As String _
                            , ByRef rstrPDate As String)

        Dim strDTime As String
        Dim strFName As String

        ' Fourteen digits from year to second, which fits IMPORT_DATE TEXT(14).
        strDTime = VB6.Format(VB.Now, "YYYYMMDDhhmmss")
        ' Keeps the text after the last backslash. With no backslash, InStrRev gives 0 and the
        ' whole string is kept; for example, D:\in\c.mdb gives c.mdb.
        strFName = Mid(rstrFile, InStrRev(rstrFile, "\") + 1, Len(rstrFile))

        strSQL = "INSERT INTO DC_MASTER_IMPORT_HISTORY ("
        strSQL = strSQL & "VERSION,"
        strSQL = strSQL & "PUBLIC_DATE,"
        strSQL = strSQL & "FILE_NAME,"
        strSQL = strSQL & "IMPORT_DATE"
        strSQL = strSQL & " ) VALUES ("


        ' The version is inserted unquoted into the INTEGER column, so it must be numeric text.
        ' The other values are quoted with their quotes doubled.
        strSQL = strSQL & rstrVersion & ","
        strSQL = strSQL & "'" & Replace(rstrPDate, "'", "''") & "',"
        strSQL = strSQL & "'" & Replace(strFName, "'", "''") & "',"
        strSQL = strSQL & "'" & strDTime & "'"
        strSQL = strSQL & " )"


    End Sub

    ''' <summary>
    ''' Compacts into a working file, deletes the original and copies the working file back. Returns
    ''' GC_SUCCESS or GC_FAIL.
    ''' </summary>
    Public Function pFitDataBase(ByRef rstrFileName As String) As Short

        On Error GoTo L0

        Dim blnRet As Boolean
        Dim intRetVal1 As Short
        Dim intPos As Integer

        '作業用DB名作成
        intPos = InStrRev(rstrFileName, ".")

        Dim strWDB As String
        strWDB = Microsoft.VisualBasic.Left(rstrFileName, intPos - 1) & "KARI" & ".sys"

        blnRet = (pFileExistsCheck(strWDB) And pFileExistsCheck(rstrFileName))

        ' Jet compaction will not write over an existing file, so a working file left from an
        ' earlier run is removed first, unless the database is missing and it is the only copy.
        If blnRet = True Then
            blnRet = (pFileDel(strWDB))

            If blnRet = False Then
                GoTo L0
            End If
        End If
        ' The database is compacted into the working file, and the original is left untouched
        ' until this step succeeds.
        intRetVal1 = (CompactDatabase(rstrFileName, strWDB))
        If intRetVal1 <> GC_SUCCESS Then
            GoTo L0
        End If

        '元の項目からバックアップ

        blnRet = (pFileExistsCheck(rstrFileName))

        ' The original is deleted before the compacted copy is copied back under its name.
        If blnRet = True Then
            blnRet = (pFileDel(rstrFileName))
            If blnRet = False Then
                GoTo L0
            End If
        End If

        blnRet = (pFileCopy(strWDB, rstrFileName))

        If blnRet = True Then

            '作業用DB削除
            blnRet = (pFileExistsCheck(strWDB))

            If blnRet = True Then
                blnRet = (pFileDel(strWDB))
                If blnRet = False Then GoTo L0
            End If

            pFitDataBase = GC_SUCCESS

            ' The cursor is reset only on the success path.
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Function

        End If
L0:

        '作業用DB削除
        ' Once the database is deleted and the copy back fails, the working file is the only copy and stays.
        blnRet = pFileExistsCheck(strWDB) And pFileExistsCheck(rstrFileName)

        If blnRet = True Then
            blnRet = pFileDel(strWDB)
        End If

        Return GC_FAIL
    End Function

    '******************************************************************************* 
    '関　数  　:pFileExistsCheck
    '機　能　　:ファイルが存在するかチェックする
    '返　値　　:ファイルが存在する＝TRUE         ファイルが存在しない＝FALSE
    '引　数　　:strCopyPath コピー先のフォルダパス
    '機能説明　:指定されたフォルダにファイルが存在するかどうかチェック
    '*******************************************************************************
    Public Function pFileExistsCheck(ByRef strCopyPath As Object) As Boolean
        ' Returns True only when FileSystemObject reports that the file exists. Any error gives
        ' False.
        pFileExistsCheck = False

        Dim Fs As Object

        On Error GoTo L0
        Fs = CreateObject("Scripting.FileSystemObject")

        pFileExistsCheck = CBool(Fs.FileExists(strCopyPath))
        Fs = Nothing
        Exit Function

L0:
        Fs = Nothing
        Exit Function
    End Function

    '******************************************************************************* 
    '関　数  　: pFileCopy 
    '機　能　　: ファイルをコピーする
    '返　値　　: コピーが成功したらTrue
    '引　数　　:strFilePath コピー元のファイルパス
    '　　　　　　strCopyPath コピー先のファイルパス
    '機能説明　:ファイルのコピーを実行
    '*******************************************************************************

    Public Function pFileCopy(ByRef strFilePath As Object, ByRef strCopyPath As Object) As Boolean

        ' Returns True only when CopyFile completes without error.
        pFileCopy = False
        Dim Fs As Object

        On Error GoTo L0

        Fs = CreateObject("Scripting.FileSystemObject")
        Fs.CopyFile(strFilePath, strCopyPath)
        Fs = Nothing
        pFileCopy = True

        Exit Function

L0:
        Fs = Nothing
        Exit Function
    End Function

    '******************************************************************************* 
    '関　数  　: pFileDel 
    '機　能　　: ファイルを削除する
    '返　値　　: 削除が成功したらTrue
    '引　数　　:strFilePath 削除するファイルパス"
    '機能説明　:削除するファイルを指定して削除する
    '*******************************************************************************

    Public Function pFileDel(ByRef strFilePath As Object) As Boolean

        ' Returns True only when DeleteFile completes without error. A missing file raises an
        ' error and gives False.
        pFileDel = False

        Dim Fs As Object

        On Error GoTo L0

        Fs = CreateObject("Scripting.FileSystemObject")
        Fs.DeleteFile(strFilePath)

        Fs = Nothing
        pFileDel = True

        Exit Function

L0:
        Fs = Nothing
        Exit Function

    End Function
    '機能:　該当テーブルに該当フィールドが存在するかチェック
    Private Function mChkExistField(ByRef rObject As DBClass, ByRef rstrTbl As String, ByRef rstrField As String) As Integer
        Dim tblSch As DataTable

        Dim i As Integer

        tblSch = gclsDB.GetColumns(rstrTbl)

        For i = 0 To tblSch.Rows.Count - 1
            If tblSch.Rows(i)("COLUMN_NAME").ToString().Equals(rstrField) = True Then
                Return GC_SUCCESS
            End If
        Next i
        Return GC_FAIL
    End Function

    '機能:　該当テーブルに該当フィールドを追加する。
    Private Function mAlterTable(ByRef rObject As DBClass, ByRef rstrTbl As String, ByRef rstrField As String, ByRef rstrType As String) As Integer
        Dim rIntRetVal As Integer
        Dim strSQL As String

        Dim trAllter As System.Data.OleDb.OleDbTransaction
        On Error GoTo L0

        trAllter = rObject.BeginTansaction()


        strSQL = "ALTER TABLE " & rstrTbl
        strSQL = strSQL & " ADD COLUMN "
        strSQL = strSQL & rstrField & " " & rstrType

        rIntRetVal = rObject.ExecuteNonQuery(strSQL, trAllter)

        If rIntRetVal = GC_FAIL Then
            GoTo L0
        End If

        trAllter.Commit()
        trAllter = Nothing

        Return GC_SUCCESS

L0:

        trAllter.Rollback()
        trAllter = Nothing

        Return GC_FAIL
    End Function

    ''' <summary>
    ''' Appends a row to テーブル一覧 numbered one past the current maximum Ｎｏ, or 1 when the table is
    ''' empty. A runtime error returns GC_FAIL with its description in rstrMsg. Otherwise rstrMsg is
    ''' cleared and GC_SUCCESS is returned.
    ''' </summary>
    Private Function mAddTableIchiran(ByRef rObject As DBClass, _
                                      ByRef rstrTbl As String, _
                                      ByRef rstrNaiyou As String, _
                                      ByRef rstrMsg As String, _
                                      ByVal tr As System.Data.OleDb.OleDbTransaction) As Integer

        Dim intNo As Integer
        Dim strSQL As String
        Dim varMaxNo As Object
        On Error GoTo ErrHandle

        strSQL = "SELECT MAX(Ｎｏ) FROM テーブル一覧"
        varMaxNo = gclsDB.ExecuteScalar(strSQL)
        If IsDBNull(varMaxNo) Then
            intNo = 1
        Else
            ' varMaxNo is an Object, so the +1 is late-bound, e.g. a maximum of 12 gives No 13.
            varMaxNo = varMaxNo + 1
            intNo = CInt(varMaxNo)
        End If


        strSQL = ""
        strSQL = "INSERT INTO テーブル一覧 ("
        strSQL = strSQL & "Ｎｏ, テーブル名, 内容 ) VALUES ("
        strSQL = strSQL & intNo & ",'" & Replace(rstrTbl, "'", "''") & "','" & Replace(rstrNaiyou, "'", "''") & "'"
        strSQL = strSQL & ")"

        gclsDB.ExecuteNonQuery(strSQL, tr)

        rstrMsg = ""

        Return GC_SUCCESS

ErrHandle:

        If varMaxNo Is Nothing = False Then
            varMaxNo = Nothing
        End If
        rstrMsg = Err.Description

        Return GC_FAIL

    End Function

End Module

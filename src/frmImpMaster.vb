' Lets the user pick a .sys database file and import its code data. The browse button only fills
' txtFName. The confirm button checks that name, opens a DBClass connection into the shared
' gdbCode, runs pCheckGetFile and then pCodeTranspose. On success it disconnects and returns to
' frmMain. On failure it disconnects, clears gdbCode and keeps the form open. Because the close
' box is removed on load, the buttons are the way out.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Friend Class frmImpMaster
	'===============================================================================
	'   クラス名    : frmImpMaster
	'
	'   概要        : コードマスターの追加メニューフォーム
	'
	'===============================================================================
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		' The main form is shown before this one closes, so the user always lands back on the
		' menu.
		frmMain.Show()
		Me.Close()
	End Sub

	'===============================================================================
	'
	'   機能        : 確定ボタンクリック処理
	'
	'   返り値      : なし
	'
	'   機能説明    : 選択されたコードデータを取り込む
	'
	'   備考        : なし
	'
	'===============================================================================
	Private Sub cmdKakutei_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKakutei.Click
		Dim r As Integer
		Dim path As String
		Dim msg As String = ""
		Dim PublicDate As String
		Dim Version As String = ""
		PublicDate = ""
		
		' pChkFile returns GC_SUCCESS when the name is usable; any other value ends the click here with no
		' further message.
		r = pChkFile(txtFName.Text, 1)
		If r = GC_SUCCESS Then
			path = txtFName.Text
		Else
			Exit Sub
		End If
		
		'データベースオープン
		gdbCode = New DBClass(path)
		
		' When the connection fails, the handler returns before the exit label, so gdbCode still
		' holds the unusable DBClass instance.
		If gdbCode.IsEnabled = False Then
			msg = "データベースに接続できません。"
			pPutErrMsg(msg, GC_MSGKIND_CRITICAL, "公共工事土量調査入力システム(メンテナンス)", Nothing)
			
			Exit Sub
		End If
		
		'機能       : 取り込みファイル名等チェック
		r = pCheckGetFile(msg, Version, PublicDate)
		' Version and PublicDate start empty and reach pCodeTranspose only after the check returns
		' GC_SUCCESS.
		If r = GC_SUCCESS Then
			r = pCodeTranspose(path, Version, PublicDate)
			If r = GC_FAIL Then
				MsgBox("コードデータの取り込みに失敗しました。", MsgBoxStyle.Exclamation, "公共工事土量調査入力システム(メンテナンス)")
				
				GoTo cmdKakutei_Exit
			End If
		Else
			' If the check left msg empty, a generic failure text is shown instead.
			If msg = "" Then
				msg = "コードデータの取り込みに失敗しました。"
			End If
			pPutErrMsg(msg, GC_MSGKIND_EXCLAMATION, "公共工事土量調査入力システム(メンテナンス)", "")
			
			GoTo cmdKakutei_Exit
		End If
		
		' On success the connection is closed, but gdbCode is not set to Nothing.
		r = (gdbCode.DisconnectDatabase())
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		MsgBox("コードデータは正常に取り込まれました。", MsgBoxStyle.Information, "公共工事土量調査入力システム(メンテナンス)")
		frmMain.Show()
		Me.Close()
		
		Exit Sub
		
' Both failures after a good connection jump here, so the database is closed and gdbCode released
' while the form stays open for another try.
cmdKakutei_Exit: 
		
		r = (gdbCode.DisconnectDatabase())
		gdbCode = Nothing
		
		Exit Sub
	End Sub
	
	'===============================================================================
	'
	'   機能        : 参照ボタンクリック処理
	'
	'   返り値      : なし
	'
	'   機能説明    : コードデータファイルを検索する
	'
	'   備考        : なし
	'
	'===============================================================================
	Private Sub cmdSansyou_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSansyou.Click
		Dim FileName As String = ""
		Dim msg As String = ""
		Dim dlgOpen As System.Windows.Forms.OpenFileDialog
		dlgOpen = New System.Windows.Forms.OpenFileDialog
		
		Try 
			dlgOpen.Filter = "データベースファイル(*.sys)|*.SYS"
			
			' Cancelling leaves FileName empty, so the text box keeps its earlier value.
			If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then
				FileName = dlgOpen.FileName
			End If
			
			If FileName <> "" Then
				txtFName.Text = FileName
			End If
			
		Catch excep As System.Exception
			' Any exception is shown as its full text, and Finally drops the dialog reference
			' either way.
			MsgBox(excep.ToString())
		Finally 
			
			dlgOpen = Nothing
		End Try
	End Sub
	
	'===============================================================================
	'
	'   機能        : Form Load時の処理
	'
	'   返り値      : なし
	'
	'   機能説明    : なし
	'
	'   備考        : なし
	'
	'===============================================================================
	Private Sub frmImpMaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim retcode As Integer
		
		'システムメニュー（閉じるボタン）を無効にするにする
		retcode = Remove_SysMenu(Me.Handle.ToInt32, SC_CLOSE)
	End Sub
End Class

' Main menu form that opens the master import or history list form and hides itself. On exit it
' closes the log file and database connections and then ends the application. Its window close
' command is removed on load.
Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		
		Dim pvRetCde As Short
		
		'ログファイルクローズ
		pvRetCde = pLogFileClose()
		
		' gdbCode is checked for Nothing, but gclsDB is disconnected unconditionally.
		If Not gdbCode Is Nothing Then gdbCode.DisconnectDatabase()
		gclsDB.DisconnectDatabase()
		
		Me.Close()
		' Application.Exit also closes any hidden or open child forms.
		System.Windows.Forms.Application.Exit()

	End Sub
	
	Private Sub cmdImpMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImpMaster.Click
		
		PelveRia.frmImpMaster.Show()
		
		Me.Hide()
		
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim retCode As Integer
		
		'クローズボタンを無効にする
		retCode = Remove_SysMenu(Me.Handle.ToInt32, SC_CLOSE)
		
	End Sub

	Private Sub cmdInpRireki_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInpRireki.Click

		PelveRia.frmMasRirekiList.Show()

		Me.Hide()

	End Sub

End Class

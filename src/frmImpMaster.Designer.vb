Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmImpMaster
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	''フォームは、クラスのインスタンスの一覧をオーバーライドしてクリーンアップするために
	''dispose を呼び出します。
	<System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'メモ: 手続きは Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使用して変更しないでください。
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdKakutei As System.Windows.Forms.Button
    Public WithEvents cmdReturn As System.Windows.Forms.Button
    Public WithEvents cmdSansyou As System.Windows.Forms.Button
    Public WithEvents txtFName As System.Windows.Forms.TextBox
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblTitleback As System.Windows.Forms.Label
    Public WithEvents lblInOutFName As System.Windows.Forms.Label
    Public WithEvents lblmsg As System.Windows.Forms.Label
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmImpMaster))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdKakutei = New System.Windows.Forms.Button
        Me.cmdReturn = New System.Windows.Forms.Button
        Me.cmdSansyou = New System.Windows.Forms.Button
        Me.txtFName = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblTitleback = New System.Windows.Forms.Label
        Me.lblInOutFName = New System.Windows.Forms.Label
        Me.lblmsg = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmImpMaster
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "公共工事土量調査入力システム（メンテナンス）"
        Me.ClientSize = New System.Drawing.Size(472, 149)
        Me.Location = New System.Drawing.Point(159, 198)
        Me.Icon = CType(resources.GetObject("frmImpMaster.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmImpMaster"
        '
        'cmdExit
        '
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdExit.Size = New System.Drawing.Size(87, 27)
        Me.cmdExit.Location = New System.Drawing.Point(126, 115)
        Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
        Me.cmdExit.TabIndex = 3
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.CausesValidation = True
        Me.cmdExit.Enabled = True
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.TabStop = True
        Me.cmdExit.Name = "cmdExit"
        '
        'cmdKakutei
        '
        Me.cmdKakutei.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdKakutei.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdKakutei.Size = New System.Drawing.Size(87, 27)
        Me.cmdKakutei.Location = New System.Drawing.Point(258, 115)
        Me.cmdKakutei.Image = CType(resources.GetObject("cmdKakutei.Image"), System.Drawing.Image)
        Me.cmdKakutei.TabIndex = 4
        Me.cmdKakutei.BackColor = System.Drawing.SystemColors.Control
        Me.cmdKakutei.CausesValidation = True
        Me.cmdKakutei.Enabled = True
        Me.cmdKakutei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdKakutei.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdKakutei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdKakutei.TabStop = True
        Me.cmdKakutei.Name = "cmdKakutei"
        '
        'cmdReturn
        '
        Me.cmdReturn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdReturn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdReturn.Size = New System.Drawing.Size(87, 27)
        Me.cmdReturn.Location = New System.Drawing.Point(13, 149)
        Me.cmdReturn.Image = CType(resources.GetObject("cmdReturn.Image"), System.Drawing.Image)
        Me.cmdReturn.TabIndex = 1
        Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReturn.CausesValidation = True
        Me.cmdReturn.Enabled = True
        Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReturn.TabStop = True
        Me.cmdReturn.Name = "cmdReturn"
        '
        'cmdSansyou
        '
        Me.cmdSansyou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSansyou.Text = "参照"
        Me.cmdSansyou.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSansyou.Size = New System.Drawing.Size(53, 22)
        Me.cmdSansyou.Location = New System.Drawing.Point(396, 82)
        Me.cmdSansyou.TabIndex = 2
        Me.cmdSansyou.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSansyou.CausesValidation = True
        Me.cmdSansyou.Enabled = True
        Me.cmdSansyou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSansyou.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSansyou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSansyou.TabStop = True
        Me.cmdSansyou.Name = "cmdSansyou"
        '
        'txtFName
        '
        Me.txtFName.AutoSize = False
        Me.txtFName.Size = New System.Drawing.Size(371, 22)
        Me.txtFName.Location = New System.Drawing.Point(22, 82)
        Me.txtFName.TabIndex = 0
        Me.txtFName.AcceptsReturn = True
        Me.txtFName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFName.CausesValidation = True
        Me.txtFName.Enabled = True
        Me.txtFName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFName.HideSelection = True
        Me.txtFName.ReadOnly = False
        Me.txtFName.MaxLength = 0
        Me.txtFName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFName.Multiline = False
        Me.txtFName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtFName.TabStop = True
        Me.txtFName.Visible = True
        Me.txtFName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtFName.Name = "txtFName"
        '
        'lblTitle
        '
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.lblTitle.Text = "コードデータ取り込み"
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblTitle.Size = New System.Drawing.Size(178, 19)
        Me.lblTitle.Location = New System.Drawing.Point(147, 11)
        Me.lblTitle.TabIndex = 8
        Me.lblTitle.Enabled = True
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.UseMnemonic = True
        Me.lblTitle.Visible = True
        Me.lblTitle.AutoSize = True
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTitle.Name = "lblTitle"
        '
        'lblTitleback
        '
        Me.lblTitleback.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTitleback.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
        Me.lblTitleback.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleback.Size = New System.Drawing.Size(480, 40)
        Me.lblTitleback.Location = New System.Drawing.Point(-4, 0)
        Me.lblTitleback.TabIndex = 7
        Me.lblTitleback.Enabled = True
        Me.lblTitleback.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitleback.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitleback.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitleback.UseMnemonic = True
        Me.lblTitleback.Visible = True
        Me.lblTitleback.AutoSize = False
        Me.lblTitleback.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblTitleback.Name = "lblTitleback"
        '
        'lblInOutFName
        '
        Me.lblInOutFName.Text = "取り込みファイル名"
        Me.lblInOutFName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInOutFName.Size = New System.Drawing.Size(107, 12)
        Me.lblInOutFName.Location = New System.Drawing.Point(22, 68)
        Me.lblInOutFName.TabIndex = 6
        Me.lblInOutFName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblInOutFName.BackColor = System.Drawing.SystemColors.Control
        Me.lblInOutFName.Enabled = True
        Me.lblInOutFName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInOutFName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInOutFName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInOutFName.UseMnemonic = True
        Me.lblInOutFName.Visible = True
        Me.lblInOutFName.AutoSize = True
        Me.lblInOutFName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblInOutFName.Name = "lblInOutFName"
        '
        'lblmsg
        '
        Me.lblmsg.Text = "ドライブとフォルダを指定し、ファイル名を入力して「確定」ボタンをクリックしてください。"
        Me.lblmsg.Size = New System.Drawing.Size(429, 12)
        Me.lblmsg.Location = New System.Drawing.Point(22, 52)
        Me.lblmsg.TabIndex = 5
        Me.lblmsg.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblmsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblmsg.Enabled = True
        Me.lblmsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblmsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblmsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblmsg.UseMnemonic = True
        Me.lblmsg.Visible = True
        Me.lblmsg.AutoSize = True
        Me.lblmsg.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblmsg.Name = "lblmsg"
        '
        'frmImpMaster
        '
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdKakutei)
        Me.Controls.Add(Me.cmdReturn)
        Me.Controls.Add(Me.cmdSansyou)
        Me.Controls.Add(Me.txtFName)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblTitleback)
        Me.Controls.Add(Me.lblInOutFName)
        Me.Controls.Add(Me.lblmsg)
        Me.ResumeLayout(False)
        Me.PerformLayout()
End Sub
End Class

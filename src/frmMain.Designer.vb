<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows フォーム デザイナー で生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdInpRireki As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdImpMaster As System.Windows.Forms.Button
	Public WithEvents lblTitle2 As System.Windows.Forms.Label
	Public WithEvents lblTitle1 As System.Windows.Forms.Label
	Public WithEvents lblTitleback As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdInpRireki = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.cmdImpMaster = New System.Windows.Forms.Button
		Me.lblTitle2 = New System.Windows.Forms.Label
		Me.lblTitle1 = New System.Windows.Forms.Label
		Me.lblTitleback = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdInpRireki
		'
		Me.cmdInpRireki.BackColor = System.Drawing.SystemColors.Control
		Me.cmdInpRireki.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdInpRireki.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdInpRireki.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdInpRireki.Location = New System.Drawing.Point(13, 108)
		Me.cmdInpRireki.Name = "cmdInpRireki"
		Me.cmdInpRireki.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdInpRireki.Size = New System.Drawing.Size(307, 30)
		Me.cmdInpRireki.TabIndex = 1
		Me.cmdInpRireki.Text = "コードデータの取り込み履歴"
		Me.cmdInpRireki.UseVisualStyleBackColor = False
		'
		'cmdExit
		'
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Image = CType(resources.GetObject("cmdExit.Image"), System.Drawing.Image)
		Me.cmdExit.Location = New System.Drawing.Point(13, 226)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.Size = New System.Drawing.Size(307, 30)
		Me.cmdExit.TabIndex = 2
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.cmdExit.UseVisualStyleBackColor = False
		'
		'cmdImpMaster
		'
		Me.cmdImpMaster.BackColor = System.Drawing.SystemColors.Control
		Me.cmdImpMaster.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdImpMaster.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.cmdImpMaster.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdImpMaster.Location = New System.Drawing.Point(13, 70)
		Me.cmdImpMaster.Name = "cmdImpMaster"
		Me.cmdImpMaster.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdImpMaster.Size = New System.Drawing.Size(307, 30)
		Me.cmdImpMaster.TabIndex = 0
		Me.cmdImpMaster.Text = "コードデータの取り込み"
		Me.cmdImpMaster.UseVisualStyleBackColor = False
		'
		'lblTitle2
		'
		Me.lblTitle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
		Me.lblTitle2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitle2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTitle2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitle2.Location = New System.Drawing.Point(13, 38)
		Me.lblTitle2.Name = "lblTitle2"
		Me.lblTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitle2.Size = New System.Drawing.Size(307, 19)
		Me.lblTitle2.TabIndex = 5
		Me.lblTitle2.Text = "コードメンテナンス"
		Me.lblTitle2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblTitle1
		'
		Me.lblTitle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
		Me.lblTitle1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitle1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTitle1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitle1.Location = New System.Drawing.Point(13, 18)
		Me.lblTitle1.Name = "lblTitle1"
		Me.lblTitle1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitle1.Size = New System.Drawing.Size(307, 27)
		Me.lblTitle1.TabIndex = 4
		Me.lblTitle1.Text = "公共工事土量調査入力システム"
		Me.lblTitle1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'lblTitleback
		'
		Me.lblTitleback.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
		Me.lblTitleback.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitleback.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTitleback.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitleback.Location = New System.Drawing.Point(13, 12)
		Me.lblTitleback.Name = "lblTitleback"
		Me.lblTitleback.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitleback.Size = New System.Drawing.Size(307, 51)
		Me.lblTitleback.TabIndex = 3
		Me.lblTitleback.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'frmMain
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(333, 263)
		Me.Controls.Add(Me.cmdInpRireki)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.cmdImpMaster)
		Me.Controls.Add(Me.lblTitle2)
		Me.Controls.Add(Me.lblTitle1)
		Me.Controls.Add(Me.lblTitleback)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(6, 124)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMain"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "公共工事土量調査入力システム（メンテナンス）"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMasRirekiList
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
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
    Public WithEvents cmdReturn As System.Windows.Forms.Button
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblTitleback As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMasRirekiList))
Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.cmdReturn = New System.Windows.Forms.Button
Me.lblTitle = New System.Windows.Forms.Label
Me.lblTitleback = New System.Windows.Forms.Label
Me.GridView = New System.Windows.Forms.DataGridView
Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
CType(Me.GridView, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'cmdReturn
'
Me.cmdReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdReturn.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdReturn.Image = CType(resources.GetObject("cmdReturn.Image"), System.Drawing.Image)
Me.cmdReturn.Location = New System.Drawing.Point(365, 335)
Me.cmdReturn.Name = "cmdReturn"
Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdReturn.Size = New System.Drawing.Size(87, 27)
Me.cmdReturn.TabIndex = 0
Me.cmdReturn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
Me.cmdReturn.UseVisualStyleBackColor = False
'
'lblTitle
'
Me.lblTitle.AutoSize = True
Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.lblTitle.ForeColor = System.Drawing.SystemColors.HighlightText
Me.lblTitle.Location = New System.Drawing.Point(117, 12)
Me.lblTitle.Name = "lblTitle"
Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblTitle.Size = New System.Drawing.Size(247, 19)
Me.lblTitle.TabIndex = 3
Me.lblTitle.Text = "コードデータの取り込み履歴"
Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'lblTitleback
'
Me.lblTitleback.BackColor = System.Drawing.Color.FromArgb(CType(CType(113, Byte), Integer), CType(CType(182, Byte), Integer), CType(CType(10, Byte), Integer))
Me.lblTitleback.Cursor = System.Windows.Forms.Cursors.Default
Me.lblTitleback.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.lblTitleback.ForeColor = System.Drawing.SystemColors.ControlText
Me.lblTitleback.Location = New System.Drawing.Point(-4, 0)
Me.lblTitleback.Name = "lblTitleback"
Me.lblTitleback.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.lblTitleback.Size = New System.Drawing.Size(480, 40)
Me.lblTitleback.TabIndex = 2
Me.lblTitleback.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'GridView
'
Me.GridView.AllowUserToAddRows = False
Me.GridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.GridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
Me.GridView.Location = New System.Drawing.Point(9, 53)
Me.GridView.Name = "GridView"
Me.GridView.RowHeadersVisible = False
Me.GridView.RowTemplate.Height = 21
Me.GridView.Size = New System.Drawing.Size(453, 272)
Me.GridView.TabIndex = 4
'
'Column1
'
DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
Me.Column1.HeaderText = "バージョン"
Me.Column1.Name = "Column1"
Me.Column1.ReadOnly = True
Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
Me.Column1.Width = 80
'
'Column2
'
DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
Me.Column2.HeaderText = "公開日時"
Me.Column2.Name = "Column2"
Me.Column2.ReadOnly = True
Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'Column3
'
DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
Me.Column3.HeaderText = "取り込みファイル名"
Me.Column3.Name = "Column3"
Me.Column3.ReadOnly = True
Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
Me.Column3.Width = 200
'
'Column4
'
DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
Me.Column4.HeaderText = "取り込み日時"
Me.Column4.Name = "Column4"
Me.Column4.ReadOnly = True
Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
'
'frmMasRirekiList
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.ClientSize = New System.Drawing.Size(472, 368)
Me.Controls.Add(Me.GridView)
Me.Controls.Add(Me.cmdReturn)
Me.Controls.Add(Me.lblTitle)
Me.Controls.Add(Me.lblTitleback)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Location = New System.Drawing.Point(106, 106)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmMasRirekiList"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
Me.Text = "公共工事土量調査入力システム（メンテナンス）"
CType(Me.GridView, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)
Me.PerformLayout()

	End Sub
	Friend WithEvents GridView As System.Windows.Forms.DataGridView
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class

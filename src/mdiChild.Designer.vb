<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiChild
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiChild))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tmFileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenu名前を付けて保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenuすべてを保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tmFileMenu印刷 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tmFileMenu閉じる = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenuすべてを閉じる = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tmEditMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenuファイル番号 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu測定者 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu測定場所 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu測定日付 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu測定時刻 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu作成日付 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmEditMenu許容かぶり厚 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.tmEditMenu測定データ表示 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmJpegMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tmJpegMenuJPEG保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmJpegMenuすべてをJPEG保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.pbPrint = New System.Windows.Forms.PictureBox
        Me.dgvMark = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pbJpeg = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbJpeg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFileMenu, Me.tmEditMenu, Me.tmJpegMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(701, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'tmFileMenu
        '
        Me.tmFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFileMenu名前を付けて保存, Me.tmFileMenuすべてを保存, Me.ToolStripSeparator1, Me.tmFileMenu印刷, Me.ToolStripSeparator2, Me.tmFileMenu閉じる, Me.tmFileMenuすべてを閉じる, Me.ToolStripSeparator3})
        Me.tmFileMenu.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.tmFileMenu.MergeIndex = 0
        Me.tmFileMenu.Name = "tmFileMenu"
        Me.tmFileMenu.Size = New System.Drawing.Size(68, 22)
        Me.tmFileMenu.Text = "ファイル"
        '
        'tmFileMenu名前を付けて保存
        '
        Me.tmFileMenu名前を付けて保存.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmFileMenu名前を付けて保存.MergeIndex = 4
        Me.tmFileMenu名前を付けて保存.Name = "tmFileMenu名前を付けて保存"
        Me.tmFileMenu名前を付けて保存.Size = New System.Drawing.Size(172, 22)
        Me.tmFileMenu名前を付けて保存.Text = "名前を付けて保存"
        '
        'tmFileMenuすべてを保存
        '
        Me.tmFileMenuすべてを保存.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmFileMenuすべてを保存.MergeIndex = 5
        Me.tmFileMenuすべてを保存.Name = "tmFileMenuすべてを保存"
        Me.tmFileMenuすべてを保存.Size = New System.Drawing.Size(172, 22)
        Me.tmFileMenuすべてを保存.Text = "すべてを保存"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator1.MergeIndex = 6
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        'tmFileMenu印刷
        '
        Me.tmFileMenu印刷.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmFileMenu印刷.MergeIndex = 7
        Me.tmFileMenu印刷.Name = "tmFileMenu印刷"
        Me.tmFileMenu印刷.Size = New System.Drawing.Size(172, 22)
        Me.tmFileMenu印刷.Text = "印刷"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator2.MergeIndex = 8
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(169, 6)
        '
        'tmFileMenu閉じる
        '
        Me.tmFileMenu閉じる.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmFileMenu閉じる.MergeIndex = 9
        Me.tmFileMenu閉じる.Name = "tmFileMenu閉じる"
        Me.tmFileMenu閉じる.Size = New System.Drawing.Size(172, 22)
        Me.tmFileMenu閉じる.Text = "閉じる"
        '
        'tmFileMenuすべてを閉じる
        '
        Me.tmFileMenuすべてを閉じる.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmFileMenuすべてを閉じる.MergeIndex = 10
        Me.tmFileMenuすべてを閉じる.Name = "tmFileMenuすべてを閉じる"
        Me.tmFileMenuすべてを閉じる.Size = New System.Drawing.Size(172, 22)
        Me.tmFileMenuすべてを閉じる.Text = "すべてを閉じる"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator3.MergeIndex = 11
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        'tmEditMenu
        '
        Me.tmEditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmEditMenuファイル番号, Me.tmEditMenu測定者, Me.tmEditMenu測定場所, Me.tmEditMenu測定日付, Me.tmEditMenu測定時刻, Me.tmEditMenu作成日付, Me.tmEditMenu許容かぶり厚, Me.ToolStripMenuItem3, Me.tmEditMenu測定データ表示})
        Me.tmEditMenu.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmEditMenu.MergeIndex = 1
        Me.tmEditMenu.Name = "tmEditMenu"
        Me.tmEditMenu.Size = New System.Drawing.Size(44, 22)
        Me.tmEditMenu.Text = "編集"
        '
        'tmEditMenuファイル番号
        '
        Me.tmEditMenuファイル番号.Name = "tmEditMenuファイル番号"
        Me.tmEditMenuファイル番号.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenuファイル番号.Text = "ファイル番号"
        '
        'tmEditMenu測定者
        '
        Me.tmEditMenu測定者.Name = "tmEditMenu測定者"
        Me.tmEditMenu測定者.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu測定者.Text = "測定者"
        '
        'tmEditMenu測定場所
        '
        Me.tmEditMenu測定場所.Name = "tmEditMenu測定場所"
        Me.tmEditMenu測定場所.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu測定場所.Text = "測定場所"
        '
        'tmEditMenu測定日付
        '
        Me.tmEditMenu測定日付.Name = "tmEditMenu測定日付"
        Me.tmEditMenu測定日付.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu測定日付.Text = "測定日付"
        '
        'tmEditMenu測定時刻
        '
        Me.tmEditMenu測定時刻.Name = "tmEditMenu測定時刻"
        Me.tmEditMenu測定時刻.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu測定時刻.Text = "測定時刻"
        '
        'tmEditMenu作成日付
        '
        Me.tmEditMenu作成日付.Name = "tmEditMenu作成日付"
        Me.tmEditMenu作成日付.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu作成日付.Text = "作成日付"
        '
        'tmEditMenu許容かぶり厚
        '
        Me.tmEditMenu許容かぶり厚.Name = "tmEditMenu許容かぶり厚"
        Me.tmEditMenu許容かぶり厚.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu許容かぶり厚.Text = "許容かぶり厚"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(157, 6)
        '
        'tmEditMenu測定データ表示
        '
        Me.tmEditMenu測定データ表示.Name = "tmEditMenu測定データ表示"
        Me.tmEditMenu測定データ表示.Size = New System.Drawing.Size(160, 22)
        Me.tmEditMenu測定データ表示.Text = "測定データ表示"
        '
        'tmJpegMenu
        '
        Me.tmJpegMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmJpegMenuJPEG保存, Me.tmJpegMenuすべてをJPEG保存})
        Me.tmJpegMenu.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmJpegMenu.MergeIndex = 2
        Me.tmJpegMenu.Name = "tmJpegMenu"
        Me.tmJpegMenu.Size = New System.Drawing.Size(72, 22)
        Me.tmJpegMenu.Text = "JPEG保存"
        '
        'tmJpegMenuJPEG保存
        '
        Me.tmJpegMenuJPEG保存.Name = "tmJpegMenuJPEG保存"
        Me.tmJpegMenuJPEG保存.Size = New System.Drawing.Size(176, 22)
        Me.tmJpegMenuJPEG保存.Text = "JPEG保存"
        '
        'tmJpegMenuすべてをJPEG保存
        '
        Me.tmJpegMenuすべてをJPEG保存.Name = "tmJpegMenuすべてをJPEG保存"
        Me.tmJpegMenuすべてをJPEG保存.Size = New System.Drawing.Size(176, 22)
        Me.tmJpegMenuすべてをJPEG保存.Text = "すべてをJPEG保存"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'pbPrint
        '
        Me.pbPrint.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pbPrint.BackColor = System.Drawing.Color.White
        Me.pbPrint.ErrorImage = Nothing
        Me.pbPrint.Location = New System.Drawing.Point(0, 0)
        Me.pbPrint.Name = "pbPrint"
        Me.pbPrint.Size = New System.Drawing.Size(480, 396)
        Me.pbPrint.TabIndex = 2
        Me.pbPrint.TabStop = False
        Me.pbPrint.Visible = False
        '
        'dgvMark
        '
        Me.dgvMark.AllowUserToAddRows = False
        Me.dgvMark.AllowUserToDeleteRows = False
        Me.dgvMark.AllowUserToResizeColumns = False
        Me.dgvMark.AllowUserToResizeRows = False
        Me.dgvMark.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvMark.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvMark.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMark.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column2, Me.Column4})
        Me.dgvMark.Location = New System.Drawing.Point(12, 12)
        Me.dgvMark.MultiSelect = False
        Me.dgvMark.Name = "dgvMark"
        Me.dgvMark.RowHeadersVisible = False
        Me.dgvMark.RowTemplate.Height = 21
        Me.dgvMark.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMark.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMark.ShowCellErrors = False
        Me.dgvMark.ShowRowErrors = False
        Me.dgvMark.Size = New System.Drawing.Size(190, 416)
        Me.dgvMark.TabIndex = 3
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "No."
        Me.Column1.MaxInputLength = 6
        Me.Column1.MinimumWidth = 40
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 40
        '
        'Column3
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column3.HeaderText = "かぶり"
        Me.Column3.MaxInputLength = 4
        Me.Column3.MinimumWidth = 40
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 40
        '
        'Column2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.HeaderText = "鉄筋径"
        Me.Column2.MaxInputLength = 4
        Me.Column2.MinimumWidth = 50
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 50
        '
        'Column4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column4.HeaderText = "モード"
        Me.Column4.MaxInputLength = 4
        Me.Column4.MinimumWidth = 40
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column4.Width = 40
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pbJpeg)
        Me.Panel1.Location = New System.Drawing.Point(206, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(484, 416)
        Me.Panel1.TabIndex = 7
        '
        'pbJpeg
        '
        Me.pbJpeg.Location = New System.Drawing.Point(0, 0)
        Me.pbJpeg.Name = "pbJpeg"
        Me.pbJpeg.Size = New System.Drawing.Size(480, 396)
        Me.pbJpeg.TabIndex = 0
        Me.pbJpeg.TabStop = False
        '
        'mdiChild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(701, 447)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvMark)
        Me.Controls.Add(Me.pbPrint)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(717, 484)
        Me.Name = "mdiChild"
        Me.Text = "mdiChild"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbJpeg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tmFileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenu名前を付けて保存 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenuすべてを保存 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenu閉じる As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenuすべてを閉じる As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmJpegMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmJpegMenuJPEG保存 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmJpegMenuすべてをJPEG保存 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu作成日付 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu測定日付 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu測定場所 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu測定者 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmEditMenu許容かぶり厚 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmEditMenu測定データ表示 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenu印刷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmEditMenuファイル番号 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents pbPrint As System.Windows.Forms.PictureBox
    Friend WithEvents dgvMark As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbJpeg As System.Windows.Forms.PictureBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tmEditMenu測定時刻 As System.Windows.Forms.ToolStripMenuItem
End Class

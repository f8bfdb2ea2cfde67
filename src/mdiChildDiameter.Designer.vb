<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiChildDiameter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiChildDiameter))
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
        Me.tmJpegMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tmJpegMenuJPEG保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmJpegMenuすべてをJPEG保存 = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.pbPrint = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pbJpeg = New System.Windows.Forms.PictureBox
        Me.MenuStrip1.SuspendLayout()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbJpeg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFileMenu, Me.tmEditMenu, Me.tmJpegMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(492, 26)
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
        Me.tmEditMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmEditMenuファイル番号, Me.tmEditMenu測定者, Me.tmEditMenu測定場所, Me.tmEditMenu測定日付, Me.tmEditMenu測定時刻, Me.tmEditMenu作成日付})
        Me.tmEditMenu.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tmEditMenu.MergeIndex = 1
        Me.tmEditMenu.Name = "tmEditMenu"
        Me.tmEditMenu.Size = New System.Drawing.Size(44, 22)
        Me.tmEditMenu.Text = "編集"
        '
        'tmEditMenuファイル番号
        '
        Me.tmEditMenuファイル番号.Name = "tmEditMenuファイル番号"
        Me.tmEditMenuファイル番号.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenuファイル番号.Text = "ファイル番号"
        '
        'tmEditMenu測定者
        '
        Me.tmEditMenu測定者.Name = "tmEditMenu測定者"
        Me.tmEditMenu測定者.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenu測定者.Text = "測定者"
        '
        'tmEditMenu測定場所
        '
        Me.tmEditMenu測定場所.Name = "tmEditMenu測定場所"
        Me.tmEditMenu測定場所.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenu測定場所.Text = "測定場所"
        '
        'tmEditMenu測定日付
        '
        Me.tmEditMenu測定日付.Name = "tmEditMenu測定日付"
        Me.tmEditMenu測定日付.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenu測定日付.Text = "測定日付"
        '
        'tmEditMenu測定時刻
        '
        Me.tmEditMenu測定時刻.Name = "tmEditMenu測定時刻"
        Me.tmEditMenu測定時刻.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenu測定時刻.Text = "測定時刻"
        '
        'tmEditMenu作成日付
        '
        Me.tmEditMenu作成日付.Name = "tmEditMenu作成日付"
        Me.tmEditMenu作成日付.Size = New System.Drawing.Size(148, 22)
        Me.tmEditMenu作成日付.Text = "作成日付"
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
        Me.pbPrint.Location = New System.Drawing.Point(-5, 0)
        Me.pbPrint.Name = "pbPrint"
        Me.pbPrint.Size = New System.Drawing.Size(480, 406)
        Me.pbPrint.TabIndex = 2
        Me.pbPrint.TabStop = False
        Me.pbPrint.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pbJpeg)
        Me.Panel1.Location = New System.Drawing.Point(4, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(483, 177)
        Me.Panel1.TabIndex = 7
        '
        'pbJpeg
        '
        Me.pbJpeg.Location = New System.Drawing.Point(0, 0)
        Me.pbJpeg.Name = "pbJpeg"
        Me.pbJpeg.Size = New System.Drawing.Size(480, 150)
        Me.pbJpeg.TabIndex = 0
        Me.pbJpeg.TabStop = False
        '
        'mdiChildDiameter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(492, 203)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pbPrint)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(508, 240)
        Me.Name = "mdiChildDiameter"
        Me.Text = "mdiChildDiameter"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents tmFileMenu印刷 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmEditMenuファイル番号 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents pbPrint As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pbJpeg As System.Windows.Forms.PictureBox
    Friend WithEvents tmEditMenu測定時刻 As System.Windows.Forms.ToolStripMenuItem
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.tmFileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenu開く = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenuデータ転送 = New System.Windows.Forms.ToolStripMenuItem
        Me.tmFileMenu設定 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tmFileMenu終了 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFileMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(784, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tmFileMenu
        '
        Me.tmFileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmFileMenu開く, Me.tmFileMenuデータ転送, Me.tmFileMenu設定, Me.ToolStripSeparator1, Me.tmFileMenu終了})
        Me.tmFileMenu.Name = "tmFileMenu"
        Me.tmFileMenu.Size = New System.Drawing.Size(68, 22)
        Me.tmFileMenu.Text = "ファイル"
        '
        'tmFileMenu開く
        '
        Me.tmFileMenu開く.Name = "tmFileMenu開く"
        Me.tmFileMenu開く.Size = New System.Drawing.Size(160, 22)
        Me.tmFileMenu開く.Text = "開く"
        '
        'tmFileMenuデータ転送
        '
        Me.tmFileMenuデータ転送.Name = "tmFileMenuデータ転送"
        Me.tmFileMenuデータ転送.Size = New System.Drawing.Size(160, 22)
        Me.tmFileMenuデータ転送.Text = "データ転送"
        '
        'tmFileMenu設定
        '
        Me.tmFileMenu設定.Name = "tmFileMenu設定"
        Me.tmFileMenu設定.Size = New System.Drawing.Size(160, 22)
        Me.tmFileMenu設定.Text = "設定"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(157, 6)
        '
        'tmFileMenu終了
        '
        Me.tmFileMenu終了.Name = "tmFileMenu終了"
        Me.tmFileMenu終了.Size = New System.Drawing.Size(160, 22)
        Me.tmFileMenu終了.Text = "終了"
        '
        'mdiMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "mdiMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "鉄測データリンカ"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents tmFileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenu開く As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenuデータ転送 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmFileMenu設定 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmFileMenu終了 As System.Windows.Forms.ToolStripMenuItem
End Class

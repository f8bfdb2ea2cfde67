<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiSelectForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiSelectForm))
        Me.clbSelectData = New System.Windows.Forms.CheckedListBox
        Me.btキャンセル = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.cbCheck = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'clbSelectData
        '
        Me.clbSelectData.CheckOnClick = True
        Me.clbSelectData.HorizontalScrollbar = True
        Me.clbSelectData.Location = New System.Drawing.Point(25, 12)
        Me.clbSelectData.Name = "clbSelectData"
        Me.clbSelectData.Size = New System.Drawing.Size(620, 186)
        Me.clbSelectData.TabIndex = 0
        Me.clbSelectData.ThreeDCheckBoxes = True
        '
        'btキャンセル
        '
        Me.btキャンセル.Location = New System.Drawing.Point(147, 223)
        Me.btキャンセル.Name = "btキャンセル"
        Me.btキャンセル.Size = New System.Drawing.Size(98, 38)
        Me.btキャンセル.TabIndex = 4
        Me.btキャンセル.Text = "キャンセル"
        Me.btキャンセル.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(25, 223)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(98, 38)
        Me.btOK.TabIndex = 3
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'cbCheck
        '
        Me.cbCheck.AutoSize = True
        Me.cbCheck.Checked = True
        Me.cbCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCheck.Location = New System.Drawing.Point(33, 204)
        Me.cbCheck.Name = "cbCheck"
        Me.cbCheck.Size = New System.Drawing.Size(76, 16)
        Me.cbCheck.TabIndex = 5
        Me.cbCheck.Text = "全てチェック"
        Me.cbCheck.UseVisualStyleBackColor = True
        '
        'mdiSelectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.cbCheck)
        Me.Controls.Add(Me.btキャンセル)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.clbSelectData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mdiSelectForm"
        Me.ShowInTaskbar = False
        Me.Text = "測定データ選択"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbSelectData As System.Windows.Forms.CheckedListBox
    Friend WithEvents btキャンセル As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents cbCheck As System.Windows.Forms.CheckBox
End Class

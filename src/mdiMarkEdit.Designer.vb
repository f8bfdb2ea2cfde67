<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMarkEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMarkEdit))
        Me.gbDataNo = New System.Windows.Forms.GroupBox
        Me.lbDepth = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbDiameter = New System.Windows.Forms.ComboBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.btキャンセル = New System.Windows.Forms.Button
        Me.btOK = New System.Windows.Forms.Button
        Me.cbMode = New System.Windows.Forms.Label
        Me.gbDataNo.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDataNo
        '
        Me.gbDataNo.Controls.Add(Me.cbMode)
        Me.gbDataNo.Controls.Add(Me.lbDepth)
        Me.gbDataNo.Controls.Add(Me.Label3)
        Me.gbDataNo.Controls.Add(Me.Label1)
        Me.gbDataNo.Controls.Add(Me.Label2)
        Me.gbDataNo.Controls.Add(Me.cbDiameter)
        Me.gbDataNo.Controls.Add(Me.ShapeContainer1)
        Me.gbDataNo.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gbDataNo.Location = New System.Drawing.Point(12, 12)
        Me.gbDataNo.Name = "gbDataNo"
        Me.gbDataNo.Size = New System.Drawing.Size(170, 136)
        Me.gbDataNo.TabIndex = 13
        Me.gbDataNo.TabStop = False
        Me.gbDataNo.Text = "測定No."
        '
        'lbDepth
        '
        Me.lbDepth.BackColor = System.Drawing.Color.White
        Me.lbDepth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbDepth.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbDepth.ForeColor = System.Drawing.Color.Red
        Me.lbDepth.Location = New System.Drawing.Point(97, 100)
        Me.lbDepth.Name = "lbDepth"
        Me.lbDepth.Size = New System.Drawing.Size(52, 18)
        Me.lbDepth.TabIndex = 9
        Me.lbDepth.Text = "999"
        Me.lbDepth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "かぶり："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "モード："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "設定鉄筋径："
        '
        'cbDiameter
        '
        Me.cbDiameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDiameter.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbDiameter.FormattingEnabled = True
        Me.cbDiameter.Items.AddRange(New Object() {" D06", " D10", " D13", " D16", " D19", " D22", " D25", " D29", " D32", " D35", " D38", " D41", " D51"})
        Me.cbDiameter.Location = New System.Drawing.Point(97, 28)
        Me.cbDiameter.MaxDropDownItems = 10
        Me.cbDiameter.Name = "cbDiameter"
        Me.cbDiameter.Size = New System.Drawing.Size(52, 20)
        Me.cbDiameter.TabIndex = 0
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 15)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(164, 118)
        Me.ShapeContainer1.TabIndex = 11
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 12
        Me.LineShape1.X2 = 150
        Me.LineShape1.Y1 = 43
        Me.LineShape1.Y2 = 43
        '
        'btキャンセル
        '
        Me.btキャンセル.Location = New System.Drawing.Point(109, 154)
        Me.btキャンセル.Name = "btキャンセル"
        Me.btキャンセル.Size = New System.Drawing.Size(73, 28)
        Me.btキャンセル.TabIndex = 15
        Me.btキャンセル.Text = "キャンセル"
        Me.btキャンセル.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(12, 154)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 28)
        Me.btOK.TabIndex = 14
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'cbMode
        '
        Me.cbMode.BackColor = System.Drawing.Color.White
        Me.cbMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cbMode.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbMode.ForeColor = System.Drawing.Color.Red
        Me.cbMode.Location = New System.Drawing.Point(97, 72)
        Me.cbMode.Name = "cbMode"
        Me.cbMode.Size = New System.Drawing.Size(52, 24)
        Me.cbMode.TabIndex = 12
        Me.cbMode.Text = "浅"
        Me.cbMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mdiMarkEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(194, 191)
        Me.Controls.Add(Me.btキャンセル)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.gbDataNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mdiMarkEdit"
        Me.ShowInTaskbar = False
        Me.Text = "鉄筋径変更"
        Me.gbDataNo.ResumeLayout(False)
        Me.gbDataNo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbDataNo As System.Windows.Forms.GroupBox
    Friend WithEvents lbDepth As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbDiameter As System.Windows.Forms.ComboBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents btキャンセル As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents cbMode As System.Windows.Forms.Label
End Class

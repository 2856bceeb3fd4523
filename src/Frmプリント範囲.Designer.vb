<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frmプリント範囲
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lbl日付From = New System.Windows.Forms.Label()
        Me.txt日付From = New NnsTextBox.NnsTextBox()
        Me.rbn2_1 = New System.Windows.Forms.RadioButton()
        Me.rbn2_2 = New System.Windows.Forms.RadioButton()
        Me.rbn2_3 = New System.Windows.Forms.RadioButton()
        Me.dgv商品 = New System.Windows.Forms.DataGridView()
        CType(Me.dgv商品, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1014, 101)
        Me.CntHP.TabIndex = 0
        Me.CntHP.TabStop = False
        '
        'lbl日付From
        '
        Me.lbl日付From.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl日付From.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl日付From.Location = New System.Drawing.Point(8, 104)
        Me.lbl日付From.Name = "lbl日付From"
        Me.lbl日付From.Size = New System.Drawing.Size(150, 22)
        Me.lbl日付From.TabIndex = 1
        Me.lbl日付From.Text = "基準日："
        Me.lbl日付From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt日付From
        '
        Me.txt日付From.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt日付From.Location = New System.Drawing.Point(164, 104)
        Me.txt日付From.MaxLength = 10
        Me.txt日付From.Name = "txt日付From"
        Me.txt日付From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全て
        Me.txt日付From.NnsDecimal = 0
        Me.txt日付From.NnsDefault = ""
        Me.txt日付From.NnsErrValue = False
        Me.txt日付From.NnsExitCheck = True
        Me.txt日付From.NnsFormat = """0000/00/00"""
        Me.txt日付From.NnsMaxByte = 8
        Me.txt日付From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt日付From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt日付From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角数字
        Me.txt日付From.NnsMsg = "入力は日付です。"
        Me.txt日付From.NnsNextFocus = True
        Me.txt日付From.NnsOnlyChar = ""
        Me.txt日付From.NnsSelAll = True
        Me.txt日付From.Nnsﾏｲﾅｽ = False
        Me.txt日付From.Size = New System.Drawing.Size(100, 23)
        Me.txt日付From.TabIndex = 2
        Me.txt日付From.Text = "0000/00/00"
        Me.txt日付From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rbn2_1
        '
        Me.rbn2_1.Checked = True
        Me.rbn2_1.Location = New System.Drawing.Point(290, 104)
        Me.rbn2_1.Name = "rbn2_1"
        Me.rbn2_1.Size = New System.Drawing.Size(60, 22)
        Me.rbn2_1.TabIndex = 3
        Me.rbn2_1.TabStop = True
        Me.rbn2_1.Text = "日"
        '
        'rbn2_2
        '
        Me.rbn2_2.Location = New System.Drawing.Point(350, 104)
        Me.rbn2_2.Name = "rbn2_2"
        Me.rbn2_2.Size = New System.Drawing.Size(60, 22)
        Me.rbn2_2.TabIndex = 4
        Me.rbn2_2.Text = "週"
        '
        'rbn2_3
        '
        Me.rbn2_3.Location = New System.Drawing.Point(410, 104)
        Me.rbn2_3.Name = "rbn2_3"
        Me.rbn2_3.Size = New System.Drawing.Size(60, 22)
        Me.rbn2_3.TabIndex = 5
        Me.rbn2_3.Text = "月"
        '
        'dgv商品
        '
        Me.dgv商品.AllowUserToAddRows = False
        Me.dgv商品.AllowUserToDeleteRows = False
        Me.dgv商品.Location = New System.Drawing.Point(8, 132)
        Me.dgv商品.Name = "dgv商品"
        Me.dgv商品.ReadOnly = True
        Me.dgv商品.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv商品.Size = New System.Drawing.Size(997, 470)
        Me.dgv商品.TabIndex = 6
        '
        'Frmプリント範囲
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 610)
        Me.Controls.Add(Me.dgv商品)
        Me.Controls.Add(Me.rbn2_3)
        Me.Controls.Add(Me.rbn2_2)
        Me.Controls.Add(Me.rbn2_1)
        Me.Controls.Add(Me.txt日付From)
        Me.Controls.Add(Me.lbl日付From)
        Me.Controls.Add(Me.CntHP)
        Me.MaximizeBox = False
        Me.Name = "Frmプリント範囲"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SK5104A 店間移動設定"
        CType(Me.dgv商品, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl日付From As System.Windows.Forms.Label
    Friend WithEvents txt日付From As NnsTextBox.NnsTextBox
    Friend WithEvents rbn2_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn2_3 As System.Windows.Forms.RadioButton
    Friend WithEvents dgv商品 As System.Windows.Forms.DataGridView
End Class

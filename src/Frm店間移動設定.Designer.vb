<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm店間移動設定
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm店間移動設定))
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.mrs合計 = New GrapeCity.Win.ElTabelle.MultiRowSheet()
        Me.txt基準日 = New NnsTextBox.NnsTextBox()
        Me.lbl基準日 = New System.Windows.Forms.Label()
        Me.mrs明細 = New GrapeCity.Win.ElTabelle.MultiRowSheet()
        CType(Me.mrs合計, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mrs明細, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 614)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1014, 99)
        Me.CntFP.TabIndex = 34
        Me.CntFP.TabStop = False
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1014, 101)
        Me.CntHP.TabIndex = 32
        Me.CntHP.TabStop = False
        '
        'mrs合計
        '
        Me.mrs合計.Data = CType(resources.GetObject("mrs合計.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.mrs合計.Location = New System.Drawing.Point(8, 132)
        Me.mrs合計.MaxMRows = 1
        Me.mrs合計.Name = "mrs合計"
        Me.mrs合計.RowFooters.MaxMFooters = 1
        Me.mrs合計.RowHeaders.MaxMHeaders = 1
        Me.mrs合計.Size = New System.Drawing.Size(989, 58)
        Me.mrs合計.TabIndex = 35
        Me.mrs合計.Text = "MultiRowSheet1"
        '
        'txt基準日
        '
        Me.txt基準日.Enabled = False
        Me.txt基準日.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt基準日.Location = New System.Drawing.Point(164, 104)
        Me.txt基準日.MaxLength = 10
        Me.txt基準日.Name = "txt基準日"
        Me.txt基準日.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全て
        Me.txt基準日.NnsDecimal = 0
        Me.txt基準日.NnsDefault = ""
        Me.txt基準日.NnsErrValue = False
        Me.txt基準日.NnsExitCheck = True
        Me.txt基準日.NnsFormat = """0000/00/00"""
        Me.txt基準日.NnsMaxByte = 8
        Me.txt基準日.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt基準日.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt基準日.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角数字
        Me.txt基準日.NnsMsg = "入力は日付です。"
        Me.txt基準日.NnsNextFocus = True
        Me.txt基準日.NnsOnlyChar = ""
        Me.txt基準日.NnsSelAll = True
        Me.txt基準日.Nnsﾏｲﾅｽ = False
        Me.txt基準日.Size = New System.Drawing.Size(100, 23)
        Me.txt基準日.TabIndex = 37
        Me.txt基準日.Text = "0000/00/00"
        Me.txt基準日.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl基準日
        '
        Me.lbl基準日.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl基準日.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl基準日.Location = New System.Drawing.Point(8, 104)
        Me.lbl基準日.Name = "lbl基準日"
        Me.lbl基準日.Size = New System.Drawing.Size(150, 22)
        Me.lbl基準日.TabIndex = 36
        Me.lbl基準日.Text = "基準日："
        Me.lbl基準日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mrs明細
        '
        Me.mrs明細.ColumnHeaders.Highlight = False
        Me.mrs明細.Data = CType(resources.GetObject("mrs明細.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.mrs明細.Location = New System.Drawing.Point(12, 196)
        Me.mrs明細.MaxMRows = 1
        Me.mrs明細.Name = "mrs明細"
        Me.mrs明細.RowFooters.MaxMFooters = 1
        Me.mrs明細.RowHeaders.AllowResize = CType(1, GrapeCity.Win.ElTabelle.DirectionMode)
        Me.mrs明細.RowHeaders.MaxMHeaders = 1
        Me.mrs明細.Size = New System.Drawing.Size(989, 412)
        Me.mrs明細.TabIndex = 38
        Me.mrs明細.Text = "MultiRowSheet1"
        '
        'Frm店間移動設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.mrs明細)
        Me.Controls.Add(Me.txt基準日)
        Me.Controls.Add(Me.lbl基準日)
        Me.Controls.Add(Me.mrs合計)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm店間移動設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SK5104A 店間移動設定"
        CType(Me.mrs合計, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mrs明細, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents mrs合計 As GrapeCity.Win.ElTabelle.MultiRowSheet
    Friend WithEvents txt基準日 As NnsTextBox.NnsTextBox
    Friend WithEvents lbl基準日 As System.Windows.Forms.Label
    Friend WithEvents mrs明細 As GrapeCity.Win.ElTabelle.MultiRowSheet
End Class

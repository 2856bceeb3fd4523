'/ ===================================================================================
'   代用品：ファンクションキーパネル cntFkeyPanel の代わり
'   12 個のキー（見出しラベルとボタン）、メッセージ、プログレスバーを表示し、
'   キーまたはボタンの押下を cntFkey_Down イベントで画面へ渡す。
'/ ===================================================================================
Namespace cntFkeyPanel

    Public Class cntFkeyPanel
        Inherits UserControl

#Region "メンバー定義"
        Public Event cntFkey_Down(ByVal e As Integer)

        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPintPbar(1) As Integer
        Public mcntFPstrMsg As String = ""

        Private mlblMsg As New Label
        Private mpbrBar As New ProgressBar
        Private mlblKey(12) As Label
        Private mcmdKey(12) As Button
        Private mintOffset As Integer = 0
#End Region

#Region "コンストラクタ"
        Public Sub New()
            mlblMsg.SetBounds(4, 4, 600, 24)
            mpbrBar.SetBounds(610, 4, 400, 24)
            mpbrBar.Visible = False
            Controls.Add(mlblMsg)
            Controls.Add(mpbrBar)

            For I As Integer = 1 To 12
                mlblKey(I) = New Label With {.TextAlign = ContentAlignment.MiddleCenter, .BorderStyle = BorderStyle.Fixed3D}
                mcmdKey(I) = New Button With {.Tag = I, .TabStop = False, .Visible = False}
                mlblKey(I).SetBounds(4 + (I - 1) * 84, 36, 80, 18)
                mcmdKey(I).SetBounds(4 + (I - 1) * 84, 56, 80, 36)
                mlblKey(I).Visible = False
                AddHandler mcmdKey(I).Click, AddressOf cmdKey_Click
                Controls.Add(mlblKey(I))
                Controls.Add(mcmdKey(I))
            Next
        End Sub
#End Region

#Region "公開処理"
        '/ ===================================================================================
        '   機能：表示内容の初期化
        '/ ===================================================================================
        Public Sub mcntFP_Init()
            Array.Clear(mcntFPintF_FUNC, 0, mcntFPintF_FUNC.Length)
            Array.Clear(mcntFPstrL_NAME, 0, mcntFPstrL_NAME.Length)
            Array.Clear(mcntFPstrB_NAME, 0, mcntFPstrB_NAME.Length)
            Array.Clear(mcntFPcolBColor, 0, mcntFPcolBColor.Length)
            Array.Clear(mcntFPcolFColor, 0, mcntFPcolFColor.Length)
            Array.Clear(mcntFPintPbar, 0, mcntFPintPbar.Length)
            mcntFPstrMsg = ""
        End Sub

        '/ ===================================================================================
        '   機能：表示（1:F1～F12、2:F13～F24、5:メッセージ、6:プログレスバー）
        '/ ===================================================================================
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintOffset = (intMode - 1) * 12
                    For I As Integer = 1 To 12
                        Dim intNo As Integer = mintOffset + I
                        mlblKey(I).Text = mcntFPstrL_NAME(intNo)
                        mcmdKey(I).Text = mcntFPstrB_NAME(intNo)
                        mcmdKey(I).BackColor = mcntFPcolBColor(intNo)
                        mcmdKey(I).ForeColor = mcntFPcolFColor(intNo)
                        mlblKey(I).Visible = mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intNo)
                        mcmdKey(I).Visible = mlblKey(I).Visible
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbrBar.Maximum = mcntFPintPbar(0)
                    mpbrBar.Value = mcntFPintPbar(1)
                    mpbrBar.Visible = True
            End Select
        End Sub

        '/ ===================================================================================
        '   機能：キー押下の判定　表示中のキーなら cntFkey_Down を発生させる
        '/ ===================================================================================
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If mcntFPintF_FUNC(0) And mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub
#End Region

#Region "ボタン押下"
        Private Sub cmdKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(mintOffset + CInt(CType(sender, Button).Tag))
        End Sub
#End Region

    End Class

End Namespace

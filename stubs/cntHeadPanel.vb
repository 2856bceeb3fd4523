'/ ===================================================================================
'   代用品：ヘッダパネル cntHaedPanel.cntHeadPanel の代わり
'   mcntHP_NAME(0) を画面タイトル、1～9 をヘッダ項目として表示する。
'/ ===================================================================================
Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

#Region "メンバー定義"
        Public mcntHP_NAME(9) As String
        Private mlblName(9) As Label
#End Region

#Region "コンストラクタ"
        Public Sub New()
            For I As Integer = 0 To 9
                mlblName(I) = New Label With {.AutoSize = False}
                If I = 0 Then
                    mlblName(I).SetBounds(4, 4, 1000, 40)
                    mlblName(I).Font = New Font(Font.FontFamily, 18, FontStyle.Bold)
                    mlblName(I).TextAlign = ContentAlignment.MiddleCenter
                Else
                    mlblName(I).SetBounds(4 + ((I - 1) Mod 5) * 200, 48 + ((I - 1) \ 5) * 24, 196, 22)
                End If
                Controls.Add(mlblName(I))
            Next
        End Sub
#End Region

#Region "公開処理"
        Public Sub mcntHP_Init()
            Array.Clear(mcntHP_NAME, 0, mcntHP_NAME.Length)
        End Sub

        Public Sub mcntHP_Disp()
            For I As Integer = 0 To 9
                mlblName(I).Text = mcntHP_NAME(I)
            Next
        End Sub
#End Region

    End Class

End Namespace

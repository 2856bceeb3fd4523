'/ ===================================================================================
'   代用品：入力制御テキストボックス NnsTextBox の代わり
'   画面の NnsTextBox はすべて表示用（TabStop なし・使用不可）で、コードは Text だけを
'   読み書きするため、Nns～ プロパティは値を保持するだけで動作を持たない。
'/ ===================================================================================
Namespace NnsTextBox

    Public Class NnsTextBox
        Inherits TextBox

#Region "列挙型定義"
        Public Enum CHAR_MODE
            All文字
            全て
        End Enum

        Public Enum USE_MODE
            Int
            半角数字
        End Enum
#End Region

#Region "プロパティ定義"
        Public Property NnsCharMode As CHAR_MODE
        Public Property NnsMode As USE_MODE
        Public Property NnsDecimal As Integer
        Public Property NnsDefault As String
        Public Property NnsErrValue As Boolean
        Public Property NnsExitCheck As Boolean
        Public Property NnsFormat As String
        Public Property NnsMaxByte As Integer
        Public Property NnsMaxValue As Decimal
        Public Property NnsMinValue As Decimal
        Public Property NnsMsg As String
        Public Property NnsNextFocus As Boolean
        Public Property NnsOnlyChar As String
        Public Property NnsSelAll As Boolean
        Public Property Nnsﾏｲﾅｽ As Boolean
#End Region

    End Class

End Namespace

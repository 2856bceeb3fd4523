'/ ===================================================================================
'   代用品：日付管理クラス Cls日付管理 の代わり
'   週開始曜日・期首月・締日から、基準日を含む週と締め月、期首年月と締め年月を求める。
'/ ===================================================================================
Public Class Cls日付管理

#Region "メンバー定義"
    Public mint週開始 As Integer      '0:日曜～6:土曜
    Public mint期首 As Integer        '期首月
    Public mint締日 As Integer        '0・31:月末
    Public mintStartDate As Integer
    Public mintEndDate As Integer

    Public mintStart週日付 As Integer
    Public mintEnd週日付 As Integer
    Public mintStart月日付 As Integer
    Public mintEnd月日付 As Integer
    Public mintStart年月 As Integer
    Public mintEnd年月 As Integer
#End Region

#Region "範囲取得"
    '/ ===================================================================================
    '   機能：mintStartDate を含む週（週開始から 7 日）と締め月（前回締日の翌日～締日）
    '/ ===================================================================================
    Public Function Fnc日付範囲取得() As Boolean
        Dim dtmDate As Date = FncDate(mintStartDate)
        Dim dtmWeek As Date = dtmDate.AddDays(-((dtmDate.DayOfWeek - mint週開始 + 7) Mod 7))
        Dim dtmEnd As Date = Fnc締め月末(dtmDate)
        Dim dtmPrev As Date = dtmEnd.AddMonths(-1)

        mintStart週日付 = FncInt(dtmWeek)
        mintEnd週日付 = FncInt(dtmWeek.AddDays(6))
        mintStart月日付 = FncInt(Fnc締日(dtmPrev.Year, dtmPrev.Month).AddDays(1))
        mintEnd月日付 = FncInt(dtmEnd)
        Return True
    End Function

    '/ ===================================================================================
    '   機能：期首年月と mintEndDate の締め年月（yyyyMM）
    '/ ===================================================================================
    Public Function Fnc年月範囲取得() As Boolean
        Dim dtmEnd As Date = Fnc締め月末(FncDate(mintEndDate))

        mintEnd年月 = dtmEnd.Year * 100 + dtmEnd.Month
        mintStart年月 = (dtmEnd.Year - If(dtmEnd.Month < mint期首, 1, 0)) * 100 + mint期首
        Return True
    End Function
#End Region

#Region "共通処理"
    Private Function FncDate(ByVal intDate As Integer) As Date
        Return New Date(intDate \ 10000, intDate \ 100 Mod 100, intDate Mod 100)
    End Function

    Private Function FncInt(ByVal dtmDate As Date) As Integer
        Return CInt(Format(dtmDate, "yyyyMMdd"))
    End Function

    '/ 年月の締日
    Private Function Fnc締日(ByVal intYear As Integer, ByVal intMonth As Integer) As Date
        Dim intDays As Integer = Date.DaysInMonth(intYear, intMonth)
        Return New Date(intYear, intMonth, If(mint締日 = 0 Or mint締日 > intDays, intDays, mint締日))
    End Function

    '/ 日付を含む締め月の締日
    Private Function Fnc締め月末(ByVal dtmDate As Date) As Date
        Dim dtmEnd As Date = Fnc締日(dtmDate.Year, dtmDate.Month)
        If dtmDate > dtmEnd Then
            Dim dtmNext As Date = dtmDate.AddMonths(1)
            dtmEnd = Fnc締日(dtmNext.Year, dtmNext.Month)
        End If
        Return dtmEnd
    End Function
#End Region

End Class

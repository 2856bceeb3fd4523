''' <summary>
''' Checks the detail sheet built for product row 0: totals and per-store rows for periods 1 to 3, a
''' message and close for a product with no details, reuse of the earlier fetch when the same
''' product is reopened, and an aggregation failure.
''' </summary>
Public Class T02_明細取得Test

    '/ 基準日 2026/12/10（木）、週は日曜から、締日 20 の月は 11/21～12/20
    <Theory>
    <InlineData(1, "2 1 0 0")>
    <InlineData(2, "3 2 1 0")>
    <InlineData(3, "4 3 1 2")>
    Public Sub 期間の売上と在庫を店舗とカラーサイズごとに(ByVal intPeriod As Integer, ByVal strTTL売上 As String)
        Dim objUser As New Cls操作
        objUser.商品選択(0, intPeriod).画面(Of Frm店間移動設定)(
            Sub(f)
                Dim mrs = f.mrs明細
                Assert.Equal({"TTL", "本店", "駅前店", "北口店", "南口店", "通販"}, Enumerable.Range(0, 6).Select(Function(r) CStr(mrs(r, "TITLE").Value)))
                Assert.Equal({"白", "Ｍ"}, {mrs.Template.ColumnHeaders(1, 0).Caption, mrs.Template.ColumnHeaders(1, 1).Caption})
                Assert.Equal(strTTL売上, String.Join(" ", {"U_01", "U_02", "U_03", "U_04"}.Select(Function(k) Cls操作.値(mrs, 0, k))))
                Assert.Equal(16D, Cls操作.値(mrs, 0, "Z_01"))
                Assert.Equal({2D, 5D}, {Cls操作.値(mrs, 1, "U_01"), Cls操作.値(mrs, 1, "Z_01")})
                For Each strKey As String In {"U_01", "Z_01", "U_04", "Z_04"}
                    ' The TTL row must equal the sum of the five store rows for each checked
                    ' column.
                    Assert.Equal(Cls操作.値(mrs, 0, strKey), Enumerable.Range(1, 5).Sum(Function(r) Cls操作.値(mrs, r, strKey)))
                Next
                Assert.Equal({Color.PaleGreen, Color.Cyan}, {mrs.MRows(0).BackColor, mrs.MRows(5).BackColor})
            End Sub)
        objUser.実行()
    End Sub

    <Fact>
    Public Sub 明細のない商品はメッセージを出して閉じる()
        Dim objUser As New Cls操作
        objUser.商品選択(2) _
            .応答("移動設定対象データはありませんでした。", DialogResult.OK) _
            .画面(Of Frmプリント範囲)(Sub(f) Assert.Empty(Application.OpenForms.OfType(Of Frm店間移動設定)))
        objUser.実行()
    End Sub

    <Fact>
    Public Sub 同じ商品をもう一度開くと前回の取得を使う()
        Dim objUser As New Cls操作
        objUser.商品選択(0) _
            .画面(Of Frm店間移動設定)(Sub(f) Cls操作.キー(f, Keys.F1)) _
            .画面(Of Frmプリント範囲)(
                Sub(f)
                    ' ZAIKO is emptied between the two openings, so a Z_01 of 5 afterwards shows
                    ' the figures were not read again.
                    objUser.DB変更(Sub(ds) ds.Tables("ZAIKO").Clear())
                    Cls操作.ダブルクリック(f.dgv商品, 0)
                End Sub) _
            .画面(Of Frm店間移動設定)(Sub(f) Assert.Equal(5D, Cls操作.値(f.mrs明細, 1, "Z_01")))
        objUser.実行()
    End Sub

    <Fact>
    Public Sub 読めない取得は明細を出さずF3も作り直さない()
        Dim objUser As New Cls操作
        ' Without URIAGE, the exception raised in Frm集計明細.sub集計 is caught there, which sets
        ' gblnCancel and shows the message that 応答 expects.
        objUser.DB変更(Sub(ds) ds.Tables.Remove("URIAGE"))
        objUser.商品選択(0) _
            .応答("集計できませんでした。", DialogResult.OK) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Assert.False(f.mrs明細.Visible)
                    Cls操作.キー(f, Keys.F3)
                    Assert.False(f.mrs明細.Visible)
                End Sub)
        objUser.実行()
    End Sub

End Class

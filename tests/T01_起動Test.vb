''' <summary>
''' Checks the start screen and the first look of the movement-setting screen, each test queuing its
''' screen steps on a Cls操作 and then running them. The start screen must list three products with
''' today's date, period 1 and five stores. Opening product row 0 must fill the totals row, the base
''' date and F-keys 1, 3, 11 and 12. Holding Shift hides the key buttons, releasing it shows four
''' captions, and F1 closes the screen back to the start screen.
''' </summary>
Public Class T01_起動Test

    <Fact>
    Public Sub 最初の画面は商品と本日と日と全店()
        Dim objUser As New Cls操作
        objUser.画面(Of Frmプリント範囲)(
            Sub(f)
                Assert.Equal({"A001", "B002", "C003"}, f.dgv商品.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("品番").Value)))
                Assert.Equal(Format(Today, "yyyy/MM/dd"), f.txt日付From.Text)
                Assert.True(f.rbn2_1.Checked)
                Assert.Equal(5, f.gFrm店舗選択.mintTenpo_Max)
                Assert.Equal({1, 2, 3, 4, 5}, f.gFrm店舗選択.mudtTENPO_SET.Select(Function(t) t.intCd))
            End Sub)
        objUser.実行()
    End Sub

    <Fact>
    Public Sub 商品を開くと合計行とFキー()
        Dim objUser As New Cls操作
        objUser.商品選択(0).画面(Of Frm店間移動設定)(
            Sub(f)
                Assert.Equal({"シャツ", "サンプル商事", "A001", "オックスフォードシャツ"},
                             {"部門", "メーカー", "品番", "名前"}.Select(Function(k) CStr(f.mrs合計(0, k).Value)))
                Assert.Equal({4900D, 8D, 10D, 49D}, {"上代", "仕入数", "売上数", "在庫数"}.Select(Function(k) CDec(f.mrs合計(0, k).Value)))
                ' Index 0 is left out, since the panel ANDs it with each key's own flag.
                Assert.Equal({1, 3, 11, 12}, Enumerable.Range(1, 24).Where(Function(n) f.CntFP.mcntFPintF_FUNC(n)))
                Assert.Equal("2026/12/10", f.txt基準日.Text)
            End Sub)
        objUser.実行()
    End Sub

    <Fact>
    Public Sub F1で閉じShiftで二段目()
        Dim objUser As New Cls操作
        Dim fncShown As Func(Of Frm店間移動設定, String()) =
            Function(f) f.CntFP.Controls.OfType(Of Button).Where(Function(b) b.Visible).Select(Function(b) b.Text).ToArray()
        objUser.商品選択(0) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Cls操作.キー(f, Keys.ShiftKey)
                    Assert.Empty(fncShown(f))
                    Cls操作.キー(f, Keys.ShiftKey, True)
                    Assert.Equal({"戻る", "中止", "配分印字", "実行"}, fncShown(f))
                    Cls操作.キー(f, Keys.F1)
                End Sub) _
            .画面(Of Frmプリント範囲)(Sub(f) Assert.Empty(Application.OpenForms.OfType(Of Frm店間移動設定)))
        objUser.実行()
    End Sub

End Class

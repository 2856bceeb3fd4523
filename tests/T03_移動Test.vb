''' <summary>
''' Checks moving stock out of a store through the Frm移動先設定 dialog, opened by clicking the detail
''' sheet. A click on row 1, column 3 opens the dialog. Counts committed row by row, plus one still
''' in edit when F12 is pressed, must come back as out, in and resulting figures in the sheet.
''' Over-stock entries, non-digit keys, F3 and F1 are checked next. The clicks that must not open
''' the dialog rely on SubTick failing any unplanned Frm移動先設定.
''' </summary>
Public Class T03_移動Test

    <Fact>
    Public Sub 移動出をクリックして移動先へ個数を設定する()
        Dim objUser As New Cls操作
        objUser.商品選択(0) _
            .画面(Of Frm店間移動設定)(Sub(f) Cls操作.クリック(f.mrs明細, 1, 3)) _
            .画面(Of Frm移動先設定)(
                Sub(d)
                    Assert.Equal({"駅前店", "北口店", "南口店", "通販"}, d.dgv移動先店舗.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                    Assert.Equal("5", d.txt移動元在庫.Text)
                    Cls操作.個数入力(d.dgv移動先店舗, 0, "3")
                    Cls操作.個数入力(d.dgv移動先店舗, 1, "1")
                    Assert.Equal("4", d.txt移動先合計.Text)
                    '/ 南口店へ 1 を打ったまま（編集中のまま）F12 を押す
                    d.dgv移動先店舗.BeginEdit(True)
                    d.dgv移動先店舗.EditingControl.Text = "1"
                    ' The pending 1 is counted with the committed 3 and 1, giving the out figure
                    ' of 5 asserted for row 1.
                    Cls操作.キー(d, Keys.F12)
                End Sub) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Assert.Equal({5D, 0D}, {Cls操作.値(f.mrs明細, 1, "O_01"), Cls操作.値(f.mrs明細, 1, "E_01")})
                    Assert.Equal({3D, 5D}, {Cls操作.値(f.mrs明細, 2, "I_01"), Cls操作.値(f.mrs明細, 2, "E_01")})
                    Assert.Equal({1D, 2D}, {Cls操作.値(f.mrs明細, 3, "I_01"), Cls操作.値(f.mrs明細, 3, "E_01")})
                    Assert.Equal(1D, Cls操作.値(f.mrs明細, 4, "I_01"))
                End Sub)
        objUser.実行()
    End Sub

    <Fact>
    Public Sub 移動先設定の入力チェックと中止と戻る()
        Dim objUser As New Cls操作
        objUser.商品選択(0) _
            .画面(Of Frm店間移動設定)(Sub(f) Cls操作.クリック(f.mrs明細, 1, 3)) _
            .画面(Of Frm移動先設定)(
                Sub(d)
                    Dim dgv As DataGridView = d.dgv移動先店舗
                    Cls操作.個数入力(dgv, 0, "3")
                    ' 3 + 9 exceeds the stock of 5, so a message box appears inside this step and
                    ' is met by the first 応答 queued after it; the 9 is refused, leaving the total
                    ' at 3 and the cell on row 1, and F12 below brings the second message.
                    Cls操作.個数入力(dgv, 1, "9")
                    Assert.Equal({"3", "1"}, {d.txt移動先合計.Text, CStr(dgv.CurrentCell.RowIndex)})
                    '/ 在庫数オーバーのまま F12 を押しても実行しない
                    Cls操作.キー(d, Keys.F12)
                    Assert.True(d.Visible And dgv.IsCurrentCellInEditMode)
                    dgv.EditingControl.Text = "2"
                    dgv.CurrentCell = dgv(2, 2)
                    Assert.Equal("5", d.txt移動先合計.Text)

                    dgv.BeginEdit(True)
                    Assert.Equal({True, False}, {Cls操作.打鍵(dgv.EditingControl, "a"c), Cls操作.打鍵(dgv.EditingControl, "7"c)})
                    '/ 打ったままの個数も F3 で 0 に戻る
                    dgv.EditingControl.Text = "1"
                    Cls操作.キー(d, Keys.F3)
                    Assert.Equal({"0", "0", "0", "0", "0"}, dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).Concat({d.txt移動先合計.Text}))
                    Cls操作.個数入力(dgv, 0, "1")
                    Cls操作.キー(d, Keys.F1)
                End Sub) _
            .応答("在庫数オーバー", DialogResult.OK) _
            .応答("在庫数オーバー", DialogResult.OK) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    ' After F1 the entered 1 reaches neither the out column nor the in column.
                    Assert.Equal({0D, 5D, 0D}, {Cls操作.値(f.mrs明細, 1, "O_01"), Cls操作.値(f.mrs明細, 1, "E_01"), Cls操作.値(f.mrs明細, 2, "I_01")})
                    Assert.Equal(41, CInt(gFncDB_Read().Tables("SEQ").Rows(0)("NO")))
                End Sub)
        objUser.実行()
    End Sub

    '/ 移動出以外の列、TTL 行、BUKACD 1 の店（通販）、前在庫のない組（南口店の紺Ｌ）
    <Fact>
    Public Sub 移動先設定を開かないクリック()
        Dim objUser As New Cls操作
        objUser.商品選択(0).画面(Of Frm店間移動設定)(
            Sub(f)
                Assert.Equal(0D, Cls操作.値(f.mrs明細, 4, "Z_04"))
                For Each intCell As Integer() In {({1, 2}), ({0, 3}), ({5, 3}), ({4, 18})}
                    Cls操作.クリック(f.mrs明細, intCell(0), intCell(1))
                Next
            End Sub)
        objUser.実行()
    End Sub

End Class

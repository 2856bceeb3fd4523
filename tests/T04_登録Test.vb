''' <summary>
''' Tests registering transfer (分配) data from the inter-store transfer screen with a scripted Cls操作
''' session. Screen callbacks and dialog answers are queued first and replayed only when 実行 runs, so
''' the assertions inside the lambdas run while the form is open. Three tests share the 3 + 1 split
''' in Fnc移動, and FncBUNPAI rereads the BUNPAI table after a key press.
''' </summary>
Public Class T04_登録Test

    '/ 本店の白Ｍ（前在庫 5）から駅前店へ 3、北口店へ 1 を移動する
    Private Shared Function Fnc移動(ByVal objUser As Cls操作) As Cls操作
        Return objUser _
            .画面(Of Frm店間移動設定)(Sub(f) Cls操作.クリック(f.mrs明細, 1, 3)) _
            .画面(Of Frm移動先設定)(
                Sub(d)
                    ' Row 0 of the destination grid gets 3 and row 1 gets 1, and F12 confirms the
                    ' split.
                    Cls操作.個数入力(d.dgv移動先店舗, 0, "3")
                    Cls操作.個数入力(d.dgv移動先店舗, 1, "1")
                    Cls操作.キー(d, Keys.F12)
                End Sub)
    End Function

    Private Shared Function FncBUNPAI() As DataRow()
        ' Reads the database again on each call, so it sees rows written since the last read.
        Return gFncDB_Read().Tables("BUNPAI").Select()
    End Function

    <Fact>
    Public Sub F3で移動を取り消し取得時の明細に戻す()
        Dim objUser As New Cls操作
        Fnc移動(objUser.商品選択(0)) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Cls操作.キー(f, Keys.F3)
                    ' With i \ 2, keys 0–1 read row 1 and keys 2–3 read row 2, so O_01 and E_01
                    ' come from row 1 and I_01 and E_01 from row 2.
                    Assert.Equal({0D, 5D, 0D, 2D}, {"O_01", "E_01", "I_01", "E_01"}.Select(Function(k, i) Cls操作.値(f.mrs明細, 1 + i \ 2, k)))
                    Cls操作.キー(f, Keys.F12)
                    ' After F3 nothing is pending, so F12 writes no rows even when the answer is
                    ' Yes.
                    Assert.Empty(FncBUNPAI())
                End Sub) _
            .応答("分配データを登録します。", DialogResult.Yes)
        objUser.実行()
    End Sub

    <Fact>
    Public Sub F12で分配データを登録する()
        Dim objUser As New Cls操作
        Fnc移動(objUser.商品選択(0)) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Cls操作.キー(f, Keys.F12)
                    Assert.Empty(FncBUNPAI())
                End Sub) _
            .応答("よろしいですか？（印字はＦ11）", DialogResult.No)
        Fnc移動(objUser) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Cls操作.キー(f, Keys.F12)
                    Dim intSEQ As Integer = CInt(gFncDB_Read().Tables("SEQ").Rows(0)("NO"))
                    ' Each confirmed split took a slip number, so the count ends at 43.
                    Assert.Equal(43, intSEQ)
                    '/ No と答えた 1 回目の移動（伝票 42）も残っていて、ともに登録される
                    Assert.Equal({"1 4 1 42 0 1 A001 1 1 4901234000111 2 3 1 SK5104A", "1 4 1 42 0 2 A001 1 1 4901234000111 3 1 1 SK5104A",
                                  "1 4 1 43 0 1 A001 1 1 4901234000111 2 3 1 SK5104A", "1 4 1 43 0 2 A001 1 1 4901234000111 3 1 1 SK5104A"},
                                 FncBUNPAI().Select(Function(r) String.Join(" ", r.ItemArray.Where(Function(v, i) i <> 3 And i <> 13))))
                    Assert.Equal(CInt(Format(Today, "yyyyMMdd")), CInt(FncBUNPAI()(0)("SDATE")))
                End Sub) _
            .応答("分配データを登録します。", DialogResult.Yes)
        objUser.実行()
    End Sub

    '/ 同じ伝票・行があるため、2 行目（北口店へ 1）だけが登録できない
    <Fact>
    Public Sub 登録できなければ明細はそのまま()
        Dim objUser As New Cls操作
        objUser.DB変更(Sub(ds) ds.Tables("BUNPAI").Rows.Add(1, 4, 1, CInt(Format(Today, "yyyyMMdd")), 42, 0, 2, "A001", 1, 1, 0, 3, 1, 0, 1, "SK5104A"))
        Fnc移動(objUser.商品選択(0)) _
            .画面(Of Frm店間移動設定)(
                Sub(f)
                    Cls操作.キー(f, Keys.F12)
                    Assert.Equal({"2 0", "1 4901234000111"}, FncBUNPAI().Select(Function(r) r("GYO") & " " & r("JAN")))
                    ' 4 is the 3 + 1 moved and 1 is the 5 − 4 left, so the split is still shown.
                    Assert.Equal({4D, 1D}, {Cls操作.値(f.mrs明細, 1, "O_01"), Cls操作.値(f.mrs明細, 1, "E_01")})
                    '/ 妨げの行を消して F12 をやり直すと、残りの行が登録される
                    objUser.DB変更(Sub(ds) ds.Tables("BUNPAI").Rows(0).Delete())
                    Cls操作.キー(f, Keys.F12)
                    Assert.Equal({"1 4901234000111", "2 4901234000111"}, FncBUNPAI().Select(Function(r) r("GYO") & " " & r("JAN")))
                End Sub) _
            .応答("分配データを登録します。", DialogResult.Yes) _
            .応答("分配データを登録します。", DialogResult.Yes)
        objUser.実行()
    End Sub

    '/ F11 は Application.StartupPath の SK5009.exe を起動する。テストではそこがテストホストの
    '/ フォルダになるため、テストの間だけ SK5009.exe を置く。
    <Fact>
    Public Sub F11でSK5009が登録済みの分配データを印字する()
        Dim objUser As New Cls操作
        Dim strExe As String = Path.Combine(Application.StartupPath, "SK5009.exe")
        objUser.DB変更(Sub(ds) ds.Tables("BUNPAI").Rows.Add(1, 4, 1, 20261210, 7, 0, 1, "A001", 2, 1, 4901234000121, 3, 2, 0, 1, "SK5104A"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SK5009.exe"), strExe, True)
        ' Finally removes the copied exe even when the run fails.
        Try
            objUser.商品選択(0).画面(Of Frm店間移動設定)(Sub(f) Cls操作.キー(f, Keys.F11))
            objUser.実行()
        Finally
            File.Delete(strExe)
        End Try
        Assert.Equal({"7" & vbTab & "1" & vbTab & "1" & vbTab & "3" & vbTab & "A001" & vbTab & "2" & vbTab & "1" & vbTab & "4901234000121" & vbTab & "2"},
                     File.ReadAllLines(Path.Combine(objUser.mstrDir, "SK5009.txt")))
    End Sub

End Class

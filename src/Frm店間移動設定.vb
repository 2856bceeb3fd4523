' Lets the user plan store-to-store moves of one item's colour/size stock and register them as
' distribution lines. On Shown, the item's total row is filled from gSelRow. Fnc明細取得_Sub then runs
' two passes through gFrm集計明細 into gdtb店移動: sales over the chosen period, then stock at the base
' date. That table is keyed by store, colour and size, and store 0 holds the all-store sum.
' Sub明細表示_main pivots it into gdtb店明細, with one row per store and five columns per colour/size
' group, and writes it to mrs明細. Clicking a 移動出 cell opens Frm移動先設定; accepted moves update gdtb店明細
' and queue rows in mdtb分配, which F12 registers through gobjBunpai and F3 discards.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

Public Class Frm店間移動設定
    ''' <summary>
    ''' Checked only in Shown: True skips SubMrs合計_Set and Sub合計表示.
    ''' </summary>
    Public blnCutFlag As Boolean = False 'データなし等のリターン用フラグ

    ''' <summary>
    ''' Each value is the F-key number that KeyDown produces, so F終了 is F1, F中止 F3, F配分印字 F11 and
    ''' F実行 F12.
    ''' </summary>
    Private Const F終了 As Integer = 1
    Private Const F中止 As Integer = 3
    Private Const F配分印字 As Integer = 11
    Private Const F実行 As Integer = 12

    ''' <summary>
    ''' Editor taken from the template's cell (1,0) in subMrs明細_Init and reused for every added
    ''' group column.
    ''' </summary>
    Private mobjEditor As GridEditor
    ''' <summary>
    ''' Working copy of mrs明細.Template; it is edited and then assigned back so the grid picks up the
    ''' new columns.
    ''' </summary>
    Private mobjTemplate As New Template
    ''' <summary>
    ''' Set by Sub合計表示, or by the caller when blnCutFlag is True. Used as the fetch filter, as the
    ''' cache key in Fnc明細取得_Main and as HINBAN of queued lines.
    ''' </summary>
    Public mintMaker As Integer
    Public mstrHINBAN As String
    ''' <summary>
    ''' Number of colour/size groups built so far, and also the group that Sub明細_Sub writes into;
    ''' this is why gdtb店移動 must be sorted by COLOR, SIZE.
    ''' </summary>
    Private mintYoko_CO As Integer = 0
    ''' <summary>
    ''' Sums of the colour and size codes seen; they are only tested against zero to hide an empty
    ''' header row.
    ''' </summary>
    Private mintColor_Co As Integer = 0
    Private mintSize_Co As Integer = 0


    ''' <summary>
    ''' Moves accepted but not yet registered, one row per destination store; cleared after
    ''' registration or on F1/F3.
    ''' </summary>
    Private mdtb分配 As New DataTable
    ''' <summary>
    ''' Set to False after a cancelled fetch, so F3 then does not redraw the grid.
    ''' </summary>
    Private mblnDataGet As Boolean = True

    ''' <summary>
    ''' Position of the last clicked cell; the row index is also the row index in gdtb店TENPO and
    ''' gdtb店明細.
    ''' </summary>
    Private mintROW As Integer
    Private mintCOL As Integer
    ''' <summary>
    ''' Zero-based colour/size group of the clicked column, used as the row index into gdtb店COLOR.
    ''' </summary>
    Private mintYoko As Integer

    ''' <summary>
    ''' Context of the clicked cell (source store, colour, size and their names). It is handed to
    ''' Frm移動先設定 and reused by Submdtb分配_Insert for every queued line.
    ''' </summary>
    Private mintTenpo As Integer
    Private mstrTenpoNm As String
    Private mintColor As Integer
    Private mstrColorNm As String
    Private mintSize As Integer
    Private mstrSizeNm As String

    ''' <summary>
    ''' Quantity read from the clicked store's 前在庫 column; the move dialog opens only when it is
    ''' above zero.
    ''' </summary>
    Private mdecOutKosu As Decimal

#Region "フォームコントロール・イベント"
    ''' <summary>
    ''' F1 to F24 become function numbers 1 to 24, matching the F constants.
    ''' Holding Shift switches the panel to display 2, and KeyUp restores 1. The form sees the keys
    ''' first because KeyPreview is on.
    ''' </summary>
    Private Sub Frm店間移動_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(2)
        ElseIf e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            ' Example: F12 gives 12 - 1 + 1 = 12, which reaches CntFP_cntFkey_Down as F実行.
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        End If
    End Sub
    '----------------------------------------------------------------------------------
    '　機能：キーアップイベント
    '　引数：sender,e                       ：コントロール情報
    '　備考：ファンクションボタン表示の為、KeyDownイベントで対応
    '----------------------------------------------------------------------------------
    Private Sub Frm店間移動_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        'ｼﾌﾄｷｰを離した際にファンクションボタンを元に戻す
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(1)
        End If
        'ｷｰイベント発生パネルの設定
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Hides the detail grid until Sub明細表示_main has built it. Also binds Enter to a single grid key
    ''' action and prepares the empty pending table.
    ''' </summary>
    Private Sub Frm店間移動設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'スプレッドの設定
        mrs明細.Visible = False

        Dim intKeyActions(0) As MKeyAction

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        intKeyActions(0) = CType(15, MKeyAction)

        mrs明細.Shortcuts.Add(Keys.Enter, intKeyActions)
        '分配データ格納テーブル作成
        Submdtb分配_New_Set()

    End Sub
    ''' <summary>
    ''' Runs after Load: sets the header and F-key panels, then fills the totals and the detail
    ''' grid. The wait cursor stays until the fetch dialogs have finished.
    ''' </summary>
    Private Sub Frm店間移動_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        'ヘッダパネル処理
        CntHP.mcntHP_Init()

        CntHP.mcntHP_NAME(0) = "店間ＳＫＵ移動設定"

        ' Header items 1 to 9 are copied from the range form's header panel; item 0 is this
        ' screen's own title.
        For I As Integer = 1 To 9
            CntHP.mcntHP_NAME(I) = ModSK5104AA_Main.gFrmプリント範囲.CntHP.mcntHP_NAME(I)
        Next

        CntHP.mcntHP_Disp()

        'Ｆキーパネルの表示・非表示とツールチップの設定
        CntFP.mcntFP_Init()

        CntFP.mcntFPintF_FUNC(0) = True

        CntFP.mcntFPintF_FUNC(F終了) = True
        CntFP.mcntFPstrL_NAME(F終了) = "F" & F終了
        CntFP.mcntFPstrB_NAME(F終了) = "戻る"
        CntFP.mcntFPcolBColor(F終了) = System.Drawing.Color.LightCoral
        CntFP.mcntFPcolFColor(F終了) = System.Drawing.Color.Black

        CntFP.mcntFPintF_FUNC(F中止) = True
        CntFP.mcntFPstrL_NAME(F中止) = "F" & F中止
        CntFP.mcntFPstrB_NAME(F中止) = "中止"
        CntFP.mcntFPcolBColor(F中止) = System.Drawing.Color.LightPink
        CntFP.mcntFPcolFColor(F中止) = System.Drawing.Color.Red

        CntFP.mcntFPintF_FUNC(F配分印字) = True
        CntFP.mcntFPstrL_NAME(F配分印字) = "F" & F配分印字
        CntFP.mcntFPstrB_NAME(F配分印字) = "配分印字"
        CntFP.mcntFPcolBColor(F配分印字) = System.Drawing.Color.BlanchedAlmond
        CntFP.mcntFPcolFColor(F配分印字) = System.Drawing.Color.Orange

        CntFP.mcntFPintF_FUNC(F実行) = True
        CntFP.mcntFPstrL_NAME(F実行) = "F" & F実行
        CntFP.mcntFPstrB_NAME(F実行) = "実行"
        CntFP.mcntFPcolBColor(F実行) = System.Drawing.Color.White
        CntFP.mcntFPcolFColor(F実行) = System.Drawing.Color.Black

        CntFP.cntsubFP_Disp(1)

        ' The base date shown is the range form's From date, the same text later parsed into
        ' gintMainDate.
        txt基準日.Text = gFrmプリント範囲.txt日付From.Text
        ' Sub合計表示 sets mintMaker and mstrHINBAN, which Sub明細_main reads, so it must run first.
        ' When blnCutFlag is set, those public fields must already hold values.
        If Not (blnCutFlag) Then
            '合計データ設定
            SubMrs合計_Set()

            'グリッド部　合計データ表示
            Sub合計表示()
        End If

        ' Fetches the data or reuses the cached data, then draws the grid; it may close the form
        ' when nothing is found.
        Sub明細_main()

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sets widths and captions of the 18 columns of the one-row total grid; Sub合計表示 fills the same
    ''' columns by key.
    ''' </summary>
    Private Sub SubMrs合計_Set()
        mrs合計.ColumnHeaders.SetColumnWidth(0, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(1, 150)
        mrs合計.ColumnHeaders.SetColumnWidth(2, 110)
        mrs合計.ColumnHeaders.SetColumnWidth(3, 180)
        mrs合計.ColumnHeaders.SetColumnWidth(4, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(5, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(6, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(7, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(8, 100)
        mrs合計.ColumnHeaders.SetColumnWidth(9, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(10, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(11, 100)
        mrs合計.ColumnHeaders.SetColumnWidth(12, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(13, 100)
        mrs合計.ColumnHeaders.SetColumnWidth(14, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(15, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(16, 80)
        mrs合計.ColumnHeaders.SetColumnWidth(17, 80)


        mrs合計.ColumnHeaders(0, 0).Value = "アイテム"
        mrs合計.ColumnHeaders(1, 0).Value = "ブランド"
        mrs合計.ColumnHeaders(2, 0).Value = "品番"
        mrs合計.ColumnHeaders(3, 0).Value = "商品名"
        mrs合計.ColumnHeaders(4, 0).Value = "上代"
        mrs合計.ColumnHeaders(5, 0).Value = "仕入数"
        mrs合計.ColumnHeaders(6, 0).Value = "売上数"
        mrs合計.ColumnHeaders(7, 0).Value = "在庫数"
        mrs合計.ColumnHeaders(8, 0).Value = "仕入返品数"
        mrs合計.ColumnHeaders(9, 0).Value = "下代率"
        mrs合計.ColumnHeaders(10, 0).Value = "在庫日数"
        mrs合計.ColumnHeaders(11, 0).Value = "売上ロス"
        mrs合計.ColumnHeaders(12, 0).Value = "粗利率"
        mrs合計.ColumnHeaders(13, 0).Value = "仕入金額"
        mrs合計.ColumnHeaders(14, 0).Value = "売上金額"
        mrs合計.ColumnHeaders(15, 0).Value = "粗利金額"
        mrs合計.ColumnHeaders(16, 0).Value = "回転(日)"
        mrs合計.ColumnHeaders(17, 0).Value = "消化率"

    End Sub
    ''' <summary>
    ''' Copies the row chosen on the previous screen (gSelRow) into the total grid, turning
    ''' department and maker codes into names.
    ''' </summary>
    Private Sub Sub合計表示()


        Dim dRow As DataRow

        dRow = gSelRow

        mrs合計(0, "部門").Value = gFncBUMON_Nm_Get(CInt(dRow("部門")))
        mrs合計(0, "メーカー").Value = gFncMAKER_Nm_Get(CInt(dRow("メーカー")))
        mrs合計(0, "品番").Value = CStr(dRow("品番"))
        mrs合計(0, "名前").Value = CStr(dRow("名前"))
        mrs合計(0, "上代").Value = CDec(dRow("上代"))
        mrs合計(0, "仕入数").Value = CDec(dRow("仕入数"))
        mrs合計(0, "売上数").Value = CDec(dRow("売上数"))
        mrs合計(0, "在庫数").Value = CDec(dRow("在庫数"))
        mrs合計(0, "仕入返品数").Value = CDec(dRow("仕入返品数"))
        mrs合計(0, "下代率").Value = CDec(dRow("下代率"))
        mrs合計(0, "在庫日数").Value = CDec(dRow("在庫日数"))
        mrs合計(0, "売上ロス").Value = CDec(dRow("売上ロス"))
        mrs合計(0, "粗利率").Value = CDec(dRow("粗利率"))
        mrs合計(0, "仕入金額").Value = CDec(dRow("仕入金額"))
        mrs合計(0, "売上金額").Value = CDec(dRow("売上金額"))
        mrs合計(0, "粗利金額").Value = CDec(dRow("粗利金額"))
        ' The key 回転点数 sits under the caption 回転(日).
        mrs合計(0, "回転点数").Value = CDec(dRow("回転点数"))
        mrs合計(0, "消化率").Value = CDec(dRow("消化率"))
        ' These two values decide whether Fnc明細取得_Main fetches again.
        mintMaker = CInt(dRow("メーカー"))
        mstrHINBAN = CStr(dRow("品番"))

    End Sub
    ''' <summary>
    ''' Handles F-key presses from the panel, with a wait cursor during the work and focus returned
    ''' to the grid afterwards.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Select Case e
            Case F終了
                ' Pending moves are dropped on exit without being registered.
                Me.Close()
                mdtb分配.Clear()
            Case F中止
                ' Abandons unregistered moves. The grid is rebuilt from gdtb店移動, which moves never
                ' change, so 移動出, 移動入 and 後在庫 go back to their fetched values.
                If mblnDataGet = True Then
                    Sub明細表示_main()
                End If
                mdtb分配.Clear()
            Case F実行
                ' Message 157 is read with F配分印字 as its parameter and shown as a yes/no
                ' confirmation.
                gobjCommDB.FncGET_MSG(157, F配分印字)
                If MsgBox(gobjCommDB.mstrMsg_1 & gobjCommDB.mstrMsg_2, vbYesNo, "確認") = vbYes Then
                    ' On failure the registered rows have already been removed from mdtb分配, so the
                    ' rest stay pending and the grid is left as it is.
                    If Fnc分配データ_Insert() = True Then
                        mdtb分配.Clear()
                        ' After success the grid is rebuilt from gdtb店移動, so the registered moves
                        ' no longer show in 移動出/移動入.
                        Sub明細表示_main()
                    End If
                End If
            Case F配分印字
                ' Runs the print program from the application folder and waits for it to exit
                ' before focus returns to the grid.
                Shell(Application.StartupPath & "\SK5009.exe", AppWinStyle.NormalFocus, True)
        End Select
        mrs明細.Focus()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        e = 0
    End Sub
    ''' <summary>
    ''' Calls fnc分配_新規 once per pending row, one line each time. It stops at the first False and
    ''' returns False, leaving pending only the rows not yet registered. sub分配_Clear_All runs every
    ''' time so no values carry over from the previous row.
    ''' </summary>
    Private Function Fnc分配データ_Insert() As Boolean

        Fnc分配データ_Insert = True

        Dim dRow As DataRow

        With gobjBunpai

            For I As Integer = 0 To mdtb分配.Rows.Count - 1

                dRow = mdtb分配.Rows(I)
                .sub分配_Clear_All()

                ' Each call registers exactly one line, in slot 0; mintMGYO and mintPRDATE are
                ' always 0 here.
                .mintBUNPAI_Max = 1
                .mintKAISYA = gintIni会社
                .mintBFLAG = 4

                .mudtBUNPAI(0).mintTENPO = CInt(dRow("TENPO"))
                .mintSDATE = CInt(dRow("SDATE"))
                .mintDENP = CInt(dRow("DENP"))
                .mudtBUNPAI(0).mintMGYO = 0
                .mudtBUNPAI(0).mintGYO = CInt(dRow("GYO"))
                .mudtBUNPAI(0).mstrHINBAN = CStr(dRow("HINBAN"))
                .mudtBUNPAI(0).mintCOLONO = CInt(dRow("COLONO"))
                .mudtBUNPAI(0).mintSIZENO = CInt(dRow("SIZENO"))
                .mudtBUNPAI(0).mlngJAN = CLng(dRow("JAN"))
                .mudtBUNPAI(0).mintOUTTENPO = CInt(dRow("OUTTENPO"))
                .mudtBUNPAI(0).mintKOSU = CInt(dRow("KOSU"))
                .mudtBUNPAI(0).mintPRDATE = 0

                ' Terminal and program id are set again on every call, after sub分配_Clear_All.
                .mintTNMTNO = gintIni端末
                .mstrPGMID = gstrPGMID

                If .fnc分配_新規() = False Then
                    Fnc分配データ_Insert = False
                    '登録済みの行を除く
                    For J As Integer = 1 To I
                        mdtb分配.Rows.RemoveAt(0)
                    Next
                    Exit For
                End If

            Next

        End With
    End Function
#End Region

#Region "明細処理"
    ''' <summary>
    ''' Fetches the data, then shows it. An empty result closes the form after a message. A
    ''' cancelled fetch leaves mblnDataGet False so that F3 will not redraw.
    ''' </summary>
    Private Sub Sub明細_main()

        mblnDataGet = True

        If Fnc明細取得_Main() = True Then

            ' The count is checked even when Fnc明細取得_Main reused the cached table.
            If gdtb店移動.Rows.Count > 0 Then
                Call Sub明細表示_main()
            Else
                MsgBox("移動設定対象データはありませんでした。")
                Me.Close()
            End If
        Else
            mblnDataGet = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the move dialog only for a 移動出 cell on a store row whose BUKACD is 0. The TTL row (row
    ''' 0) and BUKACD 1 rows are ignored.
    ''' </summary>
    Private Sub mrs明細_CellClick(ByVal sender As System.Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles mrs明細.CellClick

        mintROW = e.Position.MRow
        mintCOL = e.Position.Column

        If mintROW > 0 Then
            ' Grid rows and gdtb店TENPO rows line up because both are built in NO order.
            Dim dRow2 As DataRow = gdtb店TENPO.Rows(mintROW)
            If CInt(dRow2("BUKACD")) = 0 Then

                mintTenpo = CInt(dRow2("CD"))
                mstrTenpoNm = CStr(dRow2("NAME"))


                ' Grid columns start at 1, five per group (売上, 前在庫, 移動出, 移動入, 後在庫), so 移動出 is at
                ' 3, 8, 13 and the test is (col + 2) Mod 5 = 0. Example: col 8 gives 10 Mod 5 = 0
                ' and mintYoko = 10 / 5 - 1 = 1, the second group.
                If (mintCOL - 3 + 5) Mod 5 = 0 Then
                    mintYoko = CInt((mintCOL - 3 + 5) / 5) - 1
                    Dim dRow As DataRow = gdtb店COLOR.Rows(mintYoko)
                    mintColor = CInt(dRow("COLOR"))
                    mstrColorNm = CStr(dRow("COLORNM"))
                    mintSize = CInt(dRow("SIZE"))
                    mstrSizeNm = CStr(dRow("SIZENM"))
                    ' gdtb店明細 has TITLE and a _00 group ahead of the displayed groups, so its
                    ' columns lie five to the right of the grid's. col + 4 therefore lands on the
                    ' group's Z_ (前在庫) column; for example, col 3 reads column 7, Z_01.
                    mdecOutKosu = CDec(gdtb店明細.Rows(mintROW).Item(mintCOL + 4))

                    If mdecOutKosu > 0 Then
                        ' The index passed is that 前在庫 column; Subgdtb店明細_UPDATE finds 移動出, 移動入
                        ' and 後在庫 at +1, +2 and +3 from it.
                        Sub移動先設定(mintCOL + 4)
                    End If

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens Frm移動先設定 modally with the clicked cell's context and the store table. When it reports
    ''' gblnOut_Flag, its mdtb移動 is applied and the grid values are rewritten while the grid is
    ''' hidden.
    ''' </summary>
    Private Sub Sub移動先設定(ByVal intCol As Integer)

        With New Frm移動先設定
            .gintRow = mintROW
            .gintCol = intCol
            .gintTenpo = mintTenpo
            .gstrTenpoNm = mstrTenpoNm
            .gintColor = mintColor
            .gstrColorNm = mstrColorNm
            .gintSize = mintSize
            .gstrSizeNm = mstrSizeNm
            .gdecOutKosu = mdecOutKosu
            .pmdtb店舗 = gdtb店TENPO

            .ShowDialog()

            If .gblnOut_Flag Then
                Subgdtb店明細_UPDATE(mintROW, intCol, .mdtb移動)
                ' Only values are rewritten here; the template and its columns stay as they are.
                mrs明細.Visible = False
                Call subMrs明細_Date_set()
                mrs明細.Visible = True
            End If
            .Dispose()
        End With
    End Sub
    ''' <summary>
    ''' Applies one dialog result. For each destination with KOSU above zero it queues a pending
    ''' line and moves the quantity from the source row to the destination row. Example with intCol
    ''' 7 (Z_01), source E_01 at 10 and 3 sent: source O_01 gains 3 and E_01 drops to 7, while
    ''' destination I_01 and E_01 each gain 3. The TTL row is not touched.
    ''' </summary>
    Private Sub Subgdtb店明細_UPDATE(ByVal intRow As Integer, ByVal intCol As Integer, _
                                    ByVal dtb移動 As DataTable)

        Dim dRow店 As DataRow
        Dim dRow, dRow移 As DataRow
        Dim intTenpoNo As Integer
        Dim intメモリ As Integer

        Dim intDenp As Integer
        Dim intkosu As Integer
        Dim intTenpo As Integer

        Dim objKEY(0) As Object

        dRow = gdtb店明細.Rows(intRow)

        ' One slip number per dialog result; every line queued here shares it and gets GYO 1, 2,
        ' ... in order of the positive rows.
        intDenp = Fnc移動連番取得()
        intメモリ = 0

        For I As Integer = 0 To dtb移動.Rows.Count - 1

            dRow移 = dtb移動.Rows(I)

            intTenpo = CInt(dRow移("CD"))
            intkosu = CInt(dRow移("KOSU"))


            If intkosu > 0 Then
                intメモリ = intメモリ + 1

                Call Submdtb分配_Insert(intDenp, intメモリ, intTenpo, intkosu)

                objKEY(0) = intTenpo

                dRow店 = gdtb店TENPO.Rows.Find(objKEY)
                ' A destination missing from gdtb店TENPO is still queued and still deducted from
                ' the source; only its own row is not increased.
                If dRow店 Is Nothing Then
                    '処理なし
                Else
                    intTenpoNo = CInt(dRow店("NO"))

                    '移動先店舗データ更新
                    dRow = gdtb店明細.Rows(intTenpoNo)
                    dRow(intCol + 2) = CDec(dRow(intCol + 2)) + intkosu
                    dRow(intCol + 3) = CDec(dRow(intCol + 3)) + intkosu
                End If

                '移動元店舗データ更新
                dRow = gdtb店明細.Rows(intRow)
                dRow(intCol + 1) = CDec(dRow(intCol + 1)) + intkosu
                dRow(intCol + 3) = CDec(dRow(intCol + 3)) - intkosu

            End If
        Next

    End Sub

    ''' <summary>
    ''' Asks gobjCommDB for the next move number and returns what it leaves in mintIdotzSEQ_999;
    ''' each call takes a new number.
    ''' </summary>
    Public Function Fnc移動連番取得() As Integer
        Fnc移動連番取得 = 0

        gobjCommDB.pfcGetIdotzSEQ_999()
        Fnc移動連番取得 = gobjCommDB.mintIdotzSEQ_999

    End Function
    ''' <summary>
    ''' Queues one line. TENPO is the clicked source store from mintTenpo, while the intTENPO
    ''' argument becomes OUTTENPO; colour, size and item come from the clicked cell.
    ''' </summary>
    Private Sub Submdtb分配_Insert(ByVal intDENP As Integer, _
                                    ByVal intGYO As Integer, ByVal intTENPO As Integer, _
                                    ByVal intkosu As Integer)

        Dim dRow As DataRow

        dRow = mdtb分配.NewRow
        dRow("TENPO") = mintTenpo

        ' Today's date as yyyyMMdd text, converted by the Integer column on assignment.
        dRow("SDATE") = Format(Now, "yyyyMMdd")
        dRow("DENP") = intDENP
        dRow("GYO") = intGYO
        dRow("HINBAN") = mstrHINBAN
        dRow("COLONO") = mintColor
        dRow("SIZENO") = mintSize
        ' The SKU code is looked up for the source store; 0 is stored when that store has no row
        ' for this colour and size.
        dRow("JAN") = FncSYOHN_GET(mintTenpo, mintColor, mintSize)

        dRow("OUTTENPO") = intTENPO
        dRow("KOSU") = intkosu

        mdtb分配.Rows.Add(dRow)

    End Sub
    ''' <summary>
    ''' Looks up SYOHN by the (TENPO, COLOR, SIZE) key of gdtb店移動, the same key subRowData_Syori_店移動
    ''' fills; returns 0 when no row matches.
    ''' </summary>
    Private Function FncSYOHN_GET(ByVal intTenpo As Integer, ByVal intColor As Integer, ByVal intSize As Integer) As Long

        FncSYOHN_GET = 0

        Dim objKEY(2) As Object

        Dim dRow As DataRow

        objKEY(0) = intTenpo
        objKEY(1) = intColor
        objKEY(2) = intSize

        dRow = gdtb店移動.Rows.Find(objKEY)
        If dRow Is Nothing Then
        Else
            FncSYOHN_GET = CLng(dRow("SYOHN"))
        End If

    End Function
    ''' <summary>
    ''' Clears the pending rows but defines the ten columns only on the first call, so calling it
    ''' again keeps the schema.
    ''' </summary>
    Private Sub Submdtb分配_New_Set()

        mdtb分配.Clear()

        If mdtb分配.Columns.Count = 0 Then

            mdtb分配.Columns.Add("TENPO", GetType(Integer))
            mdtb分配.Columns("TENPO").DefaultValue = 0

            mdtb分配.Columns.Add("SDATE", GetType(Integer))
            mdtb分配.Columns("SDATE").DefaultValue = 0

            mdtb分配.Columns.Add("DENP", GetType(Integer))
            mdtb分配.Columns("DENP").DefaultValue = 0

            mdtb分配.Columns.Add("GYO", GetType(Integer))
            mdtb分配.Columns("GYO").DefaultValue = 0

            mdtb分配.Columns.Add("HINBAN", GetType(String))
            mdtb分配.Columns("HINBAN").DefaultValue = ""

            mdtb分配.Columns.Add("COLONO", GetType(Integer))
            mdtb分配.Columns("COLONO").DefaultValue = 0

            mdtb分配.Columns.Add("SIZENO", GetType(Integer))
            mdtb分配.Columns("SIZENO").DefaultValue = 0

            mdtb分配.Columns.Add("JAN", GetType(Long))
            mdtb分配.Columns("JAN").DefaultValue = 0

            mdtb分配.Columns.Add("OUTTENPO", GetType(Integer))
            mdtb分配.Columns("OUTTENPO").DefaultValue = 0

            mdtb分配.Columns.Add("KOSU", GetType(Integer))
            mdtb分配.Columns("KOSU").DefaultValue = 0

        End If


    End Sub
#End Region

#Region "明細データ"

    ''' <summary>
    ''' Fetches again only when maker or item number differs from the last values in mintMaker_B and
    ''' mstrHINBAN_B; otherwise gdtb店移動 is reused and True is returned. The last values are stored
    ''' even after a cancelled fetch.
    ''' </summary>
    Private Function Fnc明細取得_Main() As Boolean
        Fnc明細取得_Main = True
        If (mintMaker = mintMaker_B) And (mstrHINBAN = mstrHINBAN_B) Then
        Else
            Fnc明細取得_Main = Fnc明細取得_Sub()
        End If
        mintMaker_B = mintMaker
        mstrHINBAN_B = mstrHINBAN

    End Function


    ''' <summary>
    ''' Builds gdtb店移動 in three steps on a three-step progress bar: sales over the chosen period,
    ''' stock at the base date, then a sort. The function's own return value serves as the success
    ''' flag, so a cancel in either gFrm集計明細 dialog skips every later step and returns False.
    ''' </summary>
    Private Function Fnc明細取得_Sub() As Boolean

        Fnc明細取得_Sub = True
        Dim strSORT As String
        Dim dtbwork As DataTable
        Dim dv As DataView

        Dim DRVW As DataRowView

        ' This order puts each colour/size's rows together with store 0 first, which Sub明細_Sub and
        ' subCOLOR_Marge_Syori depend on.
        strSORT = " COLOR , SIZE , TENPO "


        With gFrmプリント範囲
            CntFP.mcntFPintPbar(0) = 3
            CntFP.mcntFPintPbar(1) = 0
            CntFP.cntsubFP_Disp(6)

            CntFP.mcntFPstrMsg = "データーの抽出中です。"
            CntFP.cntsubFP_Disp(5)
            'Refresh時、プログレスバーの表示は１行目にされます。
            'プログレスバーは、Ｆキーパネルの一番先頭にあるので、Ｆキーパネルを再表示
            CntFP.Refresh()


            ' The radio choice on the range form picks the period: 1 is the base day only, 2 the
            ' week and 3 the month computed by gobj日付管理.
            gintRbn2_Type = 0
            If .rbn2_1.Checked = True Then
                gintRbn2_Type = 1
            ElseIf .rbn2_2.Checked = True Then
                gintRbn2_Type = 2
            ElseIf .rbn2_3.Checked = True Then
                gintRbn2_Type = 3
            End If

            'スタート日・エンド日の計算と取得
            gobj日付管理.mint週開始 = gintIni週開始曜日
            gobj日付管理.mint期首 = gint期首
            gobj日付管理.mint締日 = gint締日
            ' Removing the slashes from the typed date gives a yyyyMMdd integer. Start and end are
            ' both the From date, so the week and month ranges are derived from that one day.
            gobj日付管理.mintStartDate = CInt(Replace(.txt日付From.Text, "/", "", , , CompareMethod.Binary))
            gobj日付管理.mintEndDate = CInt(Replace(.txt日付From.Text, "/", "", , , CompareMethod.Binary))
            gobj日付管理.Fnc日付範囲取得()

            'スタート年月・エンド年月の計算と取得
            gobj日付管理.Fnc年月範囲取得()

            gintMainDate = CInt(Replace(.txt日付From.Text, "/", "", , , CompareMethod.Binary))

            Select Case gintRbn2_Type
                Case 1
                    gintS_Date = CInt(Replace(.txt日付From.Text, "/", "", , , CompareMethod.Binary))
                    gintE_Date = CInt(Replace(.txt日付From.Text, "/", "", , , CompareMethod.Binary))
                Case 2
                    gintS_Date = gobj日付管理.mintStart週日付
                    gintE_Date = gobj日付管理.mintEnd週日付
                Case 3
                    gintS_Date = gobj日付管理.mintStart月日付
                    gintE_Date = gobj日付管理.mintEnd月日付
            End Select

            ' Cleared first because both passes add to rows that already exist.
            gdtb店移動.Clear()

            '=====①==================================================================================
            If Fnc明細取得_Sub = True Then


                CntFP.mcntFPintPbar(1) = 1
                CntFP.cntsubFP_Disp(6)


                With gFrm集計明細
                    'フォームプロパティ初期化（パラメータ明細を空にする）
                    .subPara_new()


                    ' Pass 1 filters on gintS_Date to gintE_Date, maker, item and the selected
                    ' stores, and requests item 51; its rows feed URIAGE.
                    .gintDataTableNo = 1
                    .gintBaraType = 1
                    .gblnFrmDisp = True

                    .gintTanaDate = 0

                    'ヒント句の設定
                    .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "
                    .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_4) */ "

                    'Group化 ***（前提としてパラメータのソートが必要（Group化の逆序で））
                    .gPara基本(3).intGroup = 0
                    .gPara基本(27).intGroup = 1
                    .gPara基本(28).intGroup = 2
                    .gPara基本(10).intGroup = 3

                    '日付の設定
                    .gPara基本(1).blnWhereFlag = True
                    .gPara基本(1).lngFrom = gintS_Date
                    .gPara基本(1).lngTo = gintE_Date

                    'メーカーの設定
                    .gPara基本(8).blnWhereFlag = True
                    .gPara基本(8).lngFrom = mintMaker
                    .gPara基本(8).lngTo = mintMaker
                    '品番の設定
                    .gPara基本(26).blnWhereFlag = True
                    .gstrHINBANFrom = mstrHINBAN
                    .gstrHINBANTo = mstrHINBAN

                    '店コードの設定
                    .gPara基本(3).blnWhereFlag = True

                    ' Called in each pass after subPara_new, so each pass gets its own copy of the
                    ' selected stores.
                    Call Sub店舗範囲_Set()

                    .gPara取得(51).blnGetFlag = True

                    .gPara明細(1).blnGetFlag = True

                    .ShowDialog()

                    '終了処理
                    If .gblnCancel = False Then

                        ' An empty result is not a failure; the flag stays True and the next pass
                        ' still runs.
                        If .gudtOutTable_1.Rows.Count = 0 Then
                            '対象データなし
                        Else
                            '■■■データ抽出処理　開始■■■■■■■■■■■■■■■■■■
                            Call subdtbData_To_dtb店移動_Syori(1)
                            '■■■データ抽出処理　終了■■■■■■■■■■■■■■■■■■
                        End If

                    Else
                        Fnc明細取得_Sub = False
                    End If


                End With

            End If

            '=====②==================================================================================
            If Fnc明細取得_Sub = True Then


                CntFP.mcntFPintPbar(1) = 2
                CntFP.cntsubFP_Disp(6)

                With gFrm集計明細
                    'フォームプロパティ初期化（パラメータ明細を空にする）
                    .subPara_new()


                    ' Pass 2 turns the date filter off and passes gintMainDate as From and To.
                    ' Items 1 and 7 to 12 are requested with intTotal41 at 1, except item 11 at
                    ' -1, plus item 41. Its rows feed ZAIKO and END.
                    .gintDataTableNo = 1
                    .gintBaraType = 1

                    .gblnFrmDisp = True

                    .gintTanaDate = 0

                    'ヒント句の設定
                    .gParaヒント(6).strHinto = " /*+ INDEX(sitzm sitzm_idx_4) */ "
                    .gParaヒント(4).strHinto = " /*+ INDEX(urtzm urtzm_idx_4) */ "

                    'Group化 ***（前提としてパラメータのソートが必要（Group化の逆序で））
                    .gPara基本(3).intGroup = 0
                    .gPara基本(27).intGroup = 1
                    .gPara基本(28).intGroup = 2
                    .gPara基本(10).intGroup = 3

                    '日付の設定
                    .gPara基本(1).blnWhereFlag = False
                    .gPara基本(1).lngFrom = gintMainDate
                    .gPara基本(1).lngTo = gintMainDate

                    'メーカーの設定
                    .gPara基本(8).blnWhereFlag = True
                    .gPara基本(8).lngFrom = mintMaker
                    .gPara基本(8).lngTo = mintMaker
                    '品番の設定
                    .gPara基本(26).blnWhereFlag = True
                    .gstrHINBANFrom = mstrHINBAN
                    .gstrHINBANTo = mstrHINBAN

                    '店コードの設定
                    .gPara基本(3).blnWhereFlag = True

                    Call Sub店舗範囲_Set()

                    .gPara取得(1).blnGetFlag = True
                    .gPara取得(1).intTotal41 = 1
                    .gPara取得(7).blnGetFlag = True
                    .gPara取得(7).intTotal41 = 1
                    .gPara取得(8).blnGetFlag = True
                    .gPara取得(8).intTotal41 = 1
                    .gPara取得(9).blnGetFlag = True
                    .gPara取得(9).intTotal41 = 1
                    .gPara取得(10).blnGetFlag = True
                    .gPara取得(10).intTotal41 = 1
                    .gPara取得(11).blnGetFlag = True
                    .gPara取得(11).intTotal41 = -1
                    .gPara取得(12).blnGetFlag = True
                    .gPara取得(12).intTotal41 = 1

                    '売上数量
                    .gPara取得(41).blnGetFlag = True
                    .gPara明細(1).blnGetFlag = True

                    .ShowDialog()

                    '終了処理
                    If .gblnCancel = False Then

                        If .gudtOutTable_1.Rows.Count = 0 Then
                            '対象データなし
                        Else
                            '■■■データ抽出処理　開始■■■■■■■■■■■■■■■■■■
                            Call subdtbData_To_dtb店移動_Syori(2)
                            '■■■データ抽出処理　終了■■■■■■■■■■■■■■■■■■

                        End If

                    Else
                        Fnc明細取得_Sub = False
                    End If

                End With

            End If

            If Fnc明細取得_Sub = True Then

                CntFP.mcntFPintPbar(1) = 3
                CntFP.cntsubFP_Disp(6)

                ' Sorting through DefaultView and importing into a clone gives a table whose row
                ' order is sorted. Clone keeps the schema, including the primary key that later
                ' Find calls need.
                dv = gdtb店移動.DefaultView
                dtbwork = gdtb店移動.Clone
                dv.Sort = strSORT

                'dtbwork へコピーする
                For Each DRVW In dv
                    dtbwork.ImportRow(DRVW.Row)
                Next

                gdtb店移動.Clear()
                gdtb店移動 = dtbwork
            End If


            'ツールチップ
            CntFP.mcntFPstrMsg = ""

            CntFP.cntsubFP_Disp(5)

            'Refresh時、プログレスバーの表示は１行目にされます。
            'プログレスバーは、Ｆキーパネルの一番先頭にあるので、Ｆキーパネルを再表示
            CntFP.Refresh()

        End With

    End Function
    ''' <summary>
    ''' Feeds every row of gFrm集計明細.gudtOutTable_1 to subRowData_Syori_店移動 with the pass number.
    ''' </summary>
    Private Sub subdtbData_To_dtb店移動_Syori(intType As Integer)

        Dim intRowCnt As Integer
        Dim intRow As Integer

        With gFrm集計明細

            intRowCnt = .gudtOutTable_1.Rows.Count

            For intRow = 0 To intRowCnt - 1

                Call subRowData_Syori_店移動(intType, .gudtOutTable_1.Rows(intRow))

            Next

        End With

    End Sub

    ''' <summary>
    ''' Adds one result row twice: to its own (store, colour, size) row and to the (0, colour, size)
    ''' row, which becomes the all-store total. Example: sales of 3 at store 101 and 4 at store 102
    ''' for the same SKU give rows 3, 4 and 7 for store 0.
    ''' </summary>
    Private Sub subRowData_Syori_店移動(ByVal intType As Integer, ByVal dROW As DataRow)

        Dim RowFind As DataRow
        Dim objKEY(2) As Object

        gItemData.intTENPO = CInt(dROW("GTENPO"))
        gItemData.intCOLOR = CInt(dROW("GCOLOR"))
        gItemData.intSIZE = CInt(dROW("GSIZE"))
        ' gItemData is shared; only intTENPO is changed, to 0, before the second lookup.
        gItemData.lngSYOHN = CLng(dROW("GSYOHN"))

        objKEY(0) = gItemData.intTENPO
        objKEY(1) = gItemData.intCOLOR
        objKEY(2) = gItemData.intSIZE

        RowFind = gdtb店移動.Rows.Find(objKEY)

        If RowFind Is Nothing Then
            RowFind = gdtb店移動.NewRow
            RowFind("TENPO") = gItemData.intTENPO
            RowFind("COLOR") = gItemData.intCOLOR
            RowFind("SIZE") = gItemData.intSIZE
            RowFind("SYOHN") = gItemData.lngSYOHN

            ' A new row is updated before Rows.Add, so it enters the table already holding this
            ' row's amount.
            Call sub店移動_UpDate(intType, RowFind, dROW)

            gdtb店移動.Rows.Add(RowFind)
        Else
            Call sub店移動_UpDate(intType, RowFind, dROW)
        End If
        gItemData.intTENPO = 0

        objKEY(0) = gItemData.intTENPO
        objKEY(1) = gItemData.intCOLOR
        objKEY(2) = gItemData.intSIZE

        RowFind = gdtb店移動.Rows.Find(objKEY)

        If RowFind Is Nothing Then
            RowFind = gdtb店移動.NewRow
            RowFind("TENPO") = gItemData.intTENPO
            RowFind("COLOR") = gItemData.intCOLOR
            RowFind("SIZE") = gItemData.intSIZE
            ' The total row keeps the SYOHN of whichever store row created it.
            RowFind("SYOHN") = gItemData.lngSYOHN

            Call sub店移動_UpDate(intType, RowFind, dROW)

            gdtb店移動.Rows.Add(RowFind)
        Else
            Call sub店移動_UpDate(intType, RowFind, dROW)
        End If

    End Sub
    ''' <summary>
    ''' Pass 1 adds URIALL_KOSU to URIAGE. Pass 2 adds TOT1_KOSU to ZAIKO and copies the running
    ''' ZAIKO to END, so 後在庫 starts equal to 前在庫 before any move. Other pass numbers change nothing.
    ''' </summary>
    Private Sub sub店移動_UpDate(ByVal intType As Integer, _
                                ByVal RowFind As DataRow, ByVal dROW As DataRow)


        Select Case intType

            Case 1
                RowFind("URIAGE") = CDec(RowFind("URIAGE")) _
                                    + CDec(dROW("URIALL_KOSU"))
            Case 2
                RowFind("ZAIKO") = CDec(RowFind("ZAIKO")) _
                                + CDec(dROW("TOT1_KOSU"))

                RowFind("END") = CDec(RowFind("ZAIKO"))
        End Select


    End Sub
    ''' <summary>
    ''' Copies the stores chosen on the store selection form into gFrm集計明細's store list as a free
    ''' list of exactly that size. With none chosen the list is empty and mintTENPO_Free_MAX is 0.
    ''' </summary>
    Private Sub Sub店舗範囲_Set()
        Dim intLOOP As Integer
        Dim intTENPO_Count As Integer

        Dim intPnt As Integer

        intTENPO_Count = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        With gFrm集計明細

            intPnt = -1
            .gPara基本(3).blnWhereFlag = True

            '初期値設定
            .mudtTENPO_SET = {}
            .mintTENPO_Free_MAX = 0

            .mblnTenpoFree = True

            For intLOOP = 0 To intTENPO_Count - 1
                intPnt = intPnt + 1
                .mintTENPO_Free_MAX = intPnt + 1

                ' Grown one slot at a time, keeping earlier codes; intPnt always equals intLOOP
                ' here.
                ReDim Preserve .mudtTENPO_SET(intPnt)
                .mudtTENPO_SET(intPnt) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(intLOOP).intCd
            Next

        End With

    End Sub
#End Region

#Region "MRS明細設定"

    ''' <summary>
    ''' Rebuilds the grid from gdtb店移動: the store, group and detail tables are recreated, each data
    ''' row is pivoted in, then the template and values are set. It does not fetch, which is why F3
    ''' and F12 use it to discard or clear moves.
    ''' </summary>
    Private Sub Sub明細表示_main()

        ' The counters restart because every group is recreated.
        mintColor_Co = 0
        mintSize_Co = 0

        Call subgdtb店Tenpo_Init()

        Call subgdtb店COLOR_Init()
        Call subgdtb店明細_Init()

        mintYoko_CO = 0

        For I As Integer = 0 To gdtb店移動.Rows.Count - 1
            Call Sub明細_Sub(gdtb店移動.Rows(I))
        Next


        Call subMrs明細_Init()
        Call subMrs明細_Date_set()


        ' Row 0 is the TTL row; rows with BUKACD 1 are coloured cyan and are the rows CellClick
        ' ignores.
        mrs明細.MRows(0).BackColor = System.Drawing.Color.PaleGreen

        For I As Integer = 1 To gdtb店TENPO.Rows.Count - 1
            Dim dRow As DataRow = gdtb店TENPO.Rows(I)
            If CInt(dRow("BUKACD")) = 1 Then
                mrs明細.MRows(I).BackColor = System.Drawing.Color.Cyan
            End If
        Next

        mrs明細.Visible = True

        ' Keeps the TTL row in view while scrolling.
        mrs明細.FreezeMRows = 1
        mrs明細.FreezeLine = GridLine.Empty
        mrs明細.ScrollBars = System.Windows.Forms.ScrollBars.Both

        mrs明細.Focus()

    End Sub
    ''' <summary>
    ''' Relies on gdtb店移動 being sorted by COLOR, SIZE. A new colour/size opens group mintYoko_CO +
    ''' 1, and later rows of the same SKU update that current group by number. Unsorted input would
    ''' write into the wrong group.
    ''' </summary>
    Private Sub Sub明細_Sub(ByVal ROW As DataRow)

        Dim objKEY(1) As Object
        Dim RowFind As DataRow


        objKEY(0) = CInt(ROW("COLOR"))
        objKEY(1) = CInt(ROW("SIZE"))


        RowFind = gdtb店COLOR.Rows.Find(objKEY)
        If RowFind Is Nothing Then

            mintYoko_CO = mintYoko_CO + 1

            RowFind = gdtb店COLOR.NewRow()
            RowFind("COLOR") = CInt(ROW("COLOR"))
            RowFind("SIZE") = CInt(ROW("SIZE"))
            RowFind("COLORNM") = gFncSNAME_Nm_Get(8, CInt(ROW("COLOR")))
            RowFind("SIZENM") = gFncSNAME_Nm_Get(6, CInt(ROW("SIZE")))
            RowFind("NO") = mintYoko_CO

            gdtb店COLOR.Rows.Add(RowFind)

            mintColor_Co = mintColor_Co + CInt(ROW("COLOR"))
            mintSize_Co = mintSize_Co + CInt(ROW("SIZE"))

            Call subgdtb店明細_ADD(ROW)

        Else
            Call Subgdtb店明細_UPDATE(ROW)
        End If

    End Sub
    ''' <summary>
    ''' Adds the five Decimal columns U_, Z_, O_, I_ and E_ for the new group number (for example
    ''' U_03 for group 3) and writes this row's values to its store's row.
    ''' </summary>
    Private Sub subgdtb店明細_ADD(ByVal ROW As DataRow)

        Dim strKEY_U As String
        Dim strKEY_Z As String
        Dim strKEY_O As String
        Dim strKEY_I As String
        Dim strKEY_E As String

        Dim intTENPO As Integer
        Dim objKEY(0) As Object
        Dim dRow As DataRow

        Dim intTenpoNo As Integer
        Dim intTENPO_Max As Integer
        Dim intLOOP As Integer


        strKEY_U = "U_" & Format(mintYoko_CO, "00")
        strKEY_Z = "Z_" & Format(mintYoko_CO, "00")

        strKEY_O = "O_" & Format(mintYoko_CO, "00")
        strKEY_I = "I_" & Format(mintYoko_CO, "00")
        strKEY_E = "E_" & Format(mintYoko_CO, "00")

        intTENPO = CInt(ROW("TENPO"))
        objKEY(0) = intTENPO

        intTENPO_Max = gdtb店TENPO.Rows.Count - 1

        '列追加
        gdtb店明細.Columns.Add(strKEY_U, GetType(Decimal))
        gdtb店明細.Columns(strKEY_U).DefaultValue = 0

        gdtb店明細.Columns.Add(strKEY_Z, GetType(Decimal))
        gdtb店明細.Columns(strKEY_Z).DefaultValue = 0

        gdtb店明細.Columns.Add(strKEY_O, GetType(Decimal))
        gdtb店明細.Columns(strKEY_O).DefaultValue = 0

        gdtb店明細.Columns.Add(strKEY_I, GetType(Decimal))
        gdtb店明細.Columns(strKEY_I).DefaultValue = 0

        gdtb店明細.Columns.Add(strKEY_E, GetType(Decimal))
        gdtb店明細.Columns(strKEY_E).DefaultValue = 0

        '初期化
        For intLOOP = 0 To intTENPO_Max
            gdtb店明細.Rows(intLOOP)(strKEY_U) = 0
            gdtb店明細.Rows(intLOOP)(strKEY_Z) = 0

            gdtb店明細.Rows(intLOOP)(strKEY_O) = 0
            gdtb店明細.Rows(intLOOP)(strKEY_I) = 0
            gdtb店明細.Rows(intLOOP)(strKEY_E) = 0

        Next

        '店舗位置
        dRow = gdtb店TENPO.Rows.Find(objKEY)
        If dRow Is Nothing Then
        Else

            ' NO is the store's row index in gdtb店明細; a store not found in gdtb店TENPO is skipped
            ' and its values are not written.
            intTenpoNo = CInt(dRow("NO"))
            '店舗データ更新
            gdtb店明細.Rows(intTenpoNo)(strKEY_U) = CDec(ROW.Item("URIAGE"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_Z) = CDec(ROW.Item("ZAIKO"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_O) = CDec(ROW.Item("OUT"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_I) = CDec(ROW.Item("IN"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_E) = CDec(ROW.Item("END"))

        End If


    End Sub
    ''' <summary>
    ''' Writes a later row of the same colour/size into the current group's columns for its store.
    ''' Values are assigned, not added, since each (store, colour, size) appears once in gdtb店移動.
    ''' </summary>
    Private Sub Subgdtb店明細_UPDATE(ByVal ROW As DataRow)

        '既に項目がある
        Dim strKEY_U As String
        Dim strKEY_Z As String
        Dim strKEY_O As String
        Dim strKEY_I As String
        Dim strKEY_E As String


        Dim intTenpoNo As Integer
        Dim intTENPO As Integer
        Dim objKEY(0) As Object
        Dim dRow As DataRow

        strKEY_U = "U_" & Format(mintYoko_CO, "00")
        strKEY_Z = "Z_" & Format(mintYoko_CO, "00")

        strKEY_O = "O_" & Format(mintYoko_CO, "00")
        strKEY_I = "I_" & Format(mintYoko_CO, "00")
        strKEY_E = "E_" & Format(mintYoko_CO, "00")

        intTENPO = CInt(ROW("TENPO"))
        objKEY(0) = intTENPO

        '店舗位置
        dRow = gdtb店TENPO.Rows.Find(objKEY)
        If dRow Is Nothing Then
        Else

            intTenpoNo = CInt(dRow("NO"))

            '店舗データ更新
            gdtb店明細.Rows(intTenpoNo)(strKEY_U) = CDec(ROW.Item("URIAGE"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_Z) = CDec(ROW.Item("ZAIKO"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_O) = CDec(ROW.Item("OUT"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_I) = CDec(ROW.Item("IN"))
            gdtb店明細.Rows(intTenpoNo)(strKEY_E) = CDec(ROW.Item("END"))

        End If

    End Sub

    ''' <summary>
    ''' Builds the grid template: one column to start, then five columns per group under three
    ''' header rows (colour, size, caption). Cells are keyed by the gdtb店明細 column names so
    ''' subMrs明細_Date_set can write by name.
    ''' </summary>
    Private Sub subMrs明細_Init()

        '項目設定
        mobjTemplate = mrs明細.Template
        mobjEditor = mrs明細.Template.Cells(1, 0).Editor

        With mobjTemplate
            ' 列見出し行数を設定します
            If mintColor_Co = 0 Then
                .ColumnHeaders.SetRowHeight(0, 0)
            Else
                .ColumnHeaders.SetRowHeight(0, 20)
            End If

            If mintSize_Co = 0 Then
                .ColumnHeaders.SetRowHeight(1, 0)
            Else
                .ColumnHeaders.SetRowHeight(1, 20)
            End If

            If mintColor_Co = 0 And mintSize_Co = 0 Then
                .ColumnHeaders.SetRowHeight(1, 20)
            End If

            ' 列見出し列数を設定します
            .ColumnHeaders.MaxColumns = 1

            ' 列の数だけ値をセット
            Dim intCol As Integer             ' 追加行
            Dim intLOOP As Integer

            Dim strKEY_U As String
            Dim strKEY_Z As String
            Dim strKEY_O As String
            Dim strKEY_I As String
            Dim strKEY_E As String

            Dim RowFind As DataRow

            For intLOOP = 1 To mintYoko_CO

                RowFind = gdtb店COLOR.Rows(intLOOP - 1)

                strKEY_U = "U_" & Format(intLOOP, "00")
                strKEY_Z = "Z_" & Format(intLOOP, "00")

                strKEY_O = "O_" & Format(intLOOP, "00")
                strKEY_I = "I_" & Format(intLOOP, "00")
                strKEY_E = "E_" & Format(intLOOP, "00")

                ' Example: group 1 gets columns 1 to 5 and group 2 columns 6 to 10, so 移動出 lands
                ' on 3, 8, ... as CellClick expects.
                intCol = .ColumnHeaders.MaxColumns
                .ColumnHeaders.MaxColumns += 5

                ' 列名称を設定します

                .ColumnHeaders(intCol, 0, intCol + 4, 2).BackColor = System.Drawing.Color.RoyalBlue
                .ColumnHeaders(intCol, 0, intCol + 4, 2).ForeColor = System.Drawing.Color.White
                .ColumnHeaders(intCol, 0, intCol + 4, 2).Font = New System.Drawing.Font("ＭＳ ゴシック", 10)

                .ColumnHeaders.Merge(New TRange(intCol, 0, intCol + 4, 0))
                .ColumnHeaders.Merge(New TRange(intCol, 1, intCol + 4, 1))

                .ColumnHeaders(intCol, 0).Caption = CStr(RowFind("COLORNM"))
                .ColumnHeaders(intCol, 1).Caption = CStr(RowFind("SIZENM"))

                .ColumnHeaders(intCol, 2).Caption = "売上"
                .ColumnHeaders(intCol + 1, 2).Caption = "前在庫"

                .ColumnHeaders(intCol + 2, 2).Caption = "移動出"
                .ColumnHeaders(intCol + 3, 2).Caption = "移動入"
                .ColumnHeaders(intCol + 4, 2).Caption = "後在庫"

                .ColumnHeaders.SetColumnWidth(intCol, 50)
                .ColumnHeaders.SetColumnWidth(intCol + 1, 50)
                .ColumnHeaders.SetColumnWidth(intCol + 2, 50)
                .ColumnHeaders.SetColumnWidth(intCol + 3, 50)
                .ColumnHeaders.SetColumnWidth(intCol + 4, 50)
                .ColumnHeaders.SetColumnWidth(intCol + 5, 50)

                .Cells(intCol, 0).Key = strKEY_U
                .Cells(intCol + 1, 0).Key = strKEY_Z

                .Cells(intCol + 2, 0).Key = strKEY_O
                .Cells(intCol + 3, 0).Key = strKEY_I
                .Cells(intCol + 4, 0).Key = strKEY_E

                ' エディタを設定します
                .Cells(intCol, 0, intCol + 4, 0).Editor = mobjEditor
                ' Cells are read-only; DisabledForeColor keeps their text in the normal colour,
                ' with the 売上 column in blue.
                .Cells(intCol, 0, intCol + 4, 0).Enabled = False
                .Cells(intCol, 0, intCol + 4, 0).DisabledForeColor = SystemColors.ControlText


                ' 文字色を設定
                .Cells(intCol, 0).DisabledForeColor = System.Drawing.Color.Blue

                '-----------------------------------------------------------------
                ' セル範囲の左右、上下にボーダーを設定します。
                '-----------------------------------------------------------------
                .Cells(intCol, 0, intCol + 4, 0).SetBorder(New BorderLine(SystemColors.ControlText, CType(7, BorderLineStyle)), Borders.All)


            Next

        End With

        'テンプレートをセットします
        mrs明細.Template = mobjTemplate

        ' Colour headers are merged across groups only when some colour code is non-zero.
        If mintColor_Co = 0 Then
        Else
            Call subCOLOR_Marge_Syori()
        End If

    End Sub

    ''' <summary>
    ''' Merges header row 0 across neighbouring groups of the same colour; gdtb店COLOR rows are in
    ''' COLOR, SIZE order, so equal colours are adjacent. Group intCO covers columns intCO * 5 + 1
    ''' to intCO * 5 + 5. Example with colours 10, 10, 20: at intCO 1 the colour repeats and columns
    ''' 1 to 10 are merged; at intCO 2 the start moves to 11.
    ''' </summary>
    Private Sub subCOLOR_Marge_Syori()

        Dim intCol_Str As Integer
        Dim intCol_End As Integer
        Dim intCO As Integer
        Dim intMaxRow As Integer
        Dim intColor_B As Integer
        Dim dRow As DataRow

        intCol_Str = 1

        '項目設定
        mobjTemplate = mrs明細.Template

        With mobjTemplate
            intMaxRow = gdtb店COLOR.Rows.Count - 1

            For intCO = 0 To intMaxRow

                dRow = gdtb店COLOR.Rows(intCO)
                If intCO = 0 Then
                Else

                    If intColor_B = CInt(dRow("COLOR")) Then
                        intCol_End = intCO * 5 + 5
                        .ColumnHeaders.Merge(New TRange(intCol_Str, 0, intCol_End, 0))
                    Else
                        intCol_Str = intCO * 5 + 1
                    End If

                End If
                intColor_B = CInt(dRow("COLOR"))
            Next
        End With

        'テンプレートをセットします
        mrs明細.Template = mobjTemplate

    End Sub

    ''' <summary>
    ''' Writes every gdtb店明細 row into the grid by row index and cell key; the _00 group is never
    ''' written because the loop starts at 1.
    ''' </summary>
    Private Sub subMrs明細_Date_set()

        mrs明細.Clear()
        mrs明細.MaxMRows = 0


        ' MaxMRows starts at 0 and no row is added explicitly. Rows are written by index while
        ' AllowUserToAddMRows is on, and it is switched off after the last row.
        mrs明細.AllowUserToAddMRows = True

        ' グリッドデータセット
        Dim intCou As Integer
        Dim intLOOP As Integer
        Dim strKEY_U As String
        Dim strKEY_Z As String
        Dim strKEY_O As String
        Dim strKEY_I As String
        Dim strKEY_E As String


        For intCou = 0 To gdtb店明細.Rows.Count - 1

            Dim dRow As DataRow = gdtb店明細.Rows(intCou)
            mrs明細(intCou, "TITLE").Value = CStr(dRow("TITLE"))

            For intLOOP = 1 To mintYoko_CO

                strKEY_U = "U_" & Format(intLOOP, "00")
                strKEY_Z = "Z_" & Format(intLOOP, "00")

                strKEY_O = "O_" & Format(intLOOP, "00")
                strKEY_I = "I_" & Format(intLOOP, "00")
                strKEY_E = "E_" & Format(intLOOP, "00")

                mrs明細(intCou, strKEY_U).Value = CDec(dRow(strKEY_U))
                mrs明細(intCou, strKEY_Z).Value = CDec(dRow(strKEY_Z))

                mrs明細(intCou, strKEY_O).Value = CDec(dRow(strKEY_O))
                mrs明細(intCou, strKEY_I).Value = CDec(dRow(strKEY_I))
                mrs明細(intCou, strKEY_E).Value = CDec(dRow(strKEY_E))

            Next

        Next

        mrs明細.AllowUserToAddMRows = False

    End Sub

#End Region

#Region "初期化処理"
    ''' <summary>
    ''' Recreates the store table: row 0 is TTL with CD 0, then the selected stores in selection
    ''' order with NO 1, 2, .... NO equals the row index, which gdtb店明細 and the grid share. BUKACD
    ''' comes from gdtbTenpo, or is 0 when the store is not there.
    ''' </summary>
    Private Sub subgdtb店Tenpo_Init()
        '管理テーブル初期処理
        Dim dRowW As DataRow
        Dim intTENPO_Max As Integer
        Dim intLOOP As Integer

        Dim term(0) As DataColumn
        Dim RowFind As DataRow
        Dim objKEY(0) As Object

        intTENPO_Max = gFrmプリント範囲.gFrm店舗選択.mintTenpo_Max

        'テーブル初期化
        gdtb店TENPO = New DataTable
        gdtb店TENPO.Clear()

        term(0) = gdtb店TENPO.Columns.Add("CD", GetType(Integer))
        gdtb店TENPO.Columns("CD").DefaultValue = 0


        ' CD is the primary key so Rows.Find can map a store code to its NO.
        gdtb店TENPO.PrimaryKey = term

        gdtb店TENPO.Columns.Add("NAME", GetType(String))
        gdtb店TENPO.Columns("NAME").DefaultValue = ""


        gdtb店TENPO.Columns.Add("NO", GetType(Integer))
        gdtb店TENPO.Columns("NO").DefaultValue = 0

        gdtb店TENPO.Columns.Add("BUKACD", GetType(Integer))
        gdtb店TENPO.Columns("BUKACD").DefaultValue = 0

        '店舗合計行追加

        dRowW = gdtb店TENPO.NewRow
        dRowW("CD") = 0
        dRowW("NAME") = "TTL"
        dRowW("NO") = 0
        dRowW("BUKACD") = 0

        gdtb店TENPO.Rows.Add(dRowW)

        With gFrmプリント範囲.gFrm店舗選択

            intLOOP = 0

            For I As Integer = 0 To intTENPO_Max - 1

                intLOOP = intLOOP + 1

                dRowW = gdtb店TENPO.NewRow
                dRowW("CD") = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(I).intCd
                dRowW("NAME") = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(I).strTNM
                dRowW("NO") = intLOOP

                objKEY(0) = gFrmプリント範囲.gFrm店舗選択.mudtTENPO_SET(I).intCd
                RowFind = gdtbTenpo.Rows.Find(objKEY)
                If RowFind Is Nothing Then
                    dRowW("BUKACD") = 0
                Else
                    dRowW("BUKACD") = CInt(RowFind("BUKACD"))
                End If

                gdtb店TENPO.Rows.Add(dRowW)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Recreates the colour/size table keyed on (COLOR, SIZE); its row order is the group order, so
    ''' row k - 1 describes group k.
    ''' </summary>
    Private Sub subgdtb店COLOR_Init()
        '管理テーブル初期処理
        Dim term(1) As DataColumn

        'テーブル初期化
        gdtb店COLOR = New DataTable
        gdtb店COLOR.Clear()

        term(0) = gdtb店COLOR.Columns.Add("COLOR", GetType(Integer))
        gdtb店COLOR.Columns("COLOR").DefaultValue = 0

        term(1) = gdtb店COLOR.Columns.Add("SIZE", GetType(Integer))
        gdtb店COLOR.Columns("SIZE").DefaultValue = 0

        gdtb店COLOR.PrimaryKey = term

        gdtb店COLOR.Columns.Add("COLORNM", GetType(String))
        gdtb店COLOR.Columns("COLORNM").DefaultValue = ""

        gdtb店COLOR.Columns.Add("SIZENM", GetType(String))
        gdtb店COLOR.Columns("SIZENM").DefaultValue = ""

        ' NO is a String column, so the group number is stored as text.
        gdtb店COLOR.Columns.Add("NO", GetType(String))
        gdtb店COLOR.Columns("NO").DefaultValue = ""
    End Sub

    ''' <summary>
    ''' Recreates gdtb店明細 with one row per gdtb店TENPO row in the same order, titled with the store
    ''' name. It also adds a _00 group that places every later group five columns to the right of
    ''' its grid position.
    ''' </summary>
    Private Sub subgdtb店明細_Init()

        Dim RowW As DataRow
        Dim intTENPO_Max As Integer
        Dim intLOOP As Integer

        intTENPO_Max = gdtb店TENPO.Rows.Count - 1

        'テーブル初期化
        gdtb店明細 = New DataTable
        gdtb店明細.Clear()

        gdtb店明細.Columns.Add("TITLE", GetType(String))
        gdtb店明細.Columns("TITLE").DefaultValue = ""


        gdtb店明細.Columns.Add("U_00", GetType(Decimal))
        gdtb店明細.Columns("U_00").DefaultValue = 0


        gdtb店明細.Columns.Add("Z_00", GetType(Decimal))
        gdtb店明細.Columns("Z_00").DefaultValue = 0

        gdtb店明細.Columns.Add("O_00", GetType(Decimal))
        gdtb店明細.Columns("O_00").DefaultValue = 0


        gdtb店明細.Columns.Add("I_00", GetType(Decimal))
        gdtb店明細.Columns("I_00").DefaultValue = 0

        gdtb店明細.Columns.Add("E_00", GetType(Decimal))
        gdtb店明細.Columns("E_00").DefaultValue = 0

        For intLOOP = 0 To intTENPO_Max

            RowW = gdtb店明細.NewRow()
            RowW("TITLE") = CStr(gdtb店TENPO.Rows(intLOOP).Item("NAME"))
            gdtb店明細.Rows.Add(RowW)

        Next

    End Sub

#End Region


End Class

''' <summary>
''' Sets up the starting screen and opens the store-move setting from it. Load fills the header
''' panel with the title, company, terminal and today's date, copies every row of the global store
''' table into gFrm店舗選択 in store-code order, and binds the product grid to the SYOHIN table.
''' Double-clicking a product puts its DataRow in the shared gSelRow and then opens Frm店間移動設定
''' modally. gdtbTenpo must already be loaded when this form is shown, as Main ensures.
''' </summary>
Public Class Frmプリント範囲

#Region "メンバー定義"

    Public gFrm店舗選択 As New Frm店舗選択

#End Region

#Region "Loadイベント"

    '/ ===================================================================================
    '   機能：Formロード処理
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：ヘッダ、基準日（本日）、選択店舗（全店）、商品一覧を設定する
    '   備考：
    '/ ===================================================================================
    Private Sub Frmプリント範囲_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ヘッダパネル処理
        CntHP.mcntHP_Init()
        CntHP.mcntHP_NAME(0) = "店間移動設定"
        CntHP.mcntHP_NAME(1) = "会社：" & gintIni会社
        CntHP.mcntHP_NAME(2) = "端末：" & gintIni端末
        CntHP.mcntHP_NAME(3) = Format(Today, "yyyy/MM/dd")
        CntHP.mcntHP_Disp()

        txt日付From.Text = Format(Today, "yyyy/MM/dd")

        '選択店舗（全店をコード順）
        Dim dRows() As DataRow = gdtbTenpo.Select("", "CD")

        With gFrm店舗選択
            .mintTenpo_Max = dRows.Length
            ReDim .mudtTENPO_SET(dRows.Length - 1)
            For I As Integer = 0 To dRows.Length - 1
                .mudtTENPO_SET(I).intCd = CInt(dRows(I)("CD"))
                .mudtTENPO_SET(I).strTNM = CStr(dRows(I)("NAME"))
            Next
        End With

        '商品一覧
        dgv商品.DataSource = gobjCommDB.FncGET_TABLE("SYOHIN")

    End Sub

#End Region

#Region "商品ダブルクリック"

    '/ ===================================================================================
    '   機能：選んだ商品の店間移動設定を開く
    '   引数：1.sender : sender
    ' 　      2.e      : セル位置
    '   戻値：なし
    '/ ===================================================================================
    Private Sub dgv商品_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv商品.CellDoubleClick

        ' A click on the header row gives row index -1.
        If e.RowIndex < 0 Then Exit Sub

        ' The grid is bound to a DataTable, so each row's DataBoundItem is a DataRowView.
        gSelRow = CType(dgv商品.Rows(e.RowIndex).DataBoundItem, DataRowView).Row

        Using frm As New Frm店間移動設定
            frm.ShowDialog()
        End Using

    End Sub

#End Region

End Class

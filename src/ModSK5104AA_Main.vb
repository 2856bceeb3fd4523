''' <summary>
''' Program entry point and shared state for every form. Main reads the company, terminal,
''' week-start, fiscal-start and closing-day settings. It then creates the shared database,
''' allocation and date objects, loads the store master keyed by CD and builds the empty store-move
''' table. Only then does it run Frmプリント範囲, whose Load reads gdtbTenpo. The name lookups read a
''' whole master table through gobjCommDB on every call and return an empty string when no row
''' matches.
''' </summary>
Module ModSK5104AA_Main

#Region "グローバル定義"

    Public Structure udtItemData
        Public intTENPO As Integer
        Public intCOLOR As Integer
        Public intSIZE As Integer
        Public lngSYOHN As Long
    End Structure

    Public Const gstrPGMID As String = "SK5104A"

    '画面・共通クラス
    Public gFrmプリント範囲 As Frmプリント範囲
    Public gFrm集計明細 As Frm集計明細
    Public gobjCommDB As ClsCommDB
    Public gobjBunpai As ClsBunpai
    Public gobj日付管理 As Cls日付管理

    '明細データ
    Public gSelRow As DataRow
    Public gdtb店移動 As DataTable
    Public gdtb店TENPO As DataTable
    Public gdtb店明細 As DataTable
    Public gdtb店COLOR As DataTable
    Public gdtbTenpo As DataTable
    Public gItemData As udtItemData

    '前回取得したメーカー・品番
    Public mintMaker_B As Integer
    Public mstrHINBAN_B As String

    '抽出条件
    Public gintRbn2_Type As Integer
    Public gintMainDate As Integer
    Public gintS_Date As Integer
    Public gintE_Date As Integer

    '設定
    Public gintIni会社 As Integer
    Public gintIni端末 As Integer
    Public gintIni週開始曜日 As Integer
    Public gint期首 As Integer
    Public gint締日 As Integer

#End Region

#Region "メイン処理"

    '/ ===================================================================================
    '   機能：設定を読み、共通クラスと管理テーブルを作り、最初の画面を開く
    '   引数：なし
    '   戻値：なし
    '/ ===================================================================================
    Public Sub Main()

        '設定読込
        gintIni会社 = CInt(ConfigurationManager.AppSettings("会社"))
        gintIni端末 = CInt(ConfigurationManager.AppSettings("端末"))
        gintIni週開始曜日 = CInt(ConfigurationManager.AppSettings("週開始曜日"))
        gint期首 = CInt(ConfigurationManager.AppSettings("期首"))
        gint締日 = CInt(ConfigurationManager.AppSettings("締日"))

        gobjCommDB = New ClsCommDB
        gobjBunpai = New ClsBunpai
        gobj日付管理 = New Cls日付管理
        gFrm集計明細 = New Frm集計明細

        '店舗マスタ
        gdtbTenpo = gobjCommDB.FncGET_TABLE("TENPO")
        ' With CD as the primary key, Rows.Find works by store code, and setting the key throws if
        ' the master holds duplicate codes.
        gdtbTenpo.PrimaryKey = New DataColumn() {gdtbTenpo.Columns("CD")}

        '店間移動テーブル（店舗・カラー・サイズ単位）
        gdtb店移動 = New DataTable
        gdtb店移動.Columns.Add("TENPO", GetType(Integer))
        gdtb店移動.Columns.Add("COLOR", GetType(Integer))
        gdtb店移動.Columns.Add("SIZE", GetType(Integer))
        ' The key is set before the value columns are added, so each store, color and size
        ' combination can hold only one row, and adding a second one throws.
        gdtb店移動.PrimaryKey = New DataColumn() {gdtb店移動.Columns("TENPO"), gdtb店移動.Columns("COLOR"), gdtb店移動.Columns("SIZE")}
        gdtb店移動.Columns.Add("SYOHN", GetType(Long))
        For Each strCol As String In {"URIAGE", "ZAIKO", "OUT", "IN", "END"}
            ' With DefaultValue 0, a new row starts each amount at zero instead of DBNull.
            gdtb店移動.Columns.Add(strCol, GetType(Decimal)).DefaultValue = 0D
        Next

        gFrmプリント範囲 = New Frmプリント範囲
        Application.Run(gFrmプリント範囲)

    End Sub

#End Region

#Region "名称取得"

    Public Function gFncBUMON_Nm_Get(ByVal intCd As Integer) As String
        ' A category of -1 turns off the KBN check in FncNAME_Get; only SNAME lookups match on a
        ' category.
        Return FncNAME_Get("BUMON", -1, intCd)
    End Function

    Public Function gFncMAKER_Nm_Get(ByVal intCd As Integer) As String
        Return FncNAME_Get("MAKER", -1, intCd)
    End Function

    Public Function gFncSNAME_Nm_Get(ByVal intKbn As Integer, ByVal intCd As Integer) As String
        Return FncNAME_Get("SNAME", intKbn, intCd)
    End Function

    '/ ===================================================================================
    '   機能：マスタ strTable のコード intCd（SNAME は区分 intKbn も）の名称。なければ ""
    '/ ===================================================================================
    Private Function FncNAME_Get(ByVal strTable As String, ByVal intKbn As Integer, ByVal intCd As Integer) As String
        ' The table is fetched and scanned in order on each call, and the first matching row wins.
        For Each dRow As DataRow In gobjCommDB.FncGET_TABLE(strTable).Rows
            ' OrElse stops at intKbn < 0, so KBN is read only for category lookups. For example,
            ' gFncSNAME_Nm_Get(2, 5) returns the NAME of the first row with CD 5 and KBN 2.
            If CInt(dRow("CD")) = intCd And (intKbn < 0 OrElse CInt(dRow("KBN")) = intKbn) Then
                Return CStr(dRow("NAME"))
            End If
        Next
        Return ""
    End Function

#End Region

End Module

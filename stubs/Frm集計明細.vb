'/ ===================================================================================
'   代用品：集計明細フォーム Frm集計明細 の代わり
'   パラメータ（抽出条件・グループ化・取得項目）に従って代用データベースの売上（URIAGE）と
'   在庫移動（ZAIKO）を集計し、gudtOutTable_1 へグループごとに 1 行で返す。
'   ヒント句は社内データベースの SQL 用で、ここでは使わない。
'/ ===================================================================================
Public Class Frm集計明細
    Inherits Form

#Region "メンバー定義"
    Public Structure udtPara基本
        Public blnWhereFlag As Boolean
        Public lngFrom As Long
        Public lngTo As Long
        Public intGroup As Integer
    End Structure

    Public Structure udtPara取得
        Public blnGetFlag As Boolean
        Public intTotal41 As Integer
    End Structure

    Public Structure udtPara明細
        Public blnGetFlag As Boolean
    End Structure

    Public Structure udtParaヒント
        Public strHinto As String
    End Structure

    Private Const PARA_MAX As Integer = 60

    '項目番号と列名
    Private Shared ReadOnly mdic項目 As New Dictionary(Of Integer, String) From { _
        {1, "DATE"}, {3, "TENPO"}, {8, "MAKER"}, {10, "SYOHN"}, {26, "HINBAN"}, {27, "COLOR"}, {28, "SIZE"}}

    Public gPara基本() As udtPara基本
    Public gPara取得() As udtPara取得
    Public gPara明細() As udtPara明細
    Public gParaヒント() As udtParaヒント

    Public gintDataTableNo As Integer
    Public gintBaraType As Integer
    Public gblnFrmDisp As Boolean
    Public gintTanaDate As Integer
    Public gstrHINBANFrom As String
    Public gstrHINBANTo As String
    Public mblnTenpoFree As Boolean
    Public mudtTENPO_SET() As Integer
    Public mintTENPO_Free_MAX As Integer
    Public gblnCancel As Boolean
    Public gudtOutTable_1 As New DataTable
#End Region

#Region "コンストラクタ"
    Public Sub New()
        Text = "集計明細"
        ClientSize = New Size(240, 60)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(New Label With {.Text = "集計中です。", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        subPara_new()
    End Sub
#End Region

#Region "公開処理"
    '/ ===================================================================================
    '   機能：パラメータを空にする
    '/ ===================================================================================
    Public Sub subPara_new()
        ReDim gPara基本(PARA_MAX)
        ReDim gPara取得(PARA_MAX)
        ReDim gPara明細(PARA_MAX)
        ReDim gParaヒント(PARA_MAX)
        For I As Integer = 0 To PARA_MAX
            gPara基本(I).intGroup = -1
        Next
        gintDataTableNo = 0
        gintBaraType = 0
        gintTanaDate = 0
        gstrHINBANFrom = ""
        gstrHINBANTo = ""
        mblnTenpoFree = False
        mudtTENPO_SET = {}
        mintTENPO_Free_MAX = 0
    End Sub

    '/ ===================================================================================
    '   機能：集計中の窓を出して集計し、閉じる
    '/ ===================================================================================
    Public Shadows Function ShowDialog() As DialogResult
        ' Unlike Form.ShowDialog, which shows the form modally and waits for it to close, this
        ' stub shows it modelessly only when gblnFrmDisp is set, aggregates on the calling thread,
        ' hides the form and returns OK even when sub集計 has set gblnCancel.
        If gblnFrmDisp Then
            Show()
            Refresh()
        End If
        sub集計()
        Hide()
        Return DialogResult.OK
    End Function
#End Region

#Region "集計"
    Private Sub sub集計()
        gblnCancel = False
        Try
            Dim dsDB As DataSet = gFncDB_Read()
            Dim dtbOut As New DataTable
            Dim dicGroup As New Dictionary(Of String, DataRow)
            Dim blnTotal As Boolean = False

            'グループ化する項目（intGroup 順）
            Dim lstGroup As New List(Of Integer)
            For Each intNo As Integer In mdic項目.Keys
                If gPara基本(intNo).intGroup >= 0 Then lstGroup.Add(intNo)
            Next
            lstGroup.Sort(Function(a, b) gPara基本(a).intGroup.CompareTo(gPara基本(b).intGroup))
            For Each intNo As Integer In lstGroup
                dtbOut.Columns.Add("G" & mdic項目(intNo), dsDB.Tables("URIAGE").Columns(mdic項目(intNo)).DataType)
            Next

            If gPara取得(51).blnGetFlag Then dtbOut.Columns.Add("URIALL_KOSU", GetType(Decimal)).DefaultValue = 0D
            For intGet As Integer = 1 To PARA_MAX
                If gPara取得(intGet).blnGetFlag And gPara取得(intGet).intTotal41 <> 0 Then blnTotal = True
            Next
            If blnTotal Then dtbOut.Columns.Add("TOT1_KOSU", GetType(Decimal)).DefaultValue = 0D

            For intGet As Integer = 1 To PARA_MAX
                If Not gPara取得(intGet).blnGetFlag Then Continue For
                Dim bln売上 As Boolean = (intGet = 11 Or intGet = 41 Or intGet = 51)

                For Each dRow As DataRow In dsDB.Tables(If(bln売上, "URIAGE", "ZAIKO")).Rows
                    If Not bln売上 AndAlso CInt(dRow("KBN")) <> intGet Then Continue For
                    If Not Fnc抽出(dRow) Then Continue For

                    Dim objKey(lstGroup.Count - 1) As Object
                    For I As Integer = 0 To lstGroup.Count - 1
                        objKey(I) = dRow(mdic項目(lstGroup(I)))
                    Next
                    Dim strKey As String = String.Join(vbTab, objKey)
                    If Not dicGroup.ContainsKey(strKey) Then
                        dicGroup(strKey) = dtbOut.Rows.Add(objKey)
                    End If

                    Dim decKosu As Decimal = CDec(dRow("KOSU"))
                    If intGet = 51 Then dicGroup(strKey)("URIALL_KOSU") = CDec(dicGroup(strKey)("URIALL_KOSU")) + decKosu
                    If blnTotal Then
                        dicGroup(strKey)("TOT1_KOSU") = CDec(dicGroup(strKey)("TOT1_KOSU")) + gPara取得(intGet).intTotal41 * decKosu
                    End If
                Next
            Next

            gudtOutTable_1 = dtbOut
        Catch ex As Exception
            gblnCancel = True
            MsgBox("データベースを読めないため、集計できませんでした。" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, Text)
        End Try
    End Sub

    '/ ===================================================================================
    '   機能：抽出条件（blnWhereFlag の項目）に合う行か
    '/ ===================================================================================
    Private Function Fnc抽出(ByVal dRow As DataRow) As Boolean
        For Each intNo As Integer In mdic項目.Keys
            If Not gPara基本(intNo).blnWhereFlag Then Continue For
            Select Case True
                Case intNo = 26
                    Dim strHINBAN As String = CStr(dRow("HINBAN"))
                    If String.CompareOrdinal(strHINBAN, gstrHINBANFrom) < 0 Or String.CompareOrdinal(strHINBAN, gstrHINBANTo) > 0 Then Return False
                Case intNo = 3 And mblnTenpoFree
                    If Array.IndexOf(mudtTENPO_SET, CInt(dRow("TENPO")), 0, mintTENPO_Free_MAX) < 0 Then Return False
                Case Else
                    Dim lngValue As Long = CLng(dRow(mdic項目(intNo)))
                    If lngValue < gPara基本(intNo).lngFrom Or lngValue > gPara基本(intNo).lngTo Then Return False
            End Select
        Next
        Return True
    End Function
#End Region

End Class

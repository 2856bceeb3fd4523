'/ ===================================================================================
'   代用品：共通データベースクラス ClsCommDB の代わり
'   メッセージ取得、移動伝票番号の採番、マスタの受け渡しを代用データベースで行う。
'/ ===================================================================================
Public Class ClsCommDB

#Region "メンバー定義"
    Public mstrMsg_1 As String = ""
    Public mstrMsg_2 As String = ""
    Public mintIdotzSEQ_999 As Integer
#End Region

#Region "マスタ取得"
    '/ ===================================================================================
    '   機能：テーブルを名前で渡す
    '/ ===================================================================================
    Public Function FncGET_TABLE(ByVal strTable As String) As DataTable
        Return gFncDB_Read().Tables(strTable)
    End Function
#End Region

#Region "メッセージ取得"
    '/ ===================================================================================
    '   機能：メッセージ intNo を mstrMsg_1・mstrMsg_2 へ（{0} は intArg に置換）
    '/ ===================================================================================
    Public Function FncGET_MSG(ByVal intNo As Integer, ByVal intArg As Integer) As Boolean
        mstrMsg_1 = ""
        mstrMsg_2 = ""
        For Each dRow As DataRow In FncGET_TABLE("MSG").Rows
            If CInt(dRow("NO")) = intNo Then
                mstrMsg_1 = Replace(CStr(dRow("MSG_1")), "{0}", CStr(intArg))
                mstrMsg_2 = Replace(CStr(dRow("MSG_2")), "{0}", CStr(intArg))
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region "移動伝票番号採番"
    '/ ===================================================================================
    '   機能：IDOTZ の次の番号（1～999、999 の次は 1）を mintIdotzSEQ_999 へ取り、保存する
    '/ ===================================================================================
    Public Function pfcGetIdotzSEQ_999() As Boolean
        Dim dsDB As DataSet = gFncDB_Read()
        For Each dRow As DataRow In dsDB.Tables("SEQ").Rows
            If CStr(dRow("ID")) = "IDOTZ" Then
                mintIdotzSEQ_999 = CInt(dRow("NO")) Mod 999 + 1
                dRow("NO") = mintIdotzSEQ_999
                gSubDB_Write(dsDB)
                Return True
            End If
        Next
        Return False
    End Function
#End Region

End Class

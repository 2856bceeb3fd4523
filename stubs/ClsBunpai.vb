'/ ===================================================================================
'   代用品：分配データクラス ClsBunpai の代わり
'   ヘッダ項目と明細 mudtBUNPAI を代用データベースの BUNPAI へ書き込む。
'/ ===================================================================================
Public Class ClsBunpai

#Region "メンバー定義"
    Public Structure udtBUNPAI
        Public mintTENPO As Integer
        Public mintMGYO As Integer
        Public mintGYO As Integer
        Public mstrHINBAN As String
        Public mintCOLONO As Integer
        Public mintSIZENO As Integer
        Public mlngJAN As Long
        Public mintOUTTENPO As Integer
        Public mintKOSU As Integer
        Public mintPRDATE As Integer
    End Structure

    Private Const BUNPAI_ROOM As Integer = 999

    Public mintBUNPAI_Max As Integer
    Public mintKAISYA As Integer
    Public mintBFLAG As Integer
    Public mintSDATE As Integer
    Public mintDENP As Integer
    Public mintTNMTNO As Integer
    Public mstrPGMID As String = ""
    Public mudtBUNPAI(BUNPAI_ROOM - 1) As udtBUNPAI
#End Region

#Region "初期化"
    Public Sub sub分配_Clear_All()
        mintBUNPAI_Max = 0
        mintKAISYA = 0
        mintBFLAG = 0
        mintSDATE = 0
        mintDENP = 0
        mintTNMTNO = 0
        mstrPGMID = ""
        ReDim mudtBUNPAI(BUNPAI_ROOM - 1)
    End Sub
#End Region

#Region "新規登録"
    '/ ===================================================================================
    '   機能：mudtBUNPAI(0～mintBUNPAI_Max-1) をヘッダ付きで BUNPAI へ登録する
    '   戻値：True 登録した / False 同じ会社・日付・伝票・行・明細行がある、または書けない
    '/ ===================================================================================
    Public Function fnc分配_新規() As Boolean
        Try
            Dim dsDB As DataSet = gFncDB_Read()
            Dim dtbBUNPAI As DataTable = dsDB.Tables("BUNPAI")

            For I As Integer = 0 To mintBUNPAI_Max - 1
                For Each dRow As DataRow In dtbBUNPAI.Rows
                    If CInt(dRow("KAISYA")) = mintKAISYA And CInt(dRow("SDATE")) = mintSDATE _
                       And CInt(dRow("DENP")) = mintDENP And CInt(dRow("GYO")) = mudtBUNPAI(I).mintGYO _
                       And CInt(dRow("MGYO")) = mudtBUNPAI(I).mintMGYO Then
                        Return False
                    End If
                Next
            Next

            For I As Integer = 0 To mintBUNPAI_Max - 1
                With mudtBUNPAI(I)
                    dtbBUNPAI.Rows.Add(mintKAISYA, mintBFLAG, .mintTENPO, mintSDATE, mintDENP, .mintMGYO, .mintGYO, _
                                       .mstrHINBAN, .mintCOLONO, .mintSIZENO, .mlngJAN, .mintOUTTENPO, .mintKOSU, _
                                       .mintPRDATE, mintTNMTNO, mstrPGMID)
                End With
            Next

            gSubDB_Write(dsDB)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Class

'/ ===================================================================================
'   選択店舗：Frmプリント範囲 が読込時に店舗マスタの全店をコード順で入れる
'/ ===================================================================================
Public Class Frm店舗選択

    Public Structure udtTENPO_SET
        Public intCd As Integer
        Public strTNM As String
    End Structure

    ''' <summary>
    ''' The number of filled entries; Frmプリント範囲 sets it to the array length.
    ''' </summary>
    Public mintTenpo_Max As Integer
    Public mudtTENPO_SET() As udtTENPO_SET

End Class

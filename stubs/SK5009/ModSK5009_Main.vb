'/ ===================================================================================
'   代用品：分配データ印字 SK5009 の代わり
'   代用データベースの BUNPAI を 1 行ずつ（伝票、行、出荷店、入荷店、品番、カラー、サイズ、
'   JAN、数量）データベースの横の SK5009.txt へ書いて終わる。プリンタは使わない。
'/ ===================================================================================
Module ModSK5009_Main

    Public Sub Main()
        Dim strPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(IO.Path.GetFullPath(gFncDB_Path())), "SK5009.txt")

        Using objWriter As New IO.StreamWriter(strPath, False)
            For Each dRow As DataRow In gFncDB_Read().Tables("BUNPAI").Rows
                objWriter.WriteLine(String.Join(vbTab, dRow("DENP"), dRow("GYO"), dRow("TENPO"), dRow("OUTTENPO"), _
                    dRow("HINBAN"), dRow("COLONO"), dRow("SIZENO"), dRow("JAN"), dRow("KOSU")))
            Next
        End Using
    End Sub

End Module

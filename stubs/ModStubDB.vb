'/ ===================================================================================
'   代用品：社内データベースの代わり
'   DataSet を XML ファイル（スキーマ付き）に置き、接続のたびに読み、更新後に書き戻す。
'   ファイルは環境変数 SK5104A_DB で指定し、なければ実行ファイルの横の SK5104A_DB.xml。
'/ ===================================================================================
Public Module ModStubDB

    Public Const DB_ENV As String = "SK5104A_DB"

    Public Function gFncDB_Path() As String
        Dim strPath As String = Environment.GetEnvironmentVariable(DB_ENV)
        If String.IsNullOrEmpty(strPath) Then
            strPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SK5104A_DB.xml")
        End If
        Return strPath
    End Function

    Public Function gFncDB_Read() As DataSet
        Dim dsDB As New DataSet
        dsDB.ReadXml(gFncDB_Path(), XmlReadMode.ReadSchema)
        Return dsDB
    End Function

    Public Sub gSubDB_Write(ByVal dsDB As DataSet)
        dsDB.WriteXml(gFncDB_Path(), XmlWriteMode.WriteSchema)
    End Sub

End Module

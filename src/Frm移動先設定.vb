''' <summary>
''' A dialog for splitting a quantity of one color and size from a source store across destination
''' stores. Before showing it, the caller sets the source store, color, size and stock fields and
''' passes a store table through pmdtb店舗. On load, every store except the source is put into both
''' mdtb移動 and the grid, with a quantity of 0. Each edit to the quantity column is checked so that
''' the sum of all rows never exceeds the source stock. Execute copies the grid quantities into
''' mdtb移動 by store code and sets gblnOut_Flag, which the caller reads with the table after the form
''' closes.
''' </summary>
Public Class Frm移動先設定

#Region "メンバー定義"

    ''' <summary>
    ''' Result table with columns CD (primary key), NAME and KOSU; it is public so the caller can
    ''' read the quantities after closing.
    ''' </summary>
    Public mdtb移動 As New DataTable
    Private mdtb店舗 As New DataTable

    Public gintRow As Integer
    Public gintCol As Integer
    Public gintTenpo As Integer
    Public gstrTenpoNm As String
    Public gintColor As Integer
    Public gstrColorNm As String
    Public gintSize As Integer
    Public gstrSizeNm As String
    ''' <summary>
    ''' Source stock; it is shown in txt移動元在庫, and the validation reads that text box back as the
    ''' upper limit for the destination total.
    ''' </summary>
    Public gdecOutKosu As Decimal
    ''' <summary>
    ''' Set to True only when Execute finishes with a nonzero total; exit and a zero total leave it
    ''' False.
    ''' </summary>
    Public gblnOut_Flag As Boolean

    Public gblnRet As Boolean
    Private mintKosu As Integer
    Private mblnDisp As Boolean = False

#End Region

#Region "プロパティ定義"

    ''' <summary>
    ''' Write-only; the store table must be set before Load, because Submdtb移動_Set reads it there.
    ''' </summary>
    Public WriteOnly Property pmdtb店舗() As DataTable
        Set(ByVal value As DataTable)
            mdtb店舗 = value
        End Set
    End Property

#End Region

#Region "戻るボタン押下"

    '/ ===================================================================================
    '   機能：戻るボタン押下
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        ' mdtb移動 is left as Load built it, so every KOSU stays 0.
        gblnOut_Flag = False
        Me.Close()

    End Sub

#End Region

#Region "中止ボタン押下"

    '/ ===================================================================================
    '   機能：中止ボタン押下
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim i As Integer

        ' 編集中の個数は確定せずに捨てる
        dgv移動先店舗.CancelEdit()

        'INSERTする際にデフォルト値が設定されていないため
        For i = 0 To dgv移動先店舗.RowCount - 1
            ' Only the grid is reset; mdtb移動 is written only by Execute.
            dgv移動先店舗.Rows(i).Cells(2).Value = 0
        Next i

        txt移動先合計.Text = "0"

        dgv移動先店舗.CurrentCell = dgv移動先店舗.Rows(0).Cells(2)
        dgv移動先店舗.Focus()
    End Sub

#End Region

#Region "実行ボタン押下"

    '/ ===================================================================================
    '   機能：実行ボタン押下
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub cmdExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExec.Click
        Dim i As Integer
        Dim key(0) As Object
        Dim objrow As DataRow
        Dim intTotal As Integer = 0

        ' 編集中の個数を在庫数と照らして確定する。在庫数オーバーのときは実行しない
        If Not (Me.Validate() AndAlso dgv移動先店舗.EndEdit()) Then Exit Sub

        ' Each grid row is matched to its table row through the code in column 1. Rows whose code
        ' is not found are skipped and do not count toward the total.
        For i = 0 To dgv移動先店舗.Rows.Count - 1
            key(0) = CInt(dgv移動先店舗.Item(1, i).Value)
            objrow = mdtb移動.Rows.Find(key)
            If objrow Is Nothing Then Continue For

            objrow("KOSU") = CInt(Val(dgv移動先店舗.Item(2, i).Value))
            intTotal = intTotal + CInt(Val(dgv移動先店舗.Item(2, i).Value))

        Next

        ' Example: quantities 0, 3 and 2 give a total of 5, so the flag becomes True. If every row
        ' is 0, the form closes as if Exit had been pressed.
        If intTotal = 0 Then
            gblnOut_Flag = False
            Me.Close()
        Else
            gblnOut_Flag = True
            Me.Close()
        End If

    End Sub

#End Region

#Region "KeyDownイベント"

    '/ ===================================================================================
    '   機能：Formキー押下処理
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub Frm移動先設定_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Function keys map to the buttons: F1 is Exit, F3 is Cancel and F12 is Execute.
        Select Case e.KeyCode
            Case Keys.F1
                cmdExit_Click(sender, New System.EventArgs())
            Case Keys.F3
                cmdCancel_Click(sender, New System.EventArgs())
            Case Keys.F12
                cmdExec_Click(sender, New System.EventArgs())
        End Select

    End Sub

#End Region

#Region "Loadイベント"

    '/ ===================================================================================
    '   機能：Formロード処理
    '   引数：1.sender : sender
    ' 　      2.e      : アクション
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub Frm移動先設定_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The schema must exist, or the table must be emptied, before Submdtb移動_Set adds rows, or
        ' rows from an earlier showing would remain.
        Submdtb移動_New_Set()

        txt移動元店舗.Text = Format(gintTenpo, "0")
        lbl移動元店舗名.Text = gstrTenpoNm
        txt移動元在庫.Text = Format(gdecOutKosu, "#,##0")
        txt移動先合計.Text = "0"

        lblカラー.Text = gstrColorNm
        lblサイズ.Text = gstrSizeNm

        Submdtb移動_Set()

        dgv移動先店舗.CurrentCell = dgv移動先店舗.Rows(0).Cells(2)
        dgv移動先店舗.Focus()

    End Sub

#End Region

#Region "Submdtb移動_New_Set（データテーブル新規登録処理）"
    '/ ===================================================================================
    '   機能：SubMdtb移動_New_Set（データテーブル新規登録処理）
    '   引数：なし
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub Submdtb移動_New_Set()

        ' The schema is built only once. If the table already has columns, only its rows are
        ' cleared.
        If mdtb移動.Columns.Count = 0 Then
            mdtb移動 = New DataTable

            mdtb移動.Clear()
            Dim cols(0) As DataColumn


            cols(0) = mdtb移動.Columns.Add("CD", GetType(Integer))
            mdtb移動.Columns("CD").DefaultValue = 0
            ' CD is the primary key so that Execute can call Rows.Find with a store code.
            mdtb移動.PrimaryKey = cols

            mdtb移動.Columns.Add("NAME", GetType(String))
            mdtb移動.Columns("NAME").DefaultValue = ""

            mdtb移動.Columns.Add("KOSU", GetType(Integer))
            mdtb移動.Columns("KOSU").DefaultValue = 0
        Else
            mdtb移動.Clear()
        End If

    End Sub
#End Region

#Region "Submdtb移動_Set（登録処理）"
    '/ ===================================================================================
    '   機能：Submdtb移動_Set（登録処理）
    '   引数：なし
    '   戻値：なし
    '   機能：
    '   備考：
    '/ ===================================================================================
    Private Sub Submdtb移動_Set()

        Dim r As Integer
        Dim rowx As DataRow
        Dim intCd As Integer

        ' The loop starts at index 1, so the first row of the store table is never offered. The
        ' source store gintTenpo is excluded as well.
        For r = 1 To mdtb店舗.Rows.Count - 1
            rowx = mdtb店舗.Rows(r)

            intCd = CInt(rowx("CD"))

            If intCd <> gintTenpo Then
                Dim newrow As DataRow = mdtb移動.NewRow()

                newrow("CD") = intCd
                newrow("NAME") = CStr(rowx("NAME"))
                newrow("KOSU") = 0

                mdtb移動.Rows.Add(newrow)
            End If

        Next r

        ' Grid rows follow the table order: column 0 is the name, column 1 is the code as text,
        ' and column 2 is the quantity as text.
        For r = 0 To mdtb移動.Rows.Count - 1
            rowx = mdtb移動.Rows(r)
            dgv移動先店舗.Rows.Add()
            dgv移動先店舗.Rows(r).Cells(0).Value = CStr(rowx("NAME"))
            dgv移動先店舗.Rows(r).Cells(1).Value = Format(CInt(rowx("CD")), "")
            dgv移動先店舗.Rows(r).Cells(2).Value = "0"
        Next r

    End Sub
#End Region

#Region "dgv移動先店舗_CellValidating"
    Private Sub dgv移動先店舗_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgv移動先店舗.CellValidating

        Dim i As Integer
        Dim intKosu As Integer
        Dim intKosu_Kei As Integer = 0

        ' Only the quantity column is checked. The row being validated is left out of the sum, and
        ' its own value is added separately.
        If e.ColumnIndex = 2 Then
            For i = 0 To dgv移動先店舗.Rows.Count - 1
                If i <> e.RowIndex Then intKosu_Kei = intKosu_Kei + CInt(Val(dgv移動先店舗.Item(2, i).Value))
            Next i

            ' While the cell is in edit mode, the typed text has not yet reached the cell value,
            ' so it is read from the editing control.
            If dgv移動先店舗.EditingControl Is Nothing Then
                intKosu = CInt(Val(dgv移動先店舗.Item(2, e.RowIndex).Value))
            Else
                intKosu = CInt(Val(dgv移動先店舗.EditingControl.Text))
            End If

            ' Example: with stock 10 and other rows at 3 and 4, typing 5 gives 12, which is over
            ' the limit, so the edit is cancelled and the cell keeps focus. Typing 2 gives 9,
            ' which is shown as the total.
            If intKosu_Kei + intKosu > CInt(txt移動元在庫.Text) Then
                MsgBox("在庫数オーバー", MsgBoxStyle.OkOnly, "確認")
                e.Cancel = True
            Else
                txt移動先合計.Text = (intKosu_Kei + intKosu).ToString
            End If

        End If

    End Sub

    Private TextEditControl As DataGridViewTextBoxEditingControl
    Private Sub dgv移動先店舗_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv移動先店舗.EditingControlShowing
        ' The grid reuses its editing control. The handler is attached here and detached in
        ' CellEndEdit, so only one KeyPress handler is active at a time.
        TextEditControl = CType(e.Control, DataGridViewTextBoxEditingControl)
        AddHandler TextEditControl.KeyPress, AddressOf TextEditControl_KeyPress
    End Sub

    '禁止文字を入力する事を抑制するKeyPressイベント
    Private Sub TextEditControl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '対象のカラムか確認する
        Select Case dgv移動先店舗.CurrentCell.ColumnIndex
            Case 2 '個数
                '入力された文字が0～9、バックスペースでない時はイベントをキャンセルする
                Select Case e.KeyChar
                    ' Only digits and Backspace get through, so Val and CInt in the other handlers
                    ' see digit-only text; pasted text is not filtered here.
                    Case ChrW(Keys.Back), "0"c To "9"c
                        '処理なし
                    Case Else
                        '他の文字が入力されたときは、イベントをキャンセルする
                        e.Handled = True
                End Select
        End Select
    End Sub

    Private Sub dgv移動先店舗_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv移動先店舗.CellEndEdit
        ' Detaching here, to match the AddHandler in EditingControlShowing, keeps the handler from
        ' running more than once per key.
        RemoveHandler TextEditControl.KeyPress, AddressOf TextEditControl_KeyPress
    End Sub
#End Region


End Class

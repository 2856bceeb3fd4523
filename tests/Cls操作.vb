Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports GrapeCity.Win.ElTabelle

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

'/ ===================================================================================
'   テスト用の利用者：SK5104A を Sub Main から起動し、画面が前面に出るたびに予定の操作を
'   順に行う。操作はタイマーで行うので、モーダル画面やメッセージボックスの中でも進む。
'   予定がなくなれば画面をすべて閉じて Sub Main を終わらせる。データベースは各自の複製。
'/ ===================================================================================
Public Class Cls操作

#Region "メンバー定義"
    ''' <summary>
    ''' Type name that SubTick and SubClose use to recognise a message box; 応答 reads that form's
    ''' non-public msgbox_text field by reflection.
    ''' </summary>
    Private Const MSGBOX As String = "MessageBoxForm"

    ''' <summary>
    ''' Steps in plan order, each keyed by the simple type name of the form that must be in front;
    ''' only the head runs, so an unmet step blocks every later one until the deadline.
    ''' </summary>
    Private mqueStep As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private mobjError As Exception
    Private mdtmLimit As Date
    Public ReadOnly mstrDir As String
#End Region

#Region "準備"
    Public Sub New()
        ' Each instance gets a fresh folder and database copy, and the process-wide environment
        ' variable points gFncDB_Path in every stub at that copy, hence the assembly attribute
        ' disabling parallel tests.
        mstrDir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mstrDir)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SK5104A_DB.xml"), Path.Combine(mstrDir, "SK5104A_DB.xml"))
        Environment.SetEnvironmentVariable(DB_ENV, Path.Combine(mstrDir, "SK5104A_DB.xml"))
        mintMaker_B = 0
        mstrHINBAN_B = Nothing
    End Sub

    '/ 複製したデータベースを書き換える
    Public Sub DB変更(ByVal objChange As Action(Of DataSet))
        Dim dsDB As DataSet = gFncDB_Read()
        objChange(dsDB)
        gSubDB_Write(dsDB)
    End Sub
#End Region

#Region "予定"
    '/ 型 T の画面が前面に出たら行う
    Public Function 画面(Of T As Form)(ByVal objAction As Action(Of T)) As Cls操作
        ' Only queues: the lambda casts the front form back to T, and returning Me lets steps be
        ' chained in the order the screens are expected.
        mqueStep.Enqueue(New KeyValuePair(Of String, Action(Of Form))(GetType(T).Name, Sub(f) objAction(CType(f, T))))
        Return Me
    End Function

    '/ メッセージボックスが出たら文言を確かめて答える
    Public Function 応答(ByVal strText As String, ByVal objAnswer As DialogResult) As Cls操作
        mqueStep.Enqueue(New KeyValuePair(Of String, Action(Of Form))(MSGBOX,
            Sub(f)
                Dim objField As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Assert.Contains(strText, CStr(objField.GetValue(f)))
                f.DialogResult = objAnswer
            End Sub))
        Return Me
    End Function

    '/ 最初の画面で基準日と期間（1:日 2:週 3:月）を選び、商品の行をダブルクリックする
    Public Function 商品選択(ByVal intRow As Integer, Optional ByVal intPeriod As Integer = 1) As Cls操作
        Return 画面(Of Frmプリント範囲)(
            Sub(f)
                f.txt日付From.Text = "2026/12/10"
                CType(f.Controls("rbn2_" & intPeriod), RadioButton).Checked = True
                ダブルクリック(f.dgv商品, intRow)
            End Sub)
    End Function

    '/ 新しいスレッドで Sub Main を動かし、予定をすべて行ったことを確かめる
    Public Sub 実行()
        mdtmLimit = Now.AddSeconds(20)
        ' Unhandled exceptions in UI event handlers arrive here instead of ending the thread, and
        ' are turned into test failures.
        AddHandler Application.ThreadException, AddressOf SubThreadException
        Dim objThread As New Threading.Thread(
            Sub()
                Try
                    ' The timer is created on the STA thread before Main, so its ticks come from
                    ' whichever message loop Main or its dialogs run there.
                    SubTimer()
                    ModSK5104AA_Main.Main()
                Catch ex As Exception
                    SubFail(ex)
                End Try
            End Sub)
        objThread.SetApartmentState(Threading.ApartmentState.STA)
        objThread.Start()
        objThread.Join()
        RemoveHandler Application.ThreadException, AddressOf SubThreadException
        ' ExceptionDispatchInfo keeps the original stack trace; this check comes before the queue
        ' check because SubFail empties the queue.
        If mobjError IsNot Nothing Then ExceptionDispatchInfo.Capture(mobjError).Throw()
        Assert.Empty(mqueStep)
    End Sub
#End Region

#Region "タイマー"
    Private Sub SubTimer()
        Dim objTimer As New Timer With {.Interval = 50}
        AddHandler objTimer.Tick, AddressOf SubTick
        objTimer.Start()
    End Sub

    Private Sub SubTick(ByVal sender As Object, ByVal e As EventArgs)
        Dim frmTop As Form = Nothing
        ' The last visible form in Application.OpenForms counts as the front one, e.g. a message
        ' box opened over Frm店間移動設定.
        For Each frm As Form In Application.OpenForms
            If frm.Visible Then frmTop = frm
        Next
        If frmTop Is Nothing Then Exit Sub
        Dim strType As String = frmTop.GetType().Name

        ' After a timeout the queue is empty, so the later branches close the forms one per tick
        ' and Main returns.
        If Now > mdtmLimit Then SubFail(New TimeoutException("待ち切れなかった画面：" & strType))

        If mqueStep.Count > 0 AndAlso mqueStep.Peek().Key = strType Then
            '次の操作用に新しいタイマーを動かす（操作中に出るモーダル画面の中で進むため）
            CType(sender, Timer).Dispose()
            ' With the old timer disposed, only the new one ticks while this action is still on
            ' the stack, and steps queued after it, such as 応答, are met inside the nested loop of
            ' any dialog the action opens.
            Dim objStep As KeyValuePair(Of String, Action(Of Form)) = mqueStep.Dequeue()
            SubTimer()
            Try
                objStep.Value.Invoke(frmTop)
            Catch ex As Exception
                SubFail(ex)
            End Try
        ElseIf strType = MSGBOX Or strType = "Frm移動先設定" Then
            SubFail(New Exception("予定にない画面：" & strType))
            SubClose(frmTop)
        ElseIf mqueStep.Count = 0 Then
            '予定が終われば前面の画面から閉じていく
            SubClose(frmTop)
        End If
    End Sub

    Private Sub SubClose(ByVal frm As Form)
        ' A message box is dismissed through DialogResult, which ends its modal loop.
        If frm.GetType().Name = MSGBOX Then frm.DialogResult = DialogResult.Cancel Else frm.Close()
    End Sub

    Private Sub SubThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        SubFail(e.Exception)
    End Sub

    '/ 最初の失敗を残し、残りの予定をやめる
    Private Sub SubFail(ByVal ex As Exception)
        If mobjError Is Nothing Then mobjError = ex
        mqueStep.Clear()
    End Sub
#End Region

#Region "利用者の操作"
    '/ キーを押す（KeyPreview の画面はフォームが受ける）
    Public Shared Sub キー(ByVal ctl As Control, ByVal objKey As Keys, Optional ByVal blnUp As Boolean = False)
        Dim strMethod As String = If(blnUp, "OnKeyUp", "OnKeyDown")
        ' Invokes the protected handler on ctl itself, bypassing key routing; the arguments carry
        ' the key alone, without modifier flags.
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(objKey)})
    End Sub

    '/ 文字を打つ。打ち消されたら True
    Public Shared Function 打鍵(ByVal ctl As Control, ByVal chrKey As Char) As Boolean
        Dim objArgs As New KeyPressEventArgs(chrKey)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {objArgs})
        Return objArgs.Handled
    End Function

    '/ 一覧の行をダブルクリックする
    Public Shared Sub ダブルクリック(ByVal dgv As DataGridView, ByVal intRow As Integer)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {New DataGridViewCellEventArgs(0, intRow)})
    End Sub

    '/ シートのセルをクリックする
    Public Shared Sub クリック(ByVal mrs As MultiRowSheet, ByVal intRow As Integer, ByVal intCol As Integer)
        ' Invokes the sheet's private CellClickEvent delegate directly; with no handler attached
        ' the field is Nothing and the call throws.
        Dim objEvent As [Delegate] = CType(GetType(MultiRowSheet).GetField("CellClickEvent", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mrs), [Delegate])
        objEvent.DynamicInvoke(mrs, New MClickEventArgs(New MPosition(intRow, intCol)))
    End Sub

    '/ 移動先の個数を入力し、次の行へ移って確定する
    Public Shared Sub 個数入力(ByVal dgv As DataGridView, ByVal intRow As Integer, ByVal strKosu As String)
        dgv.CurrentCell = dgv(2, intRow)
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = strKosu
        ' Moving to the next row commits the typed value; Mod wraps the last row to row 0, e.g.
        ' row 3 of 4 rows goes to row 0.
        dgv.CurrentCell = dgv(2, (intRow + 1) Mod dgv.RowCount)
    End Sub

    '/ シートの値
    Public Shared Function 値(ByVal mrs As MultiRowSheet, ByVal intRow As Integer, ByVal strKey As String) As Decimal
        Return CDec(mrs(intRow, strKey).Value)
    End Function
#End Region

End Class

'/ ===================================================================================
'   代用品：GrapeCity ElTabelle の MultiRowSheet（表示用グリッド）の代わり
'   テンプレート（列見出し行・列・セルのキーとエディタ）に従って見出しと行を描き、
'   データセルのクリックを CellClick で画面へ渡す。編集機能は持たない。
'/ ===================================================================================
Imports System.ComponentModel
Imports System.Globalization
Imports GrapeCity.Win.ElTabelle.Editors

Namespace GrapeCity.Win.ElTabelle

#Region "列挙型・小クラス"
    Public Enum MKeyAction
        None
    End Enum

    Public Enum DirectionMode
        None
    End Enum

    Public Enum BorderLineStyle
        None
    End Enum

    Public Enum Borders
        All = 15
    End Enum

    Public Class GridEditor
        Public Overridable Function FncText(ByVal objValue As Object) As String
            Return CStr(objValue)
        End Function
    End Class

    Public Class GridLine
        Public Shared ReadOnly Empty As New GridLine
    End Class

    Public Class BorderLine
        Public ReadOnly colColor As Color
        ''' <summary>
        ''' In this stub the style argument is ignored and only the color is kept, so borders are
        ''' always drawn as a plain one-pixel line. ElTabelle draws the requested line style.
        ''' </summary>
        Public Sub New(ByVal colColor As Color, ByVal intStyle As BorderLineStyle)
            Me.colColor = colColor
        End Sub
    End Class

    Public Class TRange
        Public ReadOnly intC1, intR1, intC2, intR2 As Integer
        Public Sub New(ByVal intC1 As Integer, ByVal intR1 As Integer, ByVal intC2 As Integer, ByVal intR2 As Integer)
            Me.intC1 = intC1 : Me.intR1 = intR1 : Me.intC2 = intC2 : Me.intR2 = intR2
        End Sub
        Public Function FncContains(ByVal intC As Integer, ByVal intR As Integer) As Boolean
            Return intC >= intC1 And intC <= intC2 And intR >= intR1 And intR <= intR2
        End Function
    End Class

    Public Class MPosition
        Public ReadOnly MRow, Column As Integer
        Public Sub New(ByVal intMRow As Integer, ByVal intColumn As Integer)
            MRow = intMRow : Column = intColumn
        End Sub
    End Class

    Public Class MClickEventArgs
        Inherits EventArgs
        Public ReadOnly Position As MPosition
        Public Sub New(ByVal objPosition As MPosition)
            Position = objPosition
        End Sub
    End Class

    Public Class ShortcutCollection
        Private mdicKeys As New Dictionary(Of Keys, MKeyAction())
        ''' <summary>
        ''' In this stub the keys are only recorded and nothing reads them, so no shortcut action
        ''' ever runs. ElTabelle performs the bound actions.
        ''' </summary>
        Public Sub Add(ByVal objKey As Keys, ByVal objActions As MKeyAction())
            mdicKeys(objKey) = objActions
        End Sub
    End Class

    Public Class RowHeaderInfo
        Public Property MaxMHeaders As Integer
        Public Property AllowResize As DirectionMode
    End Class

    Public Class RowFooterInfo
        Public Property MaxMFooters As Integer
    End Class
#End Region

#Region "テンプレート"
    '/ ===================================================================================
    '   列見出しのセル・範囲
    '/ ===================================================================================
    Public Class HeaderCell
        Public Property Caption As String = ""
        Public Property BackColor As Color = SystemColors.Control
        Public Property ForeColor As Color = SystemColors.ControlText
        Public Property Font As Font
        Public Property Value As Object
            Get
                Return Caption
            End Get
            Set(ByVal value As Object)
                Caption = CStr(value)
            End Set
        End Property
    End Class

    Public Class HeaderRange
        Private mlstCells As List(Of HeaderCell)
        Friend Sub New(ByVal lstCells As List(Of HeaderCell))
            mlstCells = lstCells
        End Sub
        Public WriteOnly Property BackColor As Color
            Set(ByVal value As Color)
                mlstCells.ForEach(Sub(c) c.BackColor = value)
            End Set
        End Property
        Public WriteOnly Property ForeColor As Color
            Set(ByVal value As Color)
                mlstCells.ForEach(Sub(c) c.ForeColor = value)
            End Set
        End Property
        Public WriteOnly Property Font As Font
            Set(ByVal value As Font)
                mlstCells.ForEach(Sub(c) c.Font = value)
            End Set
        End Property
    End Class

    '/ ===================================================================================
    '   列見出し（行の高さ・列幅・列数・見出しセル・結合）
    '/ ===================================================================================
    Public Class ColumnHeaders
        Private mobjTemplate As Template
        Private mintMaxColumns As Integer
        Friend mlstHeights As New List(Of Integer)
        Friend mdicWidths As New Dictionary(Of Integer, Integer)
        Friend mdicCells As New Dictionary(Of Point, HeaderCell)
        Friend mlstMerges As New List(Of TRange)
        Public Property Highlight As Boolean = True

        Friend Sub New(ByVal objTemplate As Template)
            mobjTemplate = objTemplate
        End Sub

        Public Property MaxColumns As Integer
            Get
                Return mintMaxColumns
            End Get
            Set(ByVal value As Integer)
                ' 減らした列より右の見出し・結合・セル設定は消す
                For Each objKey In New List(Of Point)(mdicCells.Keys)
                    If objKey.X >= value Then mdicCells.Remove(objKey)
                Next
                mlstMerges.RemoveAll(Function(r) r.intC2 >= value)
                For Each intCol In New List(Of Integer)(mobjTemplate.mdicCells.Keys)
                    If intCol >= value Then mobjTemplate.mdicCells.Remove(intCol)
                Next
                mintMaxColumns = value
            End Set
        End Property

        Public Sub SetRowHeight(ByVal intRow As Integer, ByVal intHeight As Integer)
            mlstHeights(intRow) = intHeight
        End Sub

        Public Sub SetColumnWidth(ByVal intCol As Integer, ByVal intWidth As Integer)
            mdicWidths(intCol) = intWidth
        End Sub

        Friend Function FncWidth(ByVal intCol As Integer) As Integer
            Return If(mdicWidths.ContainsKey(intCol), mdicWidths(intCol), 80)
        End Function

        Default Public ReadOnly Property Item(ByVal intCol As Integer, ByVal intRow As Integer) As HeaderCell
            Get
                Dim objKey As New Point(intCol, intRow)
                If Not mdicCells.ContainsKey(objKey) Then mdicCells(objKey) = New HeaderCell
                Return mdicCells(objKey)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal intC1 As Integer, ByVal intR1 As Integer, ByVal intC2 As Integer, ByVal intR2 As Integer) As HeaderRange
            Get
                Dim lstCells As New List(Of HeaderCell)
                For intC As Integer = intC1 To intC2
                    For intR As Integer = intR1 To intR2
                        lstCells.Add(Item(intC, intR))
                    Next
                Next
                Return New HeaderRange(lstCells)
            End Get
        End Property

        '/ 重なる結合は新しい結合に置き換える
        Public Sub Merge(ByVal objRange As TRange)
            mlstMerges.RemoveAll(Function(r) r.intC1 <= objRange.intC2 And r.intC2 >= objRange.intC1 _
                                         And r.intR1 <= objRange.intR2 And r.intR2 >= objRange.intR1)
            mlstMerges.Add(objRange)
        End Sub
    End Class

    '/ ===================================================================================
    '   データセルの設定（キー・エディタ・使用可否・文字色・罫線）
    '/ ===================================================================================
    Public Class CellTemplate
        Public Property Key As String = ""
        Public Property Editor As GridEditor
        Public Property Enabled As Boolean = True
        Public Property DisabledForeColor As Color = SystemColors.GrayText
        Friend objBorder As BorderLine
    End Class

    Public Class CellRange
        Private mlstCells As List(Of CellTemplate)
        Friend Sub New(ByVal lstCells As List(Of CellTemplate))
            mlstCells = lstCells
        End Sub
        Public WriteOnly Property Editor As GridEditor
            Set(ByVal value As GridEditor)
                mlstCells.ForEach(Sub(c) c.Editor = value)
            End Set
        End Property
        Public WriteOnly Property Enabled As Boolean
            Set(ByVal value As Boolean)
                mlstCells.ForEach(Sub(c) c.Enabled = value)
            End Set
        End Property
        Public WriteOnly Property DisabledForeColor As Color
            Set(ByVal value As Color)
                mlstCells.ForEach(Sub(c) c.DisabledForeColor = value)
            End Set
        End Property
        ''' <summary>
        ''' In this stub intBorders is ignored and the line is drawn around the whole cell
        ''' rectangle. ElTabelle applies the line only to the chosen sides.
        ''' </summary>
        Public Sub SetBorder(ByVal objLine As BorderLine, ByVal intBorders As Borders)
            mlstCells.ForEach(Sub(c) c.objBorder = objLine)
        End Sub
    End Class

    '/ ===================================================================================
    '   テンプレート：データ行は 1 行。セルは列番号で持つ
    '/ ===================================================================================
    Public Class Template
        Public ReadOnly ColumnHeaders As ColumnHeaders
        Friend mdicCells As New Dictionary(Of Integer, CellTemplate)

        Public Sub New()
            ColumnHeaders = New ColumnHeaders(Me)
        End Sub

        Public ReadOnly Property Cells(ByVal intCol As Integer, ByVal intRow As Integer) As CellTemplate
            Get
                If Not mdicCells.ContainsKey(intCol) Then mdicCells(intCol) = New CellTemplate
                Return mdicCells(intCol)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal intC1 As Integer, ByVal intR1 As Integer, ByVal intC2 As Integer, ByVal intR2 As Integer) As CellRange
            Get
                Dim lstCells As New List(Of CellTemplate)
                For intC As Integer = intC1 To intC2
                    lstCells.Add(Cells(intC, intR1))
                Next
                Return New CellRange(lstCells)
            End Get
        End Property
    End Class

    '/ ===================================================================================
    '   リソースに置くテンプレートの文字列形式：
    '   見出し行数;キー:列幅:見出し:数値書式;キー:列幅:見出し:数値書式;…
    '   見出しは 1 列目の見出し行すべてを結合して表示する。数値書式があれば数値エディタ。
    '/ ===================================================================================
    <TypeConverter(GetType(TemplateDataConverter))>
    Public Class TemplateData
        Private mstrText As String

        Public Sub New(ByVal strText As String)
            mstrText = strText
        End Sub

        Friend Function FncTemplate() As Template
            Dim objTemplate As New Template
            Dim strPart() As String = mstrText.Split(";"c)
            Dim intRows As Integer = CInt(strPart(0))

            With objTemplate.ColumnHeaders
                For intR As Integer = 1 To intRows
                    .mlstHeights.Add(20)
                Next
                .MaxColumns = strPart.Length - 1
                For intCol As Integer = 0 To .MaxColumns - 1
                    Dim strItem() As String = strPart(intCol + 1).Split(":"c)
                    objTemplate.Cells(intCol, 0).Key = strItem(0)
                    If strItem(1) <> "" Then .SetColumnWidth(intCol, CInt(strItem(1)))
                    .Item(intCol, 0).Caption = strItem(2)
                    If intRows > 1 Then .Merge(New TRange(intCol, 0, intCol, intRows - 1))
                    If strItem(3) <> "" Then objTemplate.Cells(intCol, 0).Editor = New NumberEditor With {.Format = strItem(3)}
                Next
            End With
            Return objTemplate
        End Function
    End Class

    Public Class TemplateDataConverter
        Inherits TypeConverter
        Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As Type) As Boolean
            Return sourceType Is GetType(String)
        End Function
        Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As CultureInfo, ByVal value As Object) As Object
            Return New TemplateData(CStr(value))
        End Function
    End Class
#End Region

#Region "シート"
    Public Class SheetCell
        Public Property Value As Object
    End Class

    Public Class MRow
        Public Property BackColor As Color = SystemColors.Window
        Friend mdicCells As New Dictionary(Of String, SheetCell)
    End Class

    '/ ===================================================================================
    '   シート本体
    '/ ===================================================================================
    Public Class MultiRowSheet
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const ROW_HEIGHT As Integer = 20

        Public Event CellClick(ByVal sender As Object, ByVal e As MClickEventArgs)

        Private mobjTemplate As New Template
        Private mlstRows As New List(Of MRow)
        Private mintMaxMRows As Integer
        Public Property AllowUserToAddMRows As Boolean
        ''' <summary>
        ''' In this stub the frozen-row settings are stored but never used, so all rows scroll
        ''' together. ElTabelle keeps frozen rows fixed.
        ''' </summary>
        Public Property FreezeMRows As Integer
        Public Property FreezeLine As GridLine
        Public Property ScrollBars As ScrollBars
        Public ReadOnly Shortcuts As New ShortcutCollection
        ''' <summary>
        ''' In this stub the row header and footer settings are never read by the drawing code, so
        ''' no row headers or footers appear. ElTabelle draws them.
        ''' </summary>
        Public ReadOnly RowHeaders As New RowHeaderInfo
        Public ReadOnly RowFooters As New RowFooterInfo

        Public Sub New()
            DoubleBuffered = True
            AutoScroll = True
            BackColor = SystemColors.AppWorkspace
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public WriteOnly Property Data As TemplateData
            Set(ByVal value As TemplateData)
                Template = value.FncTemplate()
            End Set
        End Property

        Public Property Template As Template
            Get
                Return mobjTemplate
            End Get
            Set(ByVal value As Template)
                mobjTemplate = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property ColumnHeaders As ColumnHeaders
            Get
                Return mobjTemplate.ColumnHeaders
            End Get
        End Property

        '/ 行を減らすと値は消えるが、行の背景色は行番号ごとに残る
        Public Property MaxMRows As Integer
            Get
                Return mintMaxMRows
            End Get
            Set(ByVal value As Integer)
                For I As Integer = value To mlstRows.Count - 1
                    mlstRows(I).mdicCells.Clear()
                Next
                Do While mlstRows.Count < value
                    mlstRows.Add(New MRow)
                Loop
                mintMaxMRows = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property MRows(ByVal intRow As Integer) As MRow
            Get
                Return mlstRows(intRow)
            End Get
        End Property

        '/ 最終行の次の行は、行の追加を許している間は書けば追加される
        Default Public ReadOnly Property Item(ByVal intRow As Integer, ByVal strKey As String) As SheetCell
            Get
                If intRow = mintMaxMRows And AllowUserToAddMRows Then MaxMRows = intRow + 1
                Dim dicCells As Dictionary(Of String, SheetCell) = mlstRows(intRow).mdicCells
                If Not dicCells.ContainsKey(strKey) Then dicCells(strKey) = New SheetCell
                Invalidate()
                Return dicCells(strKey)
            End Get
        End Property

        Public Sub Clear()
            mlstRows.ForEach(Sub(r) r.mdicCells.Clear())
            Invalidate()
        End Sub

#Region "描画"
        Private Function FncHeaderHeight(ByVal intR1 As Integer, ByVal intR2 As Integer) As Integer
            Dim intHeight As Integer = 0
            For intR As Integer = intR1 To intR2
                intHeight += ColumnHeaders.mlstHeights(intR)
            Next
            Return intHeight
        End Function

        Private Function FncLeft(ByVal intCol As Integer) As Integer
            Dim intX As Integer = 0
            For intC As Integer = 0 To intCol - 1
                intX += ColumnHeaders.FncWidth(intC)
            Next
            Return intX
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim intCols As Integer = ColumnHeaders.MaxColumns
            Dim intHeadRows As Integer = ColumnHeaders.mlstHeights.Count
            Dim intTop As Integer = FncHeaderHeight(0, intHeadRows - 1)
            Dim objSize As New Size(FncLeft(intCols), intTop + mintMaxMRows * ROW_HEIGHT)
            If AutoScrollMinSize <> objSize Then AutoScrollMinSize = objSize

            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            '列見出し
            For intR As Integer = 0 To intHeadRows - 1
                For intC As Integer = 0 To intCols - 1
                    Dim objRange As New TRange(intC, intR, intC, intR)
                    For Each objMerge As TRange In ColumnHeaders.mlstMerges
                        If objMerge.FncContains(intC, intR) Then objRange = objMerge
                    Next
                    If objRange.intC1 <> intC Or objRange.intR1 <> intR Then Continue For
                    Dim objRect As New Rectangle(FncLeft(intC), FncHeaderHeight(0, intR - 1), _
                        FncLeft(objRange.intC2 + 1) - FncLeft(intC), FncHeaderHeight(intR, objRange.intR2))
                    If objRect.Height = 0 Then Continue For
                    Dim objCell As HeaderCell = ColumnHeaders(intC, intR)
                    Using objBrush As New SolidBrush(objCell.BackColor)
                        g.FillRectangle(objBrush, objRect)
                    End Using
                    g.DrawRectangle(SystemPens.ControlDark, objRect)
                    TextRenderer.DrawText(g, objCell.Caption, If(objCell.Font, Font), objRect, objCell.ForeColor, _
                        TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                Next
            Next
            'データ行
            For intRow As Integer = 0 To mintMaxMRows - 1
                For intC As Integer = 0 To intCols - 1
                    Dim objRect As New Rectangle(FncLeft(intC), intTop + intRow * ROW_HEIGHT, ColumnHeaders.FncWidth(intC), ROW_HEIGHT)
                    Dim objTmp As CellTemplate = mobjTemplate.Cells(intC, 0)
                    Using objBrush As New SolidBrush(mlstRows(intRow).BackColor)
                        g.FillRectangle(objBrush, objRect)
                    End Using
                    Using objPen As New Pen(If(objTmp.objBorder Is Nothing, SystemColors.ControlLight, objTmp.objBorder.colColor))
                        g.DrawRectangle(objPen, objRect)
                    End Using
                    Dim objCell As SheetCell = Nothing
                    If Not mlstRows(intRow).mdicCells.TryGetValue(objTmp.Key, objCell) OrElse objCell.Value Is Nothing Then Continue For
                    Dim strText As String = If(objTmp.Editor Is Nothing, CStr(objCell.Value), objTmp.Editor.FncText(objCell.Value))
                    Dim objFlags As TextFormatFlags = TextFormatFlags.VerticalCenter Or _
                        If(TypeOf objCell.Value Is String, TextFormatFlags.Left, TextFormatFlags.Right)
                    TextRenderer.DrawText(g, strText, Font, objRect, If(objTmp.Enabled, ForeColor, objTmp.DisabledForeColor), objFlags)
                Next
            Next
        End Sub
#End Region

#Region "クリック"
        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim intX As Integer = e.X - AutoScrollPosition.X
            Dim intY As Integer = e.Y - AutoScrollPosition.Y - FncHeaderHeight(0, ColumnHeaders.mlstHeights.Count - 1)
            If intY < 0 OrElse intY \ ROW_HEIGHT >= mintMaxMRows Then Exit Sub
            For intC As Integer = 0 To ColumnHeaders.MaxColumns - 1
                If intX < FncLeft(intC + 1) Then
                    RaiseEvent CellClick(Me, New MClickEventArgs(New MPosition(intY \ ROW_HEIGHT, intC)))
                    Exit Sub
                End If
            Next
        End Sub
#End Region

    End Class
#End Region

End Namespace

Namespace GrapeCity.Win.ElTabelle.Editors
    '/ ===================================================================================
    '   数値エディタ：値を書式（例 #,##0）で表示する
    '/ ===================================================================================
    Public Class NumberEditor
        Inherits GridEditor
        Public Property Format As String = ""
        Public Overrides Function FncText(ByVal objValue As Object) As String
            Return CDec(objValue).ToString(Format)
        End Function
    End Class
End Namespace

''' <summary>
''' A DataGrid that blocks row-height resizing with the mouse, lets subscribers cancel Tab and
''' Enter, and keeps the current row highlighted while editing is off. Mouse move and mouse down
''' over a row-resize zone are dropped before they reach the base grid. The shadowed CurrentRowIndex
''' reports -1 when the base index lies past the bound list, and OnPaint relies on that value.
''' ResetCurrentCell uses reflection on private base-class fields to clear a stuck flag and pull the
''' current cell back inside the list.
''' </summary>
Public Class DataGridEx
    Inherits DataGrid

    ''' <summary>
    ''' Handlers get Cancel by reference; setting it True makes ProcessCmdKey report the key as
    ''' handled, so the base grid never sees it.
    ''' </summary>
    Public Event CmdKeyEvent(ByVal keyData As Keys, ByRef Cancel As Boolean)
    ''' <summary>
    ''' Starts False, so a new grid reselects its current row on every paint until AllowEdit is set
    ''' True.
    ''' </summary>
    Private AllowEdit_ As Boolean

    ' *******************************************************************************
    '　機能：　マウス移動処理をオーバーライドし行の高さを変更できないようにする
    ' *******************************************************************************
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim myHitTestInfo As DataGrid.HitTestInfo
        myHitTestInfo = Me.HitTest(New System.Drawing.Point(e.X, e.Y))
        ' The empty Then branch drops the event, so the base grid never shows the resize cursor.
        If myHitTestInfo.Type = DataGrid.HitTestType.RowResize Then
        Else
            MyBase.OnMouseMove(e)
        End If
    End Sub

    ' *******************************************************************************
    '　機能：　マウスドラッグ処理をオーバーライドし行の高さを変更できないようにする
    ' *******************************************************************************
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim myHitTestInfo As DataGrid.HitTestInfo
        myHitTestInfo = Me.HitTest(New System.Drawing.Point(e.X, e.Y))
        ' Dropping the press here stops the base grid from starting a row-height drag.
        If myHitTestInfo.Type = DataGrid.HitTestType.RowResize Then
        Else
            MyBase.OnMouseDown(e)
        End If
    End Sub

    ' *******************************************************************************
    '　機能：　キー処理をオーバーライド
    ' *******************************************************************************
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim CancelKeyPress As Boolean

        ' Only the exact Tab or Enter values match; combinations such as Shift+Tab are different
        ' keyData values and pass straight to the base.
        Select Case keyData
            Case Keys.Tab, Keys.Enter
                RaiseEvent CmdKeyEvent(keyData, CancelKeyPress)
                If CancelKeyPress Then Return True
        End Select

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ' *******************************************************************************
    '　機能：　編集状態を設定/読込する
    ' *******************************************************************************
    Public Property AllowEdit() As Boolean
        Get
            AllowEdit = AllowEdit_
        End Get
        Set(ByVal Value As Boolean)
            AllowEdit_ = Value
        End Set
    End Property

    ' *******************************************************************************
    '　機能：　現在行 (行が無いときは -1。Mono の DataGrid はそのときも 0 を返す)
    ' *******************************************************************************
    Public Shadows Property CurrentRowIndex() As Integer
        Get
            Dim Pos As Integer = MyBase.CurrentRowIndex
            ' Count comes from the binding manager for this DataSource and DataMember; for
            ' example, 0 rows and a base value of 0 gives -1, while 3 rows and a base value of 2
            ' gives 2.
            If Pos >= 0 AndAlso Pos >= Me.BindingContext(Me.DataSource, Me.DataMember).Count Then Return -1
            Return Pos
        End Get
        Set(ByVal Value As Integer)
            ' The setter has no range check; the value passes straight to the base.
            MyBase.CurrentRowIndex = Value
        End Set
    End Property

    ' *******************************************************************************
    '　機能：　現在セルを一覧に合わせ直す (Mono の DataGrid は、現在行でもある最後の行が削除されると
    '　　　　　現在セルを一覧の外に残し、空の一覧に行が入るときなどに現在セルの設定が例外で中断すると、
    '　　　　　以後の設定をすべて無視する)
    ' *******************************************************************************
    Public Sub ResetCurrentCell()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim f As Reflection.FieldInfo = GetType(DataGrid).GetField("setting_current_cell", flags)
        ' If this private field does not exist, the method does nothing, including no cell
        ' correction.
        If f Is Nothing Then Exit Sub
        ' Clearing the flag lets later current-cell settings take effect again.
        f.SetValue(Me, False)
        Dim n As Integer = Me.BindingContext(Me.DataSource, Me.DataMember).Count
        ' For example, n = 3 and a base row of 3 after the last row is deleted moves the cell to
        ' row 2 in the same column; with n = 0 nothing is moved.
        If n > 0 AndAlso MyBase.CurrentRowIndex >= n Then
            ' Writes the private field directly rather than going through the CurrentCell setter.
            GetType(DataGrid).GetField("current_cell", flags).SetValue(Me, New DataGridCell(n - 1, MyBase.CurrentCell.ColumnNumber))
            ' Moves the binding position as well, so the binding manager and the grid point at the
            ' same row.
            Me.BindingContext(Me.DataSource, Me.DataMember).Position = n - 1
        End If
    End Sub

    ' *******************************************************************************
    '　機能：　描画処理
    ' *******************************************************************************
    Protected Overloads Overrides Sub OnPaint( _
        ByVal pe As System.Windows.Forms.PaintEventArgs)
        Dim Pos As Integer

        ' 編集不可のとき
        If Not AllowEdit_ Then
            ' CurrentRowIndex is -1 with no rows, hence the check. AllowEdit_ starts False, so by
            ' default the current row is reselected on paint and stays highlighted; an already
            ' selected row is left alone, as Mono's Select repaints it every time.
            Pos = Me.CurrentRowIndex
            If Pos >= 0 AndAlso Not Me.IsSelected(Pos) Then Me.Select(Pos)
        End If

        ' Base painting runs after the reselection, so the highlight is drawn in the same pass.
        MyBase.OnPaint(pe)
    End Sub
End Class

''' <summary>
''' A dialog for viewing and editing the ARIB gaiji entries held in uARIB. On load, each entry from
''' 0 to ARIB_MAX is copied into DataTable1 under the code 9000 + i. Edits stay in the table until
''' OK copies Text and Output back by row index and calls SaveARIBGaiji; Cancel closes without
''' copying anything back. A checkbox switches the view between all rows and only the rows marked as
''' used.
''' </summary>
Public Class frmARIBGaiji
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region

    ' *******************************************************************************
    '　機能：　データグリッドサイズ設定の保存用添え字
    ' *******************************************************************************
    Private nHei As Integer

    ' *******************************************************************************
    '　機能：　フォームロード処理
    ' *******************************************************************************
    Private Sub frmARIBGaiji_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim bUsed As Boolean

        ' Rows are added in index order, so row i is uARIB(i) (index 5 shows code "9005");
        ' btnOK_Click relies on this.
        For i = 0 To ARIB_MAX
            DataTable1.Rows.Add( _
                New Object() {CStr(9000 + i), uARIB(i).Text, uARIB(i).Output, uARIB(i).Used})
            If uARIB(i).Used Then bUsed = True
        Next
        ' Blocking adds and deletes through the view keeps the row count at ARIB_MAX + 1 for the
        ' copy back.
        DataTable1.DefaultView.AllowNew = False
        DataTable1.DefaultView.AllowDelete = False

        ' If any entry is used, the form opens filtered to the used entries with chkAll unchecked;
        ' otherwise all rows are shown.
        If bUsed Then
            chkAll.Checked = False
            DataTable1.DefaultView.RowFilter = "使用 = True"
        Else
            chkAll.Checked = True
        End If

        Call SetFontPLLib(DataGrid1)
    End Sub

    ' *******************************************************************************
    '　機能：　フォームリサイズ処理
    ' *******************************************************************************
    Private Sub frmARIBGaiji_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A minimize is undone: the window returns to Normal at the top edge with width 296, and
        ' height 268 is used when restoring left the height unchanged.
        If Me.WindowState = FormWindowState.Minimized Then
            nHei = Me.Height
            Me.WindowState = FormWindowState.Normal
            Me.Top = 0
            Me.Width = 296
            If Me.Height = nHei Then
                Me.Height = 268
            Else
                Me.Height = nHei
            End If
        End If
    End Sub

    ' ****************************************************************
    '　機能：　キャンセルボタン押下処理
    ' ****************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ' ****************************************************************
    '　機能：　OKボタン押下処理
    ' ****************************************************************
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Integer

        For i = 0 To ARIB_MAX
            ' Reads DataTable1.Rows rather than the filtered view, so rows hidden by the filter
            ' are written back too; the Used column is not copied back.
            uARIB(i).Text = DataTable1.Rows(i).Item(1)
            uARIB(i).Output = DataTable1.Rows(i).Item(2)
        Next

        ' Saving runs only after every entry has been copied back.
        Call modARIBGaiji.SaveARIBGaiji()

        Me.Close()
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked Then
            ' AllowNew is set True only while the filter is cleared and is turned off again
            ' straight after, so the grid still offers no new row.
            DataTable1.DefaultView.AllowNew = True
            DataTable1.DefaultView.RowFilter = ""
            DataTable1.DefaultView.AllowNew = False
        Else
            DataTable1.DefaultView.RowFilter = "使用 = True"
        End If
    End Sub
End Class

' Fills one row of the playlist library grid with programme details read from either a stream file
' or a playlist file, and moves the current row in response to mouse input. SetInfo(row, flag)
' takes the file path from the STREAM or PLAYLIST column, obtains a 番組 record, then hands each
' field to per-cell overloads. Those overloads skip stream columns switched off in bStreamInfo and
' leave a cell unchanged when its text is blank. Wheel, side-button and status bar clicks all go
' through MoveRow.
Option Explicit On

Imports System.IO
Imports System.Data.Odbc
Imports System.Windows.Forms.DataGrid

Partial Public Class frmPLLIB
    Inherits System.Windows.Forms.Form

    Private Sub SetInfo(ByVal I As Integer, ByVal bStream As Boolean)
        Dim sFile As String
        Dim oInfo As clsPLAYLIST取得.番組
        Try
            ' A blank path or a file that does not exist leaves the row untouched.
            sFile = CStr(dgrPLLIB(I, IIf(bStream, 列.STREAM, 列.PLAYLIST)))
            If Trim(sFile) = "" Then Return
            If Not IO.File.Exists(sFile) Then Return

            If (bStream) Then
                oInfo = TS番組情報取得(sFile, False)
            Else
                Dim PL取得 As New clsPLAYLIST取得
                oInfo = PL取得.番組情報取得(sFile)
            End If

            Call SetInfo(I, 列.放送局, oInfo.放送局, bStream)
            Call SetInfo(I, 列.番組名, oInfo.番組名, bStream)
            Call SetInfo(I, 列.録画日, oInfo.録画日, bStream)
            Call SetInfoDateTime(I, 列.曜日, oInfo.録画日, "ddd", bStream)
            Call SetInfo(I, 列.録画時刻, oInfo.録画時刻, bStream)
            Call SetInfo(I, 列.録画時間, oInfo.録画時間, bStream)
            ' SIZE and Packet are written only for stream files.
            If (bStream) Then Call SetInfoSize(I, 列.SIZE, oInfo.SIZE)
            Call SetInfo(I, 列.番組内容, oInfo.番組内容, bStream)
            Call SetInfo(I, 列.詳細情報, oInfo.詳細情報, bStream)
            ' Under the "#" format a zero count becomes an empty string, which the text overload
            ' then skips.
            If (bStream) Then Call SetInfo(I, 列.Packet, Format(oInfo.Packet, "#"), bStream)
        Catch ex As Exception
            ' Any failure, such as an unparsable date, stops the remaining fields from being
            ' filled.
            MsgBox(ex.ToString, vbCritical)
        End Try
    End Sub

    Private Sub SetInfo(ByRef nRow As Integer, ByRef nCol As Integer, ByVal nVal As Integer, ByVal bStream As Boolean)
        ' Unlike the text overload, this one writes any value, zero included.
        If bStream And Not bStreamInfo(nCol) Then Return
        dgrPLLIB.Item(nRow, nCol) = nVal
    End Sub
    Private Sub SetInfo(ByRef nRow As Integer, ByRef nCol As Integer, ByVal sText As String, ByVal bStream As Boolean)
        If bStream And Not bStreamInfo(nCol) Then Return
        If sText Is Nothing Then Return
        If Trim(sText) = "" Then Return
        dgrPLLIB.Item(nRow, nCol) = sText
    End Sub

    Private Sub SetInfoDateTime(ByRef nRow As Integer, ByRef nCol As Integer, ByVal sText As String, ByVal sFormat As String, ByVal bStream As Boolean)
        If bStream And Not bStreamInfo(nCol) Then Return
        If sText Is Nothing Then Return
        If Trim(sText) = "" Then Return
        ' The text is parsed with current culture rules, and invalid text throws back to SetInfo's
        ' handler.
        dgrPLLIB.Item(nRow, nCol) = Format(DateTime.Parse(sText), sFormat)
    End Sub
    Private Sub SetInfoSize(ByRef nRow As Integer, ByRef nCol As Integer, ByVal l As Long)
        If Not bStreamInfo(nCol) Then Return
        Dim s As String
        ' Sizes are truncated, not rounded. For example, 1536 gives "1 KB" and 5,000,000 gives "4
        ' MB".
        If l < 1024 Then
            s = Format(l, "#,0") & " B"
        ElseIf l < 1048576 Then
            s = Format(Int(l / 1024), "#,0") & " KB"
        Else
            s = Format(Int(l / 1048576), "#,0") & " MB"
        End If
        dgrPLLIB.Item(nRow, nCol) = s
    End Sub
    Private Sub frmPLLIB_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If frm番組情報ins Is Nothing Then Exit Sub
        frm番組情報ins.TopMost = Me.Visible
    End Sub
    Public Sub StatusBar1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles StatusBar1.MouseWheel
        ' Over the status bar the wheel always moves the row; elsewhere it needs Shift held
        ' without Ctrl.
        If sender.Name = "StatusBar1" Then
            MoveRow(e.Delta)
        ElseIf (ModifierKeys And Keys.Shift) > 0 And (ModifierKeys And Keys.Control) = 0 Then
            MoveRow(e.Delta)
        End If
    End Sub
    Private Sub MoveRow(ByVal nDelta As Integer)
        Dim nRowIndex As Integer

        nRowIndex = dgrPLLIB.CurrentRowIndex
        ' A negative delta steps down and a positive one steps up, stopping at the first or last
        ' bound row. Zero does nothing.
        Select Case nDelta
            Case Is < 0
                If nRowIndex >= Me.dgrPLLIB.BindingContext(Me.dgrPLLIB.DataSource, Me.dgrPLLIB.DataMember).Count - 1 Then Return
                dgrPLLIB.UnSelect(nRowIndex)
                dgrPLLIB.CurrentRowIndex = nRowIndex + 1
            Case Is > 0
                If nRowIndex <= 0 Then Return
                dgrPLLIB.UnSelect(nRowIndex)
                dgrPLLIB.CurrentRowIndex = nRowIndex - 1
            Case Else
        End Select
    End Sub

    Private Sub StatusBar1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles frm番組情報ins.MouseDown, StatusBar1.MouseDown
        Select Case e.Button
            Case MouseButtons.XButton1 ' 戻る
                MoveRow(1)
            Case MouseButtons.XButton2 ' 進む
                MoveRow(-1)
            Case Else
                ' Any other button on the status bar opens the info view, with no event arguments.
                If sender.name = "StatusBar1" Then
                    MenuItemInfo_Click(sender, Nothing)
                End If
        End Select
    End Sub

End Class ' frmPLLIB

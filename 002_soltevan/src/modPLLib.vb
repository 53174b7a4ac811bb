' Holds shared settings for the playlist library view and applies its configured font to a
' control.
Option Strict On
Option Explicit On 

Friend Module modPLLib
    Public Enum マージ方法
        新情報を残す
        旧情報を残す
        新旧情報を残す
    End Enum
    Public Const COL_NUM As Integer = 17
    Public nページ As Integer
    Public uマージ方法 As マージ方法
    Public bファイル名一括変更通番抑止 As Boolean

    Public b番組情報画面表示位置連動 As Boolean
    Public n番組情報画面FontSize As Integer
    Public n番組情報画面透過度 As Integer
    Public bToolTipPLLib As Boolean
    Public bToolTipCellOnly As Boolean

    Public bAutoStreamInfo As Boolean
    Public bAutoSize(COL_NUM) As Boolean
    ''' <summary>
    ''' Each array holds COL_NUM + 1 = 18 flags; modTS reads bStreamInfo 0–5, 12 and 13.
    ''' </summary>
    Public bStreamInfo(COL_NUM) As Boolean
    Public nツールチップ表示開始列 As Integer
    Public nツールチップ表示時間 As Integer
    Public nSTREAM情報取得位置 As Integer
    Public sFontPLLib As String

    Public Sub SetFontPLLib(ByVal ctl As Windows.Forms.Control)
        ' A blank name keeps the current font; otherwise only the family changes and the size is
        ' kept.
        If Trim(sFontPLLib) = "" Then Exit Sub

        Dim f2 As System.Drawing.Font = New System.Drawing.Font(sFontPLLib, ctl.Font.Size)
        ctl.Font = f2

    End Sub
End Module

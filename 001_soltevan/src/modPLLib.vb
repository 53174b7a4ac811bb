''' <summary>
''' Holds settings shared by the playlist library screens, plus a helper that applies the configured
''' font family to a control.
''' </summary>
Module modPLLib

    Public Enum マージ方法
        新情報を残す = 0
        旧情報を残す
        新旧情報を残す
    End Enum

    Public Const COL_NUM As Integer = 17
    Public nページ As Integer
    Public uマージ方法 As マージ方法
    Public bファイル名一括変更通番抑止 As Boolean
    ''' <summary>
    ''' Upper bound COL_NUM gives 18 flags, indices 0 to 17.
    ''' </summary>
    Public bAutoSize(COL_NUM) As Boolean    'それぞれの列が自動サイズ変更かどうかを記録する
    Public bStreamInfo(COL_NUM) As Boolean    'それぞれの列がストリーム情報取得対象かどうかを記録する
    Public b番組情報画面表示位置連動 As Boolean
    Public n番組情報画面FontSize As Integer
    Public n番組情報画面透過度 As Integer
    Public bToolTipPLLib As Boolean
    Public bToolTipCellOnly As Boolean
    Public bAutoStreamInfo As Boolean
    Public nツールチップ表示開始列 As Integer
    Public nツールチップ表示時間 As Integer
    Public nSTREAM情報取得位置 As Integer
    Public sFontPLLib As String

    Public Sub SetFontPLLib(ByVal ctl As System.Windows.Forms.Control)

        ' A blank or whitespace-only name leaves the font alone; otherwise the family changes and
        ' the size stays.
        If Trim(sFontPLLib) = "" Then Return
        Dim wfont As New System.Drawing.Font(sFontPLLib, ctl.Font.Size)
        ctl.Font = wfont

    End Sub

End Module

' Extracts caption text from a recorded transport stream in two passes that share this module's
' state. 中間ファイル作成 keeps only the nBytes-sized records whose sync byte and PID match, and writes
' them to an intermediate file. 字幕抽出 then has GetDataUnit fill modData.oDataUnit from that file
' and decodes each caption data unit as an 8-bit code with G0 to G3 designations, GL and GR
' invocation, and size, colour, position and repeat controls. Decoded characters go as EUC bytes
' through WriteByte and WriteString into Write字幕データ, which fills 字幕データ or, while small-size text
' is being captured, ふりがなデータ; SetSize later emits that captured text as furigana. After the last
' unit the buffer is decoded in one piece, post-processed for furigana joins and HTML, and written
' in the chosen output encoding, and WriteLog records each byte when logging is on. The option
' fields must be set before 字幕抽出 runs, since it reads them throughout and builds the HTML header
' and highlight markers from them at its start.
Imports System.IO
Imports System.Text

Module mod字幕抽出

    'ログ出力
    Public sLogFile As String
    ''' <summary>
    ''' When True, 字幕抽出 opens sLogFile in Shift JIS and WriteLog adds one line per decoded or
    ''' skipped byte; when False, WriteLog returns at once.
    ''' </summary>
    Public bLog As Boolean

    'ふりがな
    Public bふりがな As Boolean
    ''' <summary>
    ''' Markers put around furigana that SetSize flushes while b横位置制御 is off. sふりがな右 is also written
    ''' when text leaves small size while bふりがな出力中 is set, and both markers form the search pattern
    ''' for the continuous-furigana join at the end of 字幕抽出.
    ''' </summary>
    Public sふりがな左 As String
    Public sふりがな右 As String

    'ふりがなサイズ
    Public nふりがなサイズ As ふりがなサイズ

    ''' <summary>
    ''' CR and LF, written as one pair by the two-byte WriteByte before and after furigana blocks.
    ''' WriteByte drops the pair when 字幕データ already ends in CR LF, so back-to-back blocks do not
    ''' stack blank lines.
    ''' </summary>
    Public FURIGANA_SEP_3 As Byte = &HD
    Public FURIGANA_SEP_4 As Byte = &HA
    Public FURIGANA_SEP1 As String = "<"
    Public FURIGANA_SEP2 As String = ">"

    ''' <summary>
    ''' Record length read and written by 中間ファイル作成. nSyncCol is fixed once, at module start, as
    ''' nBytes minus the 188-byte transport packet length, so with 192-byte records the packet and
    ''' its 0x47 sync byte begin at offset 4. Changing nBytes later does not move nSyncCol.
    ''' </summary>
    Public nBytes As Int32 = 192
    Public nSyncCol As Int32 = nBytes - 188

    '出力コード
    Public n出力コード As 文字コード

    '矢印
    Public b矢印 As Boolean
    Public s矢印 As String

    '署名
    Public bCS As Boolean
    Public sCS As String

    '行挿入
    Public bAPS As Boolean
    Public sAPS As String

    '改行
    Public bPAPF As Boolean
    Public sPAPF As String
    Public sPAPF設定値 As String

    '空行
    Public bCSI As Boolean
    Public sCSI As String

    'データ終端
    Public bデータ終端 As Boolean
    Public sデータ終端 As String

    ''' <summary>
    ''' When set, two-byte characters written at medium size (0x89) are narrowed with StrConv and
    ''' sent through WriteString instead of being stored as their raw byte pair.
    ''' </summary>
    Public b中型半角 As Boolean
    ''' <summary>
    ''' 0x91 followed by any parameter other than 0x4F writes sFLC when bFLC is set; otherwise the
    ''' pair is only logged.
    ''' </summary>
    Public bFLC As Boolean
    Public sFLC As String
    ''' <summary>
    ''' bHLC enables the highlight markers that 0x97 produces. bHLC枠 wraps them in a bordered table
    ''' in HTML, and sHLC左 and sHLC右 are the plain markers that SetHLCText falls back to.
    ''' </summary>
    Public bHLC As Boolean
    Public bHLC枠 As Boolean
    Public sHLC左 As String
    Public sHLC右 As String
    Public s出力コード As String
    Public sふりがなサイズ As String
    Public s句点設定値 As String
    Public s読点設定値 As String
    ''' <summary>
    ''' CheckKigou writes s句点 right after the symbol for GL or GR byte 0x7A or 0xFA, and s読点 after
    ''' the one for 0x7D or 0xFD, each only when its flag is set.
    ''' </summary>
    Public b句点 As Boolean
    Public b読点 As Boolean
    Public s句点 As String
    Public s読点 As String
    ''' <summary>
    ''' Enables the final Replace that joins furigana blocks separated only by a line break, so
    ''' consecutive readings stay on one line.
    ''' </summary>
    Public b連続ふりがな改行抑止 As Boolean

    ''' <summary>
    ''' bカラー turns on colour logging and, with bHTML, font colour tags. bカスタムカラー takes colours from
    ''' sCol instead of the sCol* constants, bカラーコントロール lets 0x90 foreground parameters drive
    ''' colour, and b時間 writes 0x9D waits into the text.
    ''' </summary>
    Public bカラー As Boolean
    Public b時間 As Boolean
    Public bカスタムカラー As Boolean
    Public bカラーコントロール As Boolean

    ''' <summary>
    ''' WriteGaiji writes the GetGaiji text for a DRCS character only when this is set and the text
    ''' is not empty; otherwise it only logs.
    ''' </summary>
    Public bDRCS外字出力 As Boolean

    '字幕データ
    Public 字幕データ As Byte()
    ''' <summary>
    ''' Bytes diverted here by Write字幕データ while bふりがな出現 is set. Each append stores into the old last
    ''' slot and then grows the array, so the array always ends with one zero slot. An upper bound
    ''' of 0 means nothing was captured, and SetSize strips the decoded trailing NUL.
    ''' </summary>
    Public ふりがなデータ As Byte()
    Public ふりがな以外データ As Byte()
    ''' <summary>
    ''' Parameter bytes of the current CSI sequence (digits and ';'), using the same append pattern
    ''' with a spare zero slot at the end; reset to one slot whenever CSI mode ends or restarts.
    ''' </summary>
    Public CSIデータ As Byte()

    ''' <summary>
    ''' While set, every byte written goes to ふりがなデータ instead of 字幕データ. In furigana mode it is
    ''' raised by size byte 0x88 and cleared by 0x89, 0x8A and 0x8B and by SetSize's flush.
    ''' </summary>
    Public bふりがな出現 As Boolean
    ''' <summary>
    ''' When set, hiragana-set characters are written behind lead byte 0xA5 rather than 0xA4, PAPF
    ''' and APS follow the small-size rules at any size, and leaving small size closes the block
    ''' with sふりがな右. 字幕抽出 and SetSize clear it.
    ''' </summary>
    Public bふりがな出力中 As Boolean

    ''' <summary>
    ''' Reported to the caller. lMidFileLen is the intermediate file size in bytes. lOutFileLen is
    ''' Len of the final text, a character count rather than the file size, and it is 0 when no data
    ''' units were found.
    ''' </summary>
    Public lMidFileLen As Int64
    Public lOutFileLen As Int64

    ''' <summary>
    ''' Changes how 中間ファイル作成 treats PID取得's result: manual mode accepts a negative result as a PID
    ''' with no PMT PID, while automatic mode rejects any negative result.
    ''' </summary>
    Public bPID手動設定 As Boolean
    Public b字幕ファイル自動オープン As Boolean
    Public bログファイル自動オープン As Boolean
    Public b番組情報自動表示 As Boolean
    Public bPLLIB自動表示 As Boolean

    'タグ出力
    Public bHTML As Boolean
    ''' <summary>
    ''' In HTML, furigana are wrapped in &lt;sub&gt;. The ACPS handling in 字幕抽出 closes the tag
    ''' before its break and reopens it after.
    ''' </summary>
    Public Const HTML_FURIGANA_L As String = "<sub>"
    Public Const HTML_FURIGANA_R As String = "</sub>"
    Public Const HTML_PRE_L As String = "<pre>"
    Public Const HTML_PRE_R As String = "</pre>"
    Public Const HTML_BR As String = "<br>"
    Public Const HTML拡張子 As String = ".html"
    Public Const TEXT拡張子 As String = ".txt"
    ''' <summary>
    ''' Pieces of the HTML header. Without colour, 字幕抽出 joins HTML_HEAD, the font, HTML_HEAD_R1, the
    ''' size and HTML_HEAD_R2, so font F at size 3 gives &lt;basefont face="F" size="3"&gt;. The
    ''' colour form puts a body tag with text and bgcolor in front of it, built from the three COLOR
    ''' parts.
    ''' </summary>
    Public Const HTML_HEAD As String = "<basefont face="""
    Public Const HTML_HEAD_COLOR1 As String = "<body text="""
    Public Const HTML_HEAD_COLOR2 As String = """ bgcolor="""
    Public Const HTML_HEAD_COLOR3 As String = """><basefont face="""
    Public Const HTML_HEAD_R1 As String = """ size="""
    Public Const HTML_HEAD_R2 As String = """>"
    Public Const HTML_FOOT As String = ""
    ''' <summary>
    ''' These tags are written with "_" where the tag needs a space, so the space-to-&amp;nbsp; pass
    ''' at the end of 字幕抽出 leaves them whole. The matching _OK constants put the real spaces
    ''' back afterwards.
    ''' Each colour switch starts with &lt;/font&gt;, which closes the previous colour first.
    ''' </summary>
    Public Const HTML_COLOR_L1 As String = "</font><font_color="""
    Public Const HTML_COLOR_L1_OK As String = "</font><font color="""
    ''' <summary>
    ''' Closes the opening tag that カラー出力 builds from HTML_COLOR_L1 and a colour value.
    ''' </summary>
    Public HTML_COLOR_L2 As String = """>"
    Public HTML_COLOR_R As String = "</font>"
    ''' <summary>
    ''' Bordered one-cell table used as the highlight markers in HTML without colour. ReplaceHLCText
    ''' swaps the underscore form for the _OK form after the &amp;nbsp; pass.
    ''' </summary>
    Public Const HTML_HLC_1 As String = "<table_cellspacing=""0""_cellpadding=""0""_border=""1""><tr><td>"
    Public Const HTML_HLC_1_OK As String = "<table cellspacing=""0"" cellpadding=""0"" border=""1""><tr><td>"
    Public Const HTML_HLC_2 As String = "</td></tr></table>"
    ''' <summary>
    ''' Parts that SetHLCText joins for coloured highlights. COL3, sCol(10), COL4, sCol(9) and a
    ''' closing quote and bracket open a styled font tag, and COL6 closes it. With a frame, COL1,
    ''' sCol(9) and COL2 put a coloured table row in front, and HTML_HLC_2 closes it.
    ''' </summary>
    Public Const HTML_HLC_COL1 As String = "<table><tr_bgcolor="""
    Public Const HTML_HLC_COL1_OK As String = "<table><tr bgcolor="""
    Public Const HTML_HLC_COL2 As String = """><td>"
    Public Const HTML_HLC_COL3 As String = "<font_style=""background-color:_"
    Public Const HTML_HLC_COL3_OK As String = "<font style=""background-color: "
    Public Const HTML_HLC_COL4 As String = """_color="""
    Public Const HTML_HLC_COL4_OK As String = """ color="""
    Public Const HTML_HLC_COL5 As String = """>"
    Public Const HTML_HLC_COL6 As String = "</font>"

    Public Const sColBG As String = "#404040"
    ''' <summary>
    ''' Default foreground colours that カラー出力 uses for codes 0x80 to 0x87 when bカスタムカラー is off, in
    ''' code order from sColBK to sColWH.
    ''' </summary>
    Public Const sColBK As String = "#000000"
    Public Const sColRD As String = "#FF0000"
    Public Const sColGR As String = "#00FF00"
    Public Const sColYL As String = "#FFFF00"
    Public Const sColBL As String = "#0000FF"
    Public Const sColMG As String = "#FF00FF"
    Public Const sColCN As String = "#00FFFF"
    Public Const sColWH As String = "#FFFFFF"

    '色
    Public sCol() As String = {"#202020", "#800000", "#008000", "#808000", _
                               "#000080", "#800080", "#008080", "#404040", _
                               "#E0E0E0", "#ffffff", "#000000"}

    ''' <summary>
    ''' Headers built at the start of each HTML run. Each is written first into 字幕データ and reused as
    ''' the prefix put back after every start-position Replace in 字幕抽出 and ReplaceHLCText, so
    ''' neither may change during a run.
    ''' </summary>
    Public HTML_HEAD_NO_COLOR As String
    Public HTML_HEAD_COLOR As String
    ''' <summary>
    ''' Font face and size for the HTML header. sFontHTML also chooses which gaiji table
    ''' LoadARIBGaijiSolteVan loads for outputs other than EUC and Shift JIS.
    ''' </summary>
    Public sFontHTML As String
    Public nFontSizeHTML As Int32

    '字幕データ
    Private nACPS_X As Int32
    ''' <summary>
    ''' Position from the last ACPS sequence (CSI parameters 'x;y' with final byte 0x61). The _WK
    ''' copies hold the previous position, are set to 0 in 中間ファイル作成, and decide which newline write
    ''' a new ACPS uses.
    ''' </summary>
    Private nACPS_Y As Int32
    Private nACPS_X_WK As Int32
    Private nACPS_Y_WK As Int32
    ''' <summary>
    ''' Upper bound of ふりがなデータ at flush time. Because of the spare trailing slot, a value above 0
    ''' means at least one byte was captured.
    ''' </summary>
    Private nふりがな_Len As Int32
    ''' <summary>
    ''' Row and column from the last APS (0x1C) and the size in force then. The _WK values start at
    ''' -1 for each management unit, which no row taken Mod 0x40 can equal, so the first APS of a
    ''' unit always starts a new line.
    ''' </summary>
    Private nAPS_X As Int32
    Private nAPS_Y As Int32
    Private nAPS_X_WK As Int32
    Private nAPS_Y_WK As Int32
    Private nAPS_SZ_WK As 文字サイズ
    ''' <summary>
    ''' Column from the last PAPF parameter, taken Mod 0x40.
    ''' </summary>
    Private nPAPF_X As Int32

    ''' <summary>
    ''' When set, APS, PAPF and ACPS positions are turned into line breaks and space indents, and
    ''' flushed furigana are written without their markers. When clear, position parameters are
    ''' skipped.
    ''' </summary>
    Public b横位置制御 As Boolean = False

    Public 全角空白代用文字 As String = "□"

    'データユニットパラメータ
    Private Const BUF As Long = 1024
    Private I As Int32
    ''' <summary>
    ''' Repeat count set by 0x98 (parameter Mod 0x40). The next WriteByte or WriteString call clears
    ''' it and repeats its own output, so a count of 3 gives three copies and a count of 0 or 1
    ''' gives one.
    ''' </summary>
    Private nRPC As Int32

    ''' <summary>
    ''' Number of valid bytes in 字幕データ, the decode buffer. It is the write position for Write字幕データ
    ''' and the length used to trim the buffer at the end.
    ''' </summary>
    Private Len字幕データ As Int32
    ''' <summary>
    ''' Buffer length after the last write not flagged b改行チェック. The duplicate-newline checks in
    ''' PAPF, APS, WriteByte and WriteString read the two or four bytes before this point, so markup
    ''' written with the flag does not hide a CR LF that is already there.
    ''' </summary>
    Private Len字幕データ改行 As Int32
    ''' <summary>
    ''' Growth threshold for 字幕データ. When Len字幕データ passes it, it rises by 字幕データ_ADD and the array is
    ''' ReDimmed to that upper bound. It is not reset between runs.
    ''' </summary>
    Private 字幕データ_NEXT_ADD As Int32
    Private Const 字幕データ_ADD As Int32 = 10000

    'HLC用
    Private HLC出現 As Boolean
    ''' <summary>
    ''' HLC出現 is raised by 0x97 0x47, and HLC_A keeps its address. On the next non-CSI byte it turns
    ''' into HLC出現後, and on the byte after that the closing marker is written, so the close lands
    ''' after the character that followed the 0x97 0x47 pair.
    ''' </summary>
    Private HLC出現後 As Boolean
    Private HLC_A As Int32
    ''' <summary>
    ''' Opening and closing highlight markers, filled by SetHLCText and written by HLC出力 for 0x97
    ''' parameters 0x4D and 0x47.
    ''' </summary>
    Public HTML_HLC_L As String
    Public HTML_HLC_R As String

    '文字符号
    Private GL As 呼び出し制御
    ''' <summary>
    ''' Which of G0 to G3 is invoked into the GL range (0x21 to 0x7E) and the GR range (0xA0 to
    ''' 0xFF). A GLSS value above zero overrides GL for exactly one GL character and then returns to
    ''' 呼び出し制御.G0.
    ''' </summary>
    Private GR As 呼び出し制御
    Private GLSS As 呼び出し制御
    ''' <summary>
    ''' Designated sets. Each holds a 終端符号 member, a raw one-byte final, or a DRCS final plus 0x80
    ''' (0xC1 to 0xCF). 字幕抽出 sets them at the start and for each management unit, and SetMacro and
    ''' escape sequences change them.
    ''' </summary>
    Private G0 As 終端符号
    Private G1 As 終端符号
    Private G2 As 終端符号
    Private G3 As 終端符号
    ''' <summary>
    ''' SZ is the size in force for the gates and conversions. SZ_WK is the previous size, which
    ''' SetSize compares with to detect entering or leaving small size.
    ''' </summary>
    Private SZ As 文字サイズ
    Private SZ_WK As 文字サイズ

    Private bARIB As Boolean
    Private bytARIB As Byte

    ''' <summary>
    ''' LenI is the size of the file being read and LenR the bytes consumed so far, both for the
    ''' progress bar. LenO counts the bytes that reached 字幕データ and is the output offset shown in the
    ''' log.
    ''' </summary>
    Private LenI As Int64
    Private LenR As Int64
    Private LenO As Int64
    ''' <summary>
    ''' Address where the current small-size capture began; SetSize uses it as the address on the
    ''' flushed furigana's log lines.
    ''' </summary>
    Private LenWK As Int64

    Private swLog As StreamWriter
    Private Kanji1 As Byte

    ''' <summary>
    ''' data_unit_size and NextDataCol are set by CheckLen; 字幕抽出 zeroes them before GetDataUnit
    ''' runs.
    ''' </summary>
    Private data_unit_size As Int32
    Private data_size As Int32
    Private adaptationfield_length As Int32

    Private NextDataCol As Int32
    Private StartDataCol As Int32
    ''' <summary>
    ''' Last byte index of the current data unit, from data_unit_size minus 1.
    ''' </summary>
    Private EntDataCol As Int32

    ''' <summary>
    ''' Raised by CheckLen when a unit length runs past the current record; 字幕抽出 clears it before
    ''' reading units.
    ''' </summary>
    Private bOverData As Boolean
    ''' <summary>
    ''' True once any text or string has been written since the last CS or unit start. A CSI writes
    ''' sCSI only while it is set, so a CSI right after a CS, or at the start of a unit, adds
    ''' nothing.
    ''' </summary>
    Private b本文 As Boolean

    ''' <summary>
    ''' Members hold the control byte values 0x88 to 0x8B that select each size, matching the cases
    ''' in 字幕抽出 that call SetSize.
    ''' </summary>
    Public Enum 文字サイズ As Byte
        小型 = &H88
        中型 = &H89
        標準 = &H8A
        倍角 = &H8B
    End Enum

    ''' <summary>
    ''' Copies the input's matching records to sMidFile. The value of PMT参照PID after PID取得 goes to
    ''' txtPMT_PID, the packet PID used goes to txtPID and the record length goes to txtByte.
    ''' Returns False when the input is empty or the PID cannot be used, and True otherwise, even
    ''' when no record matched and the intermediate file is empty.
    ''' </summary>
    Public Function 中間ファイル作成(
                    ByVal sInFile As String,
                    ByVal sMidFile As String,
                    ByVal ProgressBar As ProgressBar,
                    ByVal sbp As StatusBarPanel,
                    ByVal sbpPrc As StatusBarPanel,
                    ByVal txtPMT_PID As TextBox,
                    ByVal txtPID As TextBox,
                    ByVal txtByte As TextBox
                    ) As Boolean

        Dim FS_入力 As New FileStream(sInFile, FileMode.Open, FileAccess.Read)
        LenI = FS_入力.Length

        Dim PMT参照PID As Int32
        Dim PMT_PID_High As Byte
        Dim PMT_PID_Low As Byte
        Dim bytBuf1() As Byte
        Dim bytBuf2() As Byte
        Dim nPos As Int32
        Dim Len As Int32
        Dim j As Int32
        Dim Prev_j As Int32
        Dim PosBase As Int32
        Dim PosUpper As Int32
        Dim Pos2 As Int32
        Dim Ret As Int32

        ' An empty input stops here with a warning, before the PID scan.
        If LenI = 0 Then
            FS_入力.Close()
            MsgBox("入力ファイルが0バイトです。", MsgBoxStyle.Exclamation)
            Return False
        End If

        sbpPrc.Text = "PID取得中..."
        ' PID取得 reads the same open stream; the position is reset to 0 before copying starts.
        Ret = PID取得(FS_入力, PMT参照PID, ProgressBar, sbp)

        ' In manual mode, a result of 0 aborts, and a negative result is negated and used as the
        ' packet PID with the PMT PID cleared, so -0x130 becomes PID 0x130. In automatic mode, a
        ' PMT PID of 0 or less, or any negative result, aborts.
        If bPID手動設定 Then
            If Ret = 0 Then
                FS_入力.Close()
                Return False
            End If

            txtByte.Text = nBytes
            If Ret < 0 Then
                PMT参照PID = 0
                txtPMT_PID.Text = ""
                Ret = 0 - Ret
            Else
                txtPMT_PID.Text = Hex(PMT参照PID)
            End If
        Else
            If PMT参照PID <= 0 Then
                FS_入力.Close()
                Return False
            End If

            txtByte.Text = nBytes
            txtPMT_PID.Text = Hex(PMT参照PID)
            If Ret < 0 Then
                FS_入力.Close()
                Return False
            End If
        End If
        txtPID.Text = Hex(Ret)

        sbpPrc.Text = "中間ファイル作成中..."

        ' Rewind after the PID scan and reset the counters. The ACPS _WK positions are reset only
        ' here, so 字幕抽出 starts its ACPS comparisons from these values.
        FS_入力.Position = 0
        LenR = 0
        LenO = 0
        nACPS_X_WK = 0
        nACPS_Y_WK = 0
        nAPS_X_WK = -1
        nAPS_Y_WK = -1

        ' Split the PID into the two header bytes compared below: 0x130 gives High 0x01 and Low
        ' 0x30.
        PMT_PID_High = Int(Ret / &H100)
        PMT_PID_Low = Ret Mod &H100

        Dim FS_出力 As New FileStream(sMidFile, FileMode.Create, FileAccess.Write)

        ' Each buffer holds BUF whole records (196,608 bytes with 192-byte records) plus one spare
        ' byte, since New Byte(n) has n + 1 elements. bytBuf2 collects this chunk's matches and is
        ' written out once per chunk.
        bytBuf1 = New Byte(CInt(nBytes * BUF)) {}
        bytBuf2 = New Byte(CInt(nBytes * BUF)) {}
        nPos = 0
        PosBase = 0
        PosUpper = 0
        Pos2 = 0
        While True

            ' A forced-stop request ends the whole program with the End statement.
            If b強制終了 Then End
            Len = FS_入力.Read(bytBuf1, 0, CInt(nBytes * BUF))

            ' LenR advances by a full chunk even when the last read is shorter, so j can pass 100,
            ' and the IIf clamps it for the bar. The bar and DoEvents run only when the whole
            ' percentage changes.
            j = (LenR * 100) / LenI
            If j <> Prev_j Then
                ProgressBar.Value = IIf(j > 100, 100, j)
                sbp.Text = Format(Int(LenR / 1000000), "#,#") & "/" & _
                           Format(Int(LenI / 1000000), "#,#MB")
                Prev_j = j
                System.Windows.Forms.Application.DoEvents()
            End If

            ' Read returns 0 at end of file; the progress update above has already run for this
            ' pass.
            If Len <= 0 Then Exit While

            ' Only whole records are examined. A read of 1,000 bytes gives PosUpper 4, so records
            ' 0 to 4 (960 bytes) are checked, and the last 40 bytes are not carried into the next
            ' read.
            PosUpper = Len \ nBytes - 1
            Pos2 = 0
            For nPos = 0 To PosUpper
                PosBase = nBytes * nPos

                ' The bytes at nSyncCol are the transport packet header: the sync byte, then the
                ' PID's top 5 bits under three flag bits, then its low 8 bits. Mod 0x20 drops the
                ' flags, so header 47 41 30 matches PID 0x130.
                Dim B1 As Byte = bytBuf1(PosBase + nSyncCol)
                Dim B2 As Byte = bytBuf1(PosBase + nSyncCol + 1)
                Dim B3 As Byte = bytBuf1(PosBase + nSyncCol + 2)

                If B1 = &H47 And _
                    (B2 Mod &H20) = PMT_PID_High And _
                    B3 = PMT_PID_Low Then

                    ' The whole record, prefix included, is copied, so the intermediate file keeps
                    ' the same nBytes record layout.
                    Array.Copy(bytBuf1, PosBase, bytBuf2, Pos2, nBytes)
                    Pos2 = Pos2 + nBytes

                End If
            Next

            FS_出力.Write(bytBuf2, 0, Pos2)
            LenR += nBytes * BUF
        End While

        sbpPrc.Text = "中間ファイル作成終了"

        FS_入力.Close()

        ' The size is read before Close. An empty result prompts to delete the file, but the
        ' function still reports success.
        lMidFileLen = FS_出力.Length
        FS_出力.Close()

        If lMidFileLen = 0 Then
            Dim R As MsgBoxResult = MsgBox("中間ファイルが0バイトです。" & vbCrLf & vbCrLf & _
                                           "'" & sMidFile & "' を削除しますか？", _
                                           MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
            If R = MsgBoxResult.Yes Then
                Kill(sMidFile)
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Decodes the intermediate file's data units into the output file. Returns False only when the
    ''' intermediate file is empty or 中間ファイルPID取得 gives a negative PID. Returns True when there are
    ''' no units (no output file is created and lOutFileLen is 0), and also after an exception
    ''' during decoding, which is shown in a message box.
    ''' </summary>
    Public Function 字幕抽出(
                    ByVal sInFile As String,
                    ByVal sMidFile As String,
                    ByVal sOutFile As String,
                    ByVal ProgressBar As ProgressBar,
                    ByVal sbp As StatusBarPanel,
                    ByVal sbpPrc As StatusBarPanel,
                    ByVal txtPID As TextBox,
                    ByVal txtByte As TextBox
                ) As Boolean
        Dim ReturnString As String
        Dim GG As 終端符号
        Dim Prev_i As Int32
        Dim oDataUnit As clsDataUnit

        ' Buffers start fresh for each run: 1,000,001 bytes for the text, and a single spare slot
        ' for each append-style array.
        ReDim 字幕データ(1000000)
        ReDim ふりがなデータ(0)
        ReDim ふりがな以外データ(0)
        ReDim CSIデータ(0)
        Len字幕データ = 0

        Dim FS_入力 As New FileStream(sMidFile, FileMode.Open, FileAccess.Read)
        LenI = FS_入力.Length

        If LenI = 0 Then
            FS_入力.Close()
            Dim R As MsgBoxResult = MsgBox("中間ファイルが0バイトです。" & vbCrLf & vbCrLf & _
                                            "'" & sMidFile & "' を削除しますか？", _
                                            MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
            If R = MsgBoxResult.Yes Then
                Kill(sMidFile)
            End If
            Return False
        End If

        Dim PID As Int32

        Dim PMT_PID_High As Byte
        Dim PMT_PID_Low As Byte
        Dim SW_OUT As StreamWriter

        sbpPrc.Text = "中間ファイルPID取得中..."
        ' A negative PID from the intermediate file aborts before any output file is created.
        PID = 中間ファイルPID取得(FS_入力)
        If PID < 0 Then
            FS_入力.Close()
            Return False
        End If
        txtByte.Text = nBytes
        txtPID.Text = Hex(PID)

        sbpPrc.Text = "中間ファイル読込中..."
        'データユニットのヘッダー部分のパース
        FS_入力.Position = 0
        LenR = 0
        LenO = 0
        data_unit_size = 0
        NextDataCol = 0
        StartDataCol = 0
        bOverData = False

        If bLog Then
            ' The log is always Shift JIS, whatever n出力コード is.
            swLog = New StreamWriter(sLogFile, False, Encoding.GetEncoding(文字コード.シフトJIS))
        End If

        If bLog Then
            swLog.WriteLine(">入力ファイル")
            swLog.WriteLine(sInFile)
            swLog.WriteLine(">中間ファイル")
            swLog.WriteLine(sMidFile)
            swLog.WriteLine(">字幕ファイル")
            swLog.WriteLine(sOutFile)
            swLog.WriteLine()
        End If

        PMT_PID_High = Int(PID / &H100)
        PMT_PID_Low = PID Mod &H100

        ' GetDataUnit's result is not used; the code below reads modData.oDataUnit next.
        If GetDataUnit(FS_入力, ProgressBar, sbp) Then
        End If

        ' Units are read from index 1 on, so a length of 1 or less means there is nothing to
        ' decode. The log is closed and the function returns before the output file is created.
        If modData.oDataUnit.Length <= 1 Then
            If bLog Then
                swLog.Close()
                swLog = Nothing
            End If
            FS_入力.Close()
            FS_入力 = Nothing
            lOutFileLen = 0
            Return True
        End If

        ' Creating the writer creates or truncates sOutFile, so from here on the output file
        ' exists even if decoding fails.
        SW_OUT = New StreamWriter(sOutFile, False, Encoding.GetEncoding(n出力コード))

        Try
            Dim j As Int32
            Dim nRate As Int32

            sbpPrc.Text = "字幕ファイル作成中..."
            ' Initial invocation and designation: GL shows G0 (kanji) and GR shows G2 (hiragana),
            ' with alphanumerics in G1 and macros in G3. Each management unit restores this state.
            GL = 呼び出し制御.G0
            GR = 呼び出し制御.G2
            GLSS = 呼び出し制御.G0

            G0 = 終端符号.漢字
            G1 = 終端符号.英数
            G2 = 終端符号.ひらがな
            G3 = 終端符号.MACRO

            bふりがな出現 = False
            bふりがな出力中 = False

            HLC出現 = False
            HLC出現後 = False

            ' The header is the first thing written to 字幕データ. The &nbsp; Replace calls below and
            ' ReplaceHLCText rely on the decoded text starting with exactly this string.
            If bHTML Then
                ' With custom colours, the page text and background come from sCol(7) and sCol(8);
                ' otherwise the page has white text on #404040. The header goes through
                ' WriteString, so it lands in 字幕データ ahead of all text.
                If bカラー Then
                    If bカスタムカラー Then
                        HTML_HEAD_COLOR = HTML_HEAD_COLOR1 & sCol(7) & HTML_HEAD_COLOR2 & sCol(8)
                    Else
                        HTML_HEAD_COLOR = HTML_HEAD_COLOR1 & "#FFFFFF" & HTML_HEAD_COLOR2 & "#404040"
                    End If
                    HTML_HEAD_COLOR = HTML_HEAD_COLOR & HTML_HEAD_COLOR3 & sFontHTML & HTML_HEAD_R1 & CStr(nFontSizeHTML) & HTML_HEAD_R2

                    WriteString(0, 0, 0, HTML_HEAD_COLOR, True)
                Else
                    HTML_HEAD_NO_COLOR = HTML_HEAD & sFontHTML & HTML_HEAD_R1 & CStr(nFontSizeHTML) & HTML_HEAD_R2
                    WriteString(0, 0, 0, HTML_HEAD_NO_COLOR, True)
                End If
            End If

            ' Builds the highlight markers from the current options before any 0x97 is decoded.
            SetHLCText()
            ' Progress here is counted per unit: unit 50 of 200 shows 25, and the bar and DoEvents
            ' run only when that whole percentage changes.
            For j = 1 To UBound(modData.oDataUnit)
                nRate = (j / UBound(modData.oDataUnit)) * 100
                If nRate <> Prev_i Then
                    ProgressBar.Value = IIf(nRate > 100, 100, nRate)
                    sbp.Text = Format(j, "#,#") & "/" & _
                               Format(UBound(modData.oDataUnit), "#,#")
                    Prev_i = nRate
                    System.Windows.Forms.Application.DoEvents()
                End If

                oDataUnit = Nothing
                oDataUnit = modData.oDataUnit(j)
                '外字
                If oDataUnit.data_unit_parameter = &H30 Then
                    AddGaijiCode(oDataUnit)

                    '字幕管理データユニット
                ElseIf oDataUnit.data_unit_parameter = &H20 Then
                    Dim B_Buff() As Byte
                    Dim Len As Int32
                    Dim Addr As Int32

                    If b強制終了 Then End

                    ' Each management unit restarts from the initial invocation, designation and
                    ' standard size. Setting SZ directly bypasses SetSize, so no furigana flush or
                    ' size log happens here.
                    GL = 呼び出し制御.G0
                    GR = 呼び出し制御.G2
                    '終端符号
                    G0 = 終端符号.漢字
                    G1 = 終端符号.英数
                    G2 = 終端符号.ひらがな
                    G3 = 終端符号.MACRO
                    b本文 = False

                    '制御系シーケンス(CSI)
                    Dim CSI As Boolean = False
                    SZ = 文字サイズ.標準
                    Dim bCheckNextByte As Boolean = False

                    Dim ACPS_A_Buf As String
                    Dim sCSI_Buf() As String
                    Dim bytARIB As Byte
                    Dim Kanji1 As Byte

                    nAPS_X_WK = -1 ' 標準200~1400 小200~700
                    nAPS_Y_WK = -1 ' 標準11.25~90.00 小11.25~45.00
                    B_Buff = oDataUnit.ByteArray
                    EntDataCol = oDataUnit.data_unit_size - 1
                    For I = 0 To EntDataCol
                        If I > UBound(B_Buff) Then Exit For
                        Dim X As Int32 = B_Buff(I)
                        Addr = oDataUnit.AddressArray(I)

                        ' Outside a CSI sequence, each byte first drives the highlight and
                        ' furigana trackers and is then decoded by value.
                        If Not CSI Then
                            ' Closing half of the delayed highlight: this fires on the byte after
                            ' the one that turned HLC出現 into HLC出現後.
                            If bHLC Then
                                If HLC出現後 Then
                                    HLC出力(HLC_A, &H97, &H47)
                                    HLC出現後 = False
                                End If
                            End If

                            If HLC出現 Then
                                HLC出現 = False
                                HLC出現後 = True
                            End If

                            ' Furigana capture follows the size bytes. 0x88 (small) starts
                            ' diverting writes to ふりがなデータ and records the address, and 0x89, 0x8A
                            ' and 0x8B end it. This runs before the size is changed below, so the
                            ' text that SetSize flushes goes to 字幕データ.
                            If bふりがな Then
                                Select Case X
                                    Case &H88 'APS
                                        LenWK = Addr
                                        bふりがな出現 = True
                                    Case &H89 'SS2
                                        bふりがな出現 = False
                                    Case &H8A 'ESC
                                        bふりがな出現 = False
                                    Case &H8B 'APF
                                        bふりがな出現 = False
                                End Select
                            End If
                            ' Control bytes without a case here (0x00 to 0x07, 0x0D, 0x10 to 0x15,
                            ' 0x17, 0x18, 0x1A and 0x1E) are dropped without a log line.
                            Select Case X
                                ' Bytes 0x08 to 0x0B are each written as the two-byte code 0xA1
                                ' 0xA1.
                                Case &H8 To &HB
                                    WriteByte(SW_OUT, Addr, X, &HA1, &HA1)

                                ' A CS writes sCS except at small size, and always clears b本文.
                                Case &HC 'CS
                                    If SZ <> 文字サイズ.小型 Then
                                        If bCS Then
                                            WriteString(Addr, X, 0, sCS, True)
                                        Else
                                            WriteLog(Addr, X, , , , "CS")
                                        End If

                                    Else
                                        WriteLog(Addr, X, , , , "CS")
                                    End If
                                    b本文 = False

                                Case &HF 'LS0
                                    bCheckNextByte = True
                                    GL = 呼び出し制御.G0
                                Case &HE 'LS1
                                    GL = 呼び出し制御.G1

                                ' PAPF. When 字幕データ already ends in CR LF, or holds 2 bytes or
                                ' fewer, the break is only logged, so breaks do not stack.
                                ' Otherwise, at small size or in furigana output, a single space
                                ' is written when bふりがな is set; every other case writes sPAPF.
                                Case &H16 'PAPF
                                    If bPAPF Then
                                        Dim LenBuf As Int64
                                        LenBuf = Len字幕データ改行
                                        If LenBuf > 2 Then
                                            If 字幕データ(LenBuf - 2) = &HD And _
                                                   字幕データ(LenBuf - 1) = &HA Then
                                                WriteLog(Addr, X, , , , "PAPF")

                                            Else
                                                If SZ = 文字サイズ.小型 Or bふりがな出力中 Then
                                                    If bふりがな Then
                                                        WriteByte(SW_OUT, Addr, X, &H20)
                                                    Else
                                                        WriteString(Addr, X, 0, sPAPF, True)
                                                    End If
                                                Else
                                                    If SZ = 文字サイズ.中型 Then
                                                        WriteString(Addr, X, 0, sPAPF, True)
                                                    Else
                                                        WriteString(Addr, X, 0, sPAPF, True)

                                                    End If
                                                End If

                                            End If

                                        Else
                                            WriteLog(Addr, X, , , , "PAPF")
                                        End If
                                    Else
                                        WriteLog(Addr, X, , , , "PAPF")
                                    End If

                                    ' The parameter byte is consumed in every case, but it is only
                                    ' read when b横位置制御 is set.
                                    I += 1
                                    If b横位置制御 Then
                                        If I > UBound(B_Buff) Then Exit For
                                        Dim PAPF_Ay As Byte = B_Buff(I)
                                        ' The column is the parameter Mod 0x40, turned into
                                        ' full-width spaces after sPAPF: one per column at
                                        ' standard size, otherwise one per two columns plus a
                                        ' half-width space for an odd column. Parameter 0x4B gives
                                        ' column 11: 11 spaces at standard size, or 5 full-width
                                        ' and 1 half-width at other sizes.
                                        nPAPF_X = B_Buff(I) Mod &H40
                                        WriteString(Addr, X, PAPF_Ay, sPAPF &
                                                    StrDup(Int(nPAPF_X / IIf(SZ = 文字サイズ.標準, 1, 2)), "　"))
                                        If SZ <> 文字サイズ.標準 Then
                                            WriteString(Addr, X, 0, StrDup(nPAPF_X Mod 2, " "), True)
                                        End If
                                    End If
                                Case &H1C 'APS
                                    ' APS uses the same duplicate-break check and size rules as
                                    ' PAPF, with sAPS.
                                    If bAPS Then
                                        Dim LenBuf As Int64
                                        LenBuf = Len字幕データ改行
                                        If LenBuf > 2 Then
                                            If 字幕データ(LenBuf - 2) = &HD And _
                                                   字幕データ(LenBuf - 1) = &HA Then
                                                WriteLog(Addr, X, , , , "APS")

                                            Else
                                                If SZ = 文字サイズ.小型 Or bふりがな出力中 Then
                                                    If bふりがな Then
                                                        WriteByte(SW_OUT, Addr, X, &H20)
                                                    Else
                                                        WriteString(Addr, X, 0, sAPS, True)
                                                    End If
                                                Else
                                                    If SZ = 文字サイズ.中型 Then
                                                        WriteString(Addr, X, 0, sAPS, True)
                                                    Else
                                                        WriteString(Addr, X, 0, sAPS, True)

                                                    End If
                                                End If

                                            End If
                                        Else
                                            WriteLog(Addr, X, , , , "APS")

                                        End If
                                    Else
                                        WriteLog(Addr, X, , , , "APS")
                                    End If

                                    ' With b横位置制御, the row and column bytes are read, each Mod
                                    ' 0x40; without it, I += 2 skips both.
                                    If b横位置制御 Then
                                        Dim APS_Ay As Byte 'Y行
                                        Dim APS_Ax As Byte 'X桁

                                        I += 1
                                        If I > UBound(B_Buff) Then Exit For
                                        APS_Ay = B_Buff(I)
                                        nAPS_Y = APS_Ay Mod &H40

                                        I += 1
                                        If I > UBound(B_Buff) Then Exit For
                                        APS_Ax = B_Buff(I)
                                        nAPS_X = APS_Ax Mod &H40

                                        WriteLog(Addr, X, APS_Ay, , , "APS " & nAPS_Y & "行," & nAPS_X & "桁")

                                        ' A new line starts when the row changes, or when the new
                                        ' column on the same row lies left of the previous one.
                                        ' Columns are compared in half-width units, with
                                        ' standard-size columns doubled: after row 10 column 5 at
                                        ' standard size (10 units), row 10 column 8 at small size
                                        ' (8 units) breaks the line and indents 4 full-width
                                        ' spaces.
                                        If Not (nAPS_Y = nAPS_Y_WK) Or _
                                            ((nAPS_X * IIf(SZ = 文字サイズ.標準, 2, 1)) < (nAPS_X_WK * _
                                                 IIf(nAPS_SZ_WK = 文字サイズ.標準, 2, 1)) And nAPS_Y = nAPS_Y_WK) Then
                                            WriteString(Addr, X, APS_Ay, vbCrLf, True)
                                            WriteString(Addr, X, APS_Ay, StrDup(Int(nAPS_X / IIf(SZ = 文字サイズ.標準, 1, 2)), "　"), True)
                                            If SZ <> 文字サイズ.標準 Then
                                                WriteString(Addr, X, 0, StrDup(nAPS_X Mod 2, " "), True)
                                            End If
                                        End If

                                        ' Remember this APS and its size for the next comparison.
                                        nAPS_X_WK = nAPS_X
                                        nAPS_Y_WK = nAPS_Y

                                        nAPS_SZ_WK = SZ
                                    Else
                                        I += 2
                                    End If
                                ' SS2: only the next GL character is decoded from G2.
                                Case &H19 'SS2
                                    GLSS = 呼び出し制御.G2
                                ' 0x1D takes the following byte as a macro number for SetMacro,
                                ' which also resets GL and GR.
                                Case &H1D
                                    '透過型ARIBマクロ
                                    I += 1
                                    If I > UBound(B_Buff) Then Exit For
                                    X = B_Buff(I)
                                    SetMacro(X)
                                ' ESC: the byte after it selects a locking shift or starts a
                                ' designation, and every further byte read is bound-checked.
                                Case &H1B
                                    bCheckNextByte = False
                                    I += 1
                                    If I > UBound(B_Buff) Then Exit For
                                    X = B_Buff(I)

                                    Select Case X
                                        Case &H6E 'LS2
                                            GL = 呼び出し制御.G2
                                        Case &H6F 'LS3
                                            GL = 呼び出し制御.G3
                                        Case &H7E 'LS1R
                                            GR = 呼び出し制御.G1
                                        Case &H7D 'LS2R
                                            GR = 呼び出し制御.G2
                                        Case &H7C 'LS3R
                                            GR = 呼び出し制御.G3
                                        ' ESC $ designates a two-byte set. Final 0x42 goes to G0.
                                        ' For 0x29 to 0x2B the register becomes kanji at once; for
                                        ' 0x28 to 0x2B the next byte is then read, and only 0x20
                                        ' there brings in a DRCS final that replaces it. ESC $ ) B
                                        ' consumes four bytes and leaves G1 as kanji.
                                        Case &H24 'ESC $
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            X = B_Buff(I)
                                            Select Case X
                                                Case &H42
                                                    G0 = 終端符号.漢字
                                                Case &H28, &H29, &H2A, &H2B
                                                    Select Case X
                                                        Case &H29
                                                            G1 = 終端符号.漢字
                                                        Case &H2A
                                                            G2 = 終端符号.漢字
                                                        Case &H2B
                                                            G3 = 終端符号.漢字
                                                    End Select
                                                    I += 1
                                                    If I > UBound(B_Buff) Then Exit For
                                                    bytARIB = B_Buff(I)
                                                    Select Case bytARIB
                                                        Case &H20
                                                            I += 1
                                                            If I > UBound(B_Buff) Then Exit For
                                                            ' The 0x20 intermediate marks a DRCS set. Adding
                                                            ' 0x80 to its final byte keeps it apart from the
                                                            ' plain sets: final 0x41 becomes 0xC1, which the
                                                            ' 0xC1 to 0xCF cases of the GL and GR decoding
                                                            ' send to WriteGaiji.
                                                            bytARIB = B_Buff(I) + &H80
                                                            Select Case X
                                                                Case &H28
                                                                    G0 = bytARIB
                                                                Case &H29
                                                                    G1 = bytARIB
                                                                Case &H2A
                                                                    G2 = bytARIB
                                                                Case &H2B
                                                                    G3 = bytARIB
                                                            End Select

                                                    End Select
                                                ' Every other ESC $ final designates kanji into G0.
                                                Case &H2C, &H2E, &H2F, &H30, &H31, &H32, &H33, &H34, &H35, &H36, &H37, &H38, &H39, &H3A, &H3B, &H3C, &H3D, &H3E, &H3F, &H40, &H41
                                                    G0 = 終端符号.漢字
                                                Case Else
                                                    G0 = 終端符号.漢字
                                            End Select
                                        ' ESC ( ) * + designates a one-byte set into G0 to G3
                                        ' according to X. Finals 0x4A, 0x30 and 0x31 are stored as
                                        ' raw bytes, 0x20 introduces a DRCS final stored plus
                                        ' 0x80, and any other final is consumed without a change.
                                        Case &H28, &H29, &H2A, &H2B
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            bytARIB = B_Buff(I)
                                            Select Case bytARIB
                                                Case &H4A, &H30, &H31
                                                    Select Case X
                                                        Case &H28
                                                            G0 = bytARIB
                                                        Case &H29
                                                            G1 = bytARIB
                                                        Case &H2A
                                                            G2 = bytARIB
                                                        Case &H2B
                                                            G3 = bytARIB
                                                    End Select
                                                Case &H20
                                                    I += 1
                                                    If I > UBound(B_Buff) Then Exit For
                                                    bytARIB = B_Buff(I) + &H80
                                                    Select Case X
                                                        Case &H28
                                                            G0 = bytARIB
                                                        Case &H29
                                                            G1 = bytARIB
                                                        Case &H2A
                                                            G2 = bytARIB
                                                        Case &H2B
                                                            G3 = bytARIB
                                                    End Select
                                            End Select
                                    End Select
                                Case &H1F
                                    If I + 1 > UBound(B_Buff) Then Exit For
                                    bytARIB = B_Buff(I + 1)
                                    Select Case bytARIB
                                        Case &H20
                                            I += 4
                                        Case &H30
                                            I += 2
                                            If I + 2 > UBound(B_Buff) Then Exit For
                                            Len = B_Buff(I) * &H10000 + _
                                                  B_Buff(I + 1) * &H100 + _
                                                  B_Buff(I + 2)
                                            I += 2
                                            I += Len
                                        Case Else
                                            I += 2
                                            If I + 2 > UBound(B_Buff) Then Exit For
                                            Len = B_Buff(I) * &H10000 + _
                                                  B_Buff(I + 1) * &H100 + _
                                                  B_Buff(I + 2)
                                            If I + Len >= B_Buff.Length Then Exit For
                                            I += (2 + Len)
                                    End Select
                                ' Graphic range. Bytes that no case below matches (0x7F, 0x8C to
                                ' 0x8F, 0x92 to 0x96, 0x99, 0x9A, 0x9C, 0x9E and 0x9F) are dropped
                                ' without output or log.
                                Case Is >= &H20
                                    Select Case X
                                        Case &H20
                                            WriteByte(SW_OUT, Addr, X, X)
                                        Case Is <= &H7E
                                            Dim tGL As 呼び出し制御

                                            ' A pending single shift applies to this one character
                                            ' only and is cleared before decoding.
                                            If GLSS > &H0 Then
                                                tGL = GLSS
                                                GLSS = 呼び出し制御.G0
                                            Else
                                                tGL = GL
                                            End If
                                            Select Case tGL
                                                Case 呼び出し制御.G0
                                                    GG = G0
                                                Case 呼び出し制御.G1
                                                    GG = G1
                                                Case 呼び出し制御.G2
                                                    GG = G2
                                                Case 呼び出し制御.G3
                                                    GG = G3
                                            End Select
                                            Select Case GG
                                                Case 終端符号.漢字
                                                    I += 1
                                                    If I > UBound(B_Buff) Then Exit For
                                                    Kanji1 = B_Buff(I)
                                                    ' Both bytes of a GL kanji are shifted by 0x80 into
                                                    ' EUC-JP form, so 0x30 0x21 becomes 0xB0 0xA1. A
                                                    ' second byte outside 0x20 to 0x7E is logged and
                                                    ' stepped back over by I -= 1, so it is decoded on
                                                    ' its own next.
                                                    If &H20 <= Kanji1 And Kanji1 < &H7F Then
                                                        If CheckKigou2(SW_OUT, Addr, X, Kanji1, X + &H80, Kanji1 + &H80) Then
                                                            WriteByte(SW_OUT, Addr, X, Kanji1, X + &H80, Kanji1 + &H80)
                                                        End If

                                                    Else
                                                        WriteLog(Addr, X, Kanji1, X + &H80, Kanji1, "漢字分割出力")
                                                        I -= 1
                                                    End If
                                                ' Alphanumerics are widened to full-width with
                                                ' StrConv at standard size, and kept as raw single
                                                ' bytes at small and medium size.
                                                Case 終端符号.英数
                                                    Select Case SZ
                                                        Case 文字サイズ.標準
                                                            Dim Buf As String
                                                            Buf = CStr(Chr(X))
                                                            Buf = StrConv(Buf, vbWide)
                                                            WriteString(Addr, X, 0, Buf, True)
                                                            '小型も中型も
                                                        Case Else
                                                            WriteByte(SW_OUT, Addr, X, X)
                                                    End Select

                                                ' Hiragana-set bytes become EUC pairs behind lead
                                                ' byte 0xA4, or behind 0xA5 while bふりがな出力中 is set.
                                                ' CheckKigou first takes over bytes 0x77 to 0x7E and
                                                ' writes its own substitute for them.
                                                Case 終端符号.ひらがな
                                                    If bふりがな出力中 Then
                                                        If CheckKigou(SW_OUT, Addr, X, X + &H80, GG) Then
                                                            WriteByte(SW_OUT, Addr, X, &HA5, X + &H80)
                                                        End If
                                                    Else
                                                        If CheckKigou(SW_OUT, Addr, X, X + &H80, GG) Then
                                                            WriteByte(SW_OUT, Addr, X, &HA4, X + &H80)
                                                        End If
                                                    End If
                                                ' Katakana-set bytes use lead byte 0xA5 after the
                                                ' same CheckKigou pass.
                                                Case 終端符号.カタカナ
                                                    If CheckKigou(SW_OUT, Addr, X, X + &H80, GG) Then
                                                        WriteByte(SW_OUT, Addr, X, &HA5, X + &H80)
                                                    End If
                                                ' A DRCS register (final plus 0x80) sends the byte
                                                ' to WriteGaiji. G0 designated by ESC ( 20 41 holds
                                                ' 0xC1, so GL byte 0x21 looks up key 0xC121.
                                                Case &HC1 To &HCF
                                                    WriteGaiji(SW_OUT, Addr, GG, X, GG, X)
                                                Case 終端符号.DRCS_0
                                                    WriteLog(Addr, X, , , , "2byteDRCS")
                                                ' In the macro set, 0x60 to 0x6F call SetMacro
                                                ' directly; other bytes are only logged.
                                                Case 終端符号.MACRO
                                                    If &H60 <= X And X <= &H6F Then
                                                        SetMacro(X)
                                                    Else
                                                        WriteLog(Addr, X, , , , "MACRO")
                                                    End If
                                                Case 終端符号.MosaicA
                                                    WriteLog(Addr, X, , , , "MosaicA")
                                                Case 終端符号.MosaicB
                                                    WriteLog(Addr, X, , , , "MosaicB")
                                                Case 終端符号.MosaicC
                                                    WriteLog(Addr, X, , , , "MosaicC")
                                                Case 終端符号.MosaicD
                                                    WriteLog(Addr, X, , , , "MosaicD")
                                                ' Any other register value is logged with the
                                                ' character byte in its 7-bit form.
                                                Case Else
                                                    WriteLog(Addr, X, , , , "終端符号:0x" & (CInt(IIf(X >= &H80, X - &H80, X))).ToString("X"))
                                            End Select
                                        ' Foreground colours 0x80 to 0x87 are logged when bカラー is
                                        ' set, and カラー出力 emits a font tag only in HTML colour
                                        ' mode.
                                        Case &H80
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "BKF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H81
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "RDF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H82
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "GRF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H83
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "YLF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H84
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "BLF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H85
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "MGF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H86
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "CNF")
                                            End If
                                            カラー出力(Addr, X)
                                        Case &H87
                                            If bカラー Then
                                                WriteLog(Addr, X, , , , "WHF")
                                            End If
                                            カラー出力(Addr, X)

                                        Case &H88
                                            SetSize(SW_OUT, Addr, X, 文字サイズ.小型)
                                        Case &H89
                                            SetSize(SW_OUT, Addr, X, 文字サイズ.中型)
                                        Case &H8A
                                            SetSize(SW_OUT, Addr, X, 文字サイズ.標準)
                                        ' 0x8B consumes one parameter byte, which SetSize uses
                                        ' only for its log line.
                                        Case &H8B
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            SetSize(SW_OUT, Addr, X, 文字サイズ.倍角, B_Buff(I))

                                        ' COL. Parameter 0x20 means one more byte follows, which
                                        ' is only logged. Otherwise, with colour control on, 0x48
                                        ' to 0x4F and 0x60 to 0x6F are foreground colours mapped
                                        ' by Mod 8 onto 0x80 to 0x87, so 0x49 becomes 0x81 and
                                        ' 0x63 becomes 0x83. Other values are only logged.
                                        Case &H90
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            Dim COL1 As Byte = B_Buff(I)
                                            If COL1 = &H20 Then
                                                I += 1
                                                If I > UBound(B_Buff) Then Exit For
                                                If bカラー Then
                                                    WriteLog(Addr, X, COL1, , , "COL " & Hex(B_Buff(I)))
                                                End If
                                            Else
                                                If bカラー Then
                                                    If bカラーコントロール Then
                                                        If (&H48 <= COL1 And COL1 <= &H4F) Or (&H60 <= COL1 And COL1 <= &H6F) Then
                                                            WriteLog(Addr, X, COL1, , , "COL FG")
                                                            カラー出力(Addr, COL1 Mod 8 + &H80)
                                                        Else
                                                            WriteLog(Addr, X, COL1, , , "COL")
                                                        End If
                                                    Else
                                                        WriteLog(Addr, X, COL1, , , "COL")
                                                    End If
                                                End If
                                            End If

                                        Case &H91
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            Dim COL1 As Byte = B_Buff(I)
                                            If bFLC And COL1 <> &H4F Then
                                                WriteString(Addr, X, COL1, sFLC)
                                            Else
                                                WriteLog(Addr, X, COL1, , , "FLC")
                                            End If

                                        ' HLC: parameter 0x47 is deferred through HLC出現, and every
                                        ' other parameter goes straight to HLC出力.
                                        Case &H97
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            Dim COL1 As Byte = B_Buff(I)
                                            If COL1 = &H47 Then
                                                HLC出現 = True
                                                HLC_A = Addr
                                            Else
                                                HLC出力(Addr, X, COL1)
                                            End If
                                        ' RPC: the count is the parameter Mod 0x40, so 0x43
                                        ' repeats the next written character three times.
                                        Case &H98
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            Dim COL1 As Byte = B_Buff(I)
                                            nRPC = COL1 Mod &H40
                                            WriteLog(Addr, X, COL1, , , "RPC" & nRPC)

                                        ' CSI becomes a space at small size. At other sizes, sCSI
                                        ' is written only if text has appeared since the last CS
                                        ' or unit start. Either way, the following bytes are
                                        ' parsed as CSI parameters.
                                        Case &H9B 'CSI
                                            If SZ = 文字サイズ.小型 Then
                                                WriteByte(SW_OUT, Addr, X, &H20)
                                            Else
                                                If b本文 Then
                                                    If bCSI Then
                                                        WriteString(Addr, X, 0, sCSI, True)
                                                    Else
                                                        WriteLog(Addr, X, , , , "CSI")
                                                    End If
                                                End If
                                            End If
                                            CSI = True
                                        ' TIME with parameter 0x20: the next byte Mod 0x40 is in
                                        ' tenths of a second, so 0x4F gives [WAIT 1.5sec], written
                                        ' between line breaks when b時間 is set. Any other parameter
                                        ' skips one more byte.
                                        Case &H9D 'TIME
                                            I += 1
                                            If I > UBound(B_Buff) Then Exit For
                                            If B_Buff(I) = &H20 Then
                                                I += 1
                                                If I > UBound(B_Buff) Then Exit For
                                                Dim sTIME As String = "[WAIT " & ((B_Buff(I) Mod &H40) / 10) & "sec]"
                                                If b時間 Then
                                                    WriteString(Addr, X, &H20, vbCrLf & sTIME & vbCrLf)
                                                Else
                                                    WriteLog(Addr, X, &H20, , , sTIME)
                                                End If
                                            Else
                                                I += 1
                                            End If

                                        Case Is >= &HA0
                                            Select Case X
                                                ' 0xF0 is dropped without output or log.
                                                Case &HF0

                                                Case &HA0 To &HFF
                                                    Select Case GR
                                                        Case 呼び出し制御.G0
                                                            GG = G0
                                                        Case 呼び出し制御.G1
                                                            GG = G1
                                                        Case 呼び出し制御.G2
                                                            GG = G2
                                                        Case 呼び出し制御.G3
                                                            GG = G3
                                                    End Select


                                                    ' GR decoding mirrors the GL path, but its bytes are
                                                    ' already in the high half. Kanji pairs need a
                                                    ' second byte from 0xA0 to 0xFE and are written
                                                    ' unchanged, and alphanumerics lose 0x80. DRCS bytes
                                                    ' reach WriteGaiji minus 0x80, so GR 0xA1 and GL
                                                    ' 0x21 look up the same key.
                                                    Select Case GG
                                                        Case 終端符号.漢字
                                                            I += 1
                                                            If I > UBound(B_Buff) Then Exit For
                                                            Kanji1 = B_Buff(I)
                                                            If &HA0 <= Kanji1 And Kanji1 < &HFF Then
                                                                If CheckKigou2(SW_OUT, Addr, X, Kanji1, X, Kanji1) Then
                                                                    WriteByte(SW_OUT, Addr, X, Kanji1, X, Kanji1)
                                                                End If
                                                            Else
                                                                WriteLog(Addr, X, Kanji1, X, Kanji1, "漢字分割出力")
                                                                I -= 1
                                                            End If
                                                        Case 終端符号.英数
                                                            WriteByte(SW_OUT, Addr, X, X - &H80)
                                                        Case 終端符号.ひらがな
                                                            If bふりがな出力中 Then
                                                                If CheckKigou(SW_OUT, Addr, X, X, GG) Then
                                                                    WriteByte(SW_OUT, Addr, X, &HA5, X)
                                                                End If
                                                            Else
                                                                If CheckKigou(SW_OUT, Addr, X, X, GG) Then
                                                                    WriteByte(SW_OUT, Addr, X, &HA4, X)
                                                                End If
                                                            End If
                                                        Case 終端符号.カタカナ
                                                            If CheckKigou(SW_OUT, Addr, X, X, GG) Then
                                                                WriteByte(SW_OUT, Addr, X, &HA5, X)
                                                            End If
                                                        Case &HC1 To &HCF
                                                            WriteGaiji(SW_OUT, Addr, GG, X, GG, X - &H80)
                                                        Case 終端符号.DRCS_0
                                                            WriteLog(Addr, X, , , , "2byteDRCS")
                                                        Case 終端符号.MACRO
                                                            WriteLog(Addr, X, , , , "MACRO")
                                                        Case 終端符号.MosaicA
                                                            WriteLog(Addr, X, , , , "MosaicA")
                                                        Case 終端符号.MosaicB
                                                            WriteLog(Addr, X, , , , "MosaicB")
                                                        Case 終端符号.MosaicC
                                                            WriteLog(Addr, X, , , , "MosaicC")
                                                        Case 終端符号.MosaicD
                                                            WriteLog(Addr, X, , , , "MosaicD")
                                                        Case Else
                                                            WriteLog(Addr, X, , , , "終端符号:0x" & (CInt(IIf(X >= &H80, X - &H80, X))).ToString("X"))
                                                    End Select
                                            End Select
                                    End Select

                            End Select
                            '制御文字シーケンス(CSI)
                        Else
                            ' Inside CSI, a control byte ends the sequence. Another 0x9B restarts
                            ' it with empty parameters; any other control byte is stepped back
                            ' over with I -= 1, so the normal path decodes it next.
                            If X <= &H1F Or _
                               &H80 <= X And X <= &H9F Then
                                If X = &H9B Then
                                    CSI = True
                                    CSIデータ = New Byte(0) {}
                                Else
                                    I -= 1
                                    CSI = False
                                    CSIデータ = New Byte(0) {}
                                End If

                            ElseIf &H41 <= X And X <= &H7E Then
                                ' A final byte from 0x41 to 0x7E completes the sequence. Without
                                ' b横位置制御, every final just ends CSI mode. With it, only 0x61
                                ' (ACPS) is acted on and ends the mode; other finals leave CSI
                                ' mode on, so parameter bytes keep collecting until a control byte
                                ' arrives.
                                If b横位置制御 Then
                                    If X = &H61 Then
                                        '0x36 0204 ex.36,q 7行,17桁
                                        ReDim Preserve CSIデータ(UBound(CSIデータ) - 1)

                                        ' Drop the spare trailing slot, decode the parameters and
                                        ' split them on ';'. Fewer than two fields leave the
                                        ' position unchanged but still end CSI mode.
                                        ACPS_A_Buf = Encoding.GetEncoding(文字コード.EUC).GetString(CSIデータ)
                                        sCSI_Buf = Split(ACPS_A_Buf, ";")
                                        If UBound(sCSI_Buf) > 0 Then
                                            WriteLog(Addr, X, , , , "ACPS " & ACPS_A_Buf)
                                            nACPS_X = Val(sCSI_Buf(0))
                                            nACPS_Y = Val(sCSI_Buf(1))
                                            If bHTML And bふりがな出現 Then
                                                WriteString(Addr, X, 0, HTML_FURIGANA_R, True)
                                            End If
                                            ' Both branches start a new line and indent by x: one
                                            ' full-width space per 40 units and one half-width
                                            ' space for a remaining 20, so x = 380 gives 9
                                            ' full-width and 1 half-width. The first branch writes
                                            ' CR LF on its own, so WriteString drops it after an
                                            ' existing CR LF. The second joins CR LF to the
                                            ' indent, which escapes that check unless x is under
                                            ' 40.
                                            If nACPS_Y > nACPS_Y_WK Or _
                                                nACPS_X <= nACPS_X_WK Then
                                                WriteString(Addr, X, 0, vbCrLf)
                                                WriteString(Addr, X, 0, StrDup(nACPS_X \ 40, "　"))
                                                WriteString(Addr, X, 0, StrDup((nACPS_X Mod 40) \ 20, " "))
                                            Else
                                                WriteString(Addr, X, 0, vbCrLf & StrDup(nACPS_X \ 40, "　"))
                                                WriteString(Addr, X, 0, StrDup((nACPS_X Mod 40) \ 20, " "))
                                            End If
                                            If bHTML And bふりがな出現 Then
                                                WriteString(Addr, X, 0, HTML_FURIGANA_L, True)
                                            End If

                                            ' Remember this position for the next ACPS comparison.
                                            nACPS_X_WK = nACPS_X
                                            nACPS_Y_WK = nACPS_Y
                                        End If

                                        CSI = False
                                        CSIデータ = New Byte(0) {}
                                    End If

                                Else
                                    CSI = False
                                    CSIデータ = New Byte(0) {}
                                End If

                            ElseIf &H30 <= X And X <= &H39 Or _
                                   X = &H3B Then

                                ' Digits and ';' are kept as parameters; other bytes from 0x20 to
                                ' 0x40 are ignored.
                                WriteCSIデータ(X)

                            End If

                        End If

                    Next 'データユニット

                End If
                'データユニット終端
                If oDataUnit.data_unit_size > 0 AndAlso Not (oDataUnit.data_unit_size = 1 AndAlso _
                        oDataUnit.ByteArray(oDataUnit.data_unit_size - 1) = &HC) Then
                    ' Every unit, whatever its parameter, gets the end marker or log line, unless
                    ' it is empty or the single byte 0x0C.
                    If bデータ終端 Then
                        WriteString(oDataUnit.AddressArray(oDataUnit.data_unit_size - 1), _
                                    oDataUnit.ByteArray(oDataUnit.data_unit_size - 1), _
                                    0, sデータ終端, True)
                    Else
                        ' Without an end marker, the unit end is only logged, at the address of
                        ' the unit's last byte.
                        WriteLog(oDataUnit.AddressArray(oDataUnit.data_unit_size - 1), , , , , "データ終端")
                    End If
                End If
            Next

            ' WriteString with an empty string writes no bytes; it only clears any pending repeat
            ' count and sets b本文.
            If bHTML AndAlso oDataUnit.data_unit_size > 0 Then
                WriteString(oDataUnit.AddressArray(oDataUnit.data_unit_size - 1) + 1, 0, 0, "", True)
            End If

            ' Trim to the bytes written. With none written, the array becomes empty and the
            ' decoded text is empty.
            ReDim Preserve 字幕データ(Len字幕データ - 1)
            ' Decoding the whole buffer in one step is why writers pass raw EUC bytes: the two
            ' halves of a two-byte character, stored by separate Write字幕データ calls, rejoin here.
            ReturnString = System.Text.Encoding.GetEncoding(文字コード.EUC).GetString(字幕データ)
            ReturnString = ReplaceARIBGaiji(ReturnString)

            ' Joins furigana blocks that meet at a line break. In text mode, with markers ( and ),
            ' ')CR LF(' becomes ')  ('. The Trim check skips this when a marker is blank, since
            ' the pattern would then match ordinary line breaks. In HTML, the break, both sub tags
            ' and the left marker are replaced by a full-width space.
            If bふりがな And b連続ふりがな改行抑止 Then
                '"<sub>""カメの</sub><sub>""宮殿</sub>"
                If bHTML Then
                    ReturnString = Replace(ReturnString, sふりがな右 & HTML_FURIGANA_R & vbCrLf & HTML_FURIGANA_L & sふりがな左, _
                                           sふりがな右 & "　")
                Else
                    If Not (Trim(sふりがな左) = "" Or Trim(sふりがな右) = "") Then
                        ReturnString = Replace(ReturnString, sふりがな右 & vbCrLf & sふりがな左, _
                                               sふりがな右 & "  " & sふりがな左)
                    End If
                End If
            End If

            If bHTML Then
                If bカラー Then
                    ' A VB Replace given a start position returns only the text from that position
                    ' on. That cuts the header off, so it has to be put back in front. As a
                    ' result, spaces become &nbsp; only in the body and never inside the header's
                    ' own attributes.
                    ReturnString = HTML_HEAD_COLOR & Replace(ReturnString, " ", "&nbsp;", Len(HTML_HEAD_COLOR) + 1)
                    ' A <br> is added in front of each line break; the header has no CR LF, so it
                    ' is untouched.
                    ReturnString = Replace(ReturnString, vbCrLf, HTML_BR & vbCrLf)
                    ' This must run after the &nbsp; pass. If the tag spaces were restored
                    ' earlier, they would be turned into &nbsp; as well.
                    ReturnString = HTML_HEAD_COLOR & Replace(ReturnString, HTML_COLOR_L1, HTML_COLOR_L1_OK, Len(HTML_HEAD_COLOR) + 1)

                Else
                    ReturnString = HTML_HEAD_NO_COLOR & Replace(ReturnString, " ", "&nbsp;", Len(HTML_HEAD_NO_COLOR) + 1)
                    ReturnString = Replace(ReturnString, vbCrLf, HTML_BR & vbCrLf)
                End If
                ' This also has to follow the &nbsp; pass, for the same reason as the colour tags
                ' above.
                ReturnString = ReplaceHLCText(ReturnString)

            End If

            ' The whole text is written in one call, encoded with n出力コード.
            SW_OUT.Write(ReturnString)

        Catch oException As Exception
            ' The message is shown and the function carries on to close the files. If the text was
            ' never built, ReturnString is Nothing, lOutFileLen becomes 0 and the delete prompt
            ' follows.
            MsgBox(oException.ToString, MsgBoxStyle.Critical)
        End Try

        If bLog Then
            swLog.Close()
            swLog = Nothing
        End If

        FS_入力.Close()

        SW_OUT.Close()
        ' This is a character count of the written text, not the file's byte length.
        lOutFileLen = Len(ReturnString)

        If lOutFileLen = 0 Then
            Dim R As MsgBoxResult = MsgBox("字幕ファイルが0バイトです。" & vbCrLf & vbCrLf & _
                                            "'" & sOutFile & "' を削除しますか？", _
                                            MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo)
            If R = MsgBoxResult.Yes Then
                Kill(sOutFile)
            End If

        End If

        SW_OUT = Nothing
        FS_入力 = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Writes a substitute for the symbol bytes 0xF7 to 0xFE of the kana sets and returns False;
    ''' returns True when the caller should write the byte itself. X always arrives in high-half
    ''' form, with GL bytes already offset by 0x80. When bふりがな is off at small size, it writes
    ''' nothing and returns the implicit False, so the character is dropped.
    ''' </summary>
    Private Function CheckKigou(ByVal bw As StreamWriter, ByVal A As Int32, ByVal RX As Byte, ByVal X As Byte, Optional ByVal GG As 終端符号 = 終端符号.英数) As Boolean

        If Not (bふりがな = False And _
                SZ = 文字サイズ.小型) Then
            Select Case X
                ' 0xF7 and 0xF8 get one substitute pair in the hiragana set and another in the
                ' katakana set; in any other set they return True.
                Case &HF7
                    Select Case GG
                        Case 終端符号.ひらがな
                            WriteByte(bw, A, RX, &HA1, &HB5)
                        Case 終端符号.カタカナ
                            WriteByte(bw, A, RX, &HA1, &HB3)
                        Case Else
                            Return True
                    End Select
                Case &HF8
                    Select Case GG
                        Case 終端符号.ひらがな
                            WriteByte(bw, A, RX, &HA1, &HB6)
                        Case 終端符号.カタカナ
                            WriteByte(bw, A, RX, &HA1, &HB4)
                        Case Else
                            Return True
                    End Select
                Case &HF9
                    WriteByte(bw, A, RX, &HA1, &HBC)
                Case &HFA
                    WriteByte(bw, A, RX, &HA1, &HA3)
                    If b句点 Then
                        WriteString(A, X, 0, s句点, True)
                    End If
                Case &HFB
                    WriteByte(bw, A, RX, &HA1, &HD6)
                Case &HFC
                    WriteByte(bw, A, RX, &HA1, &HD7)
                Case &HFD
                    WriteByte(bw, A, RX, &HA1, &HA2)
                    If b読点 Then
                        WriteString(A, X, 0, s読点, True)
                    End If
                Case &HFE
                    WriteByte(bw, A, RX, &HA1, &HA6)
                Case Else
                    Return True
            End Select
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks a two-byte kanji pair, given as high-half EUC bytes, before it is written. Returns
    ''' False when it wrote or logged a substitute, and True when the caller should write the pair.
    ''' Like CheckKigou, it returns the implicit False, dropping the pair, when bふりがな is off at
    ''' small size.
    ''' </summary>
    Private Function CheckKigou2(ByVal bw As StreamWriter, ByVal A As Int32, ByVal RX1 As Byte, ByVal RX2 As Byte, _
                                 ByVal X1 As Byte, ByVal X2 As Byte) As Boolean
        If Not (bふりがな = False And _
                SZ = 文字サイズ.小型) Then
            ' The pair 0xFC 0xA1 is the arrow. It is logged only when b矢印 is off, replaced by s矢印
            ' when s矢印 is any text other than "ARIB外字", and otherwise left to the gaiji range
            ' check below.
            If X1 = &HFC And _
               X2 = &HA1 Then
                If b矢印 = False Then
                    WriteLog(A, RX1, RX2, , , "矢印")
                    Return False
                Else
                    If s矢印 <> "ARIB外字" Then
                        WriteString(A, RX1, RX2, s矢印)
                        Return False
                    End If
                End If
            End If

            ' Rows 0xFA to 0xFE with a second byte from 0x91 to 0xFE go to WriteARIBGaiji instead
            ' of being written as EUC.
            Select Case X1
                Case &HFA, &HFB, &HFC, &HFD, &HFE
                    Select Case X2
                        Case &H91 To &HFE
                            WriteARIBGaiji(A, RX1, RX2, X1, X2)
                            Return False
                    End Select
            End Select
            Return True
        End If
    End Function

    ''' <summary>
    ''' Writes one byte. When bふりがな is off at small size it returns early and writes and counts
    ''' nothing, which is how small text is dropped outside furigana mode. LenO grows only when the
    ''' byte reached 字幕データ, not when it was diverted to ふりがなデータ.
    ''' </summary>
    Private Sub WriteByte(ByVal bw As StreamWriter, ByVal I As Int32, ByVal RX1 As Byte, ByVal WX As Byte)
        Dim Ret As Boolean
        Dim sBuf As String
        Dim bytArr() As Byte

        ' RPC repeat, used the same way in every writer: nRPC is cleared before each recursive
        ' call, so each inner call writes once and only this outer loop repeats. A count of n
        ' makes n - 1 extra calls plus the normal pass below.
        For iRPC As Int32 = nRPC To 2 Step -1
            nRPC = 0
            WriteByte(bw, I, RX1, WX)

        Next
        ReDim bytArr(1)

        If bふりがな = False And _
           SZ = 文字サイズ.小型 Then
            Exit Sub
        End If

        Ret = Write字幕データ(WX)
        bytArr(0) = WX
        sBuf = Encoding.GetEncoding(文字コード.EUC).GetString(bytArr)

        WriteLog(I, RX1, , WX, , sBuf)
        If Ret Then LenO += 1
        b本文 = True
    End Sub

    ''' <summary>
    ''' Writes a two-byte EUC pair from one source byte; used for kana, fixed symbols and CR LF
    ''' pairs. Small size without furigana drops it, and a CR LF pair is logged and dropped when
    ''' 字幕データ already ends in CR LF.
    ''' </summary>
    Private Sub WriteByte(ByVal bw As StreamWriter, ByVal I As Int32, ByVal RX1 As Byte, ByVal WX1 As Byte, ByVal WX2 As Byte)
        Dim Ret1 As Boolean
        Dim Ret2 As Boolean
        Dim sBuf As String
        Dim bytArr() As Byte

        For iRPC As Int32 = nRPC To 2 Step -1
            nRPC = 0
            WriteByte(bw, I, RX1, WX1, WX2)

        Next
        ReDim bytArr(1)

        If bふりがな = False And _
           SZ = 文字サイズ.小型 Then
            Exit Sub
        End If
        If WX1 = &HD And _
           WX2 = &HA Then
            Dim LenBuf As Int64
            LenBuf = Len字幕データ改行
            If LenBuf >= 2 Then
                If 字幕データ(LenBuf - 2) = &HD And _
                       字幕データ(LenBuf - 1) = &HA Then
                    WriteLog(I, RX1, , , , "")
                    b本文 = True
                    Exit Sub
                End If
            End If
        End If
        bytArr(0) = WX1
        ' For the log text only, a CR LF pair is shown as NUL characters instead of a real line
        ' break.
        If WX1 = &HD And _
                WX2 = &HA Then
            bytArr(0) = 0
        Else
            bytArr(1) = WX2
        End If

        sBuf = Encoding.GetEncoding(文字コード.EUC).GetString(bytArr)
        ' At medium size with b中型半角, the pair is decoded, narrowed and rewritten through
        ' WriteString. Its bytes then reach 字幕データ as the narrowed character's encoding, and the
        ' raw pair is not stored.
        If b中型半角 And _
           SZ = 文字サイズ.中型 Then
            sBuf = StrConv(sBuf, VbStrConv.Narrow)
            WriteString(I, RX1, 0, sBuf, True)
            Exit Sub
        End If
        Ret1 = Write字幕データ(WX1)
        Ret2 = Write字幕データ(WX2)

        WriteLog(I, RX1, , WX1, WX2, sBuf)
        If Ret1 Then LenO += 1
        If Ret2 Then LenO += 1
        b本文 = True
    End Sub

    ''' <summary>
    ''' Two-byte write for kanji and gaiji pairs that logs both source bytes. It has no small-size
    ''' gate of its own; its callers reach it only after CheckKigou2 returns True, which cannot
    ''' happen when bふりがな is off at small size.
    ''' </summary>
    Private Sub WriteByte(ByVal bw As StreamWriter, ByVal I As Int32, ByVal RX1 As Byte, ByVal RX2 As Byte, ByVal WX1 As Byte, ByVal WX2 As Byte)
        Dim Ret1 As Boolean
        Dim Ret2 As Boolean
        Dim sBuf As String
        Dim bytArr() As Byte

        For iRPC As Int32 = nRPC To 2 Step -1
            nRPC = 0
            WriteByte(bw, I, RX1, RX2, WX1, WX2)

        Next
        ReDim bytArr(1)

        If WX1 = &HD And _
           WX2 = &HA Then
            Dim LenBuf As Int64
            LenBuf = Len字幕データ改行
            If LenBuf >= 2 Then
                If 字幕データ(LenBuf - 2) = &HD And _
                       字幕データ(LenBuf - 1) = &HA Then
                    WriteLog(I, RX1, RX2, , , "")
                    b本文 = True
                    Exit Sub
                End If
            End If
        End If

        bytArr(0) = WX1
        bytArr(1) = WX2
        sBuf = Encoding.GetEncoding(文字コード.EUC).GetString(bytArr)
        If b中型半角 And _
           SZ = 文字サイズ.中型 Then
            sBuf = StrConv(sBuf, VbStrConv.Narrow)
            WriteString(I, RX1, 0, sBuf, True)
            Exit Sub
        End If
        Ret1 = Write字幕データ(WX1)
        Ret2 = Write字幕データ(WX2)

        WriteLog(I, RX1, RX2, WX1, WX2, sBuf)
        If Ret1 Then LenO += 1
        If Ret2 Then LenO += 1
        b本文 = True
    End Sub

    ''' <summary>
    ''' Writes a string one character at a time as EUC bytes. b1Byte only hides RX2 in the log.
    ''' b改行チェック leaves Len字幕データ改行 where it was, so markup written this way does not hide an earlier
    ''' line break from the duplicate checks. A string that is exactly CR LF is dropped after an
    ''' existing CR LF, and one that is exactly CR LF CR LF is dropped after two.
    ''' </summary>
    Private Sub WriteString(ByVal I As Int32, ByVal RX1 As Byte, ByVal RX2 As Byte, ByVal sText As String, Optional ByVal b1Byte As Boolean = False, Optional ByVal b改行チェック As Boolean = False)

        Dim Ret1 As Boolean
        Dim Ret2 As Boolean
        Dim sBuf As String
        Dim bytArr() As Byte
        Dim nPos As Int32

        For iRPC As Int32 = nRPC To 2 Step -1
            nRPC = 0
            WriteString(I, RX1, RX2, sText, b1Byte)

        Next

        ReDim bytArr(1)

        ' Each character is encoded separately. The length checks below look at the whole string,
        ' so they only matter on the first character, where the method may exit before writing
        ' anything.
        For nPos = 1 To Len(sText)
            sBuf = Mid(sText, nPos, 1)
            bytArr = Encoding.GetEncoding(文字コード.EUC).GetBytes(sBuf)
            If Len(sText) = 2 Then
                If bytArr(0) = &HD And _
                    (Encoding.GetEncoding(文字コード.EUC).GetBytes(Mid(sText, 2, 1))(0)) = &HA Then
                    Dim LenBuf As Int64
                    LenBuf = Len字幕データ改行
                    If LenBuf >= 2 Then
                        If 字幕データ(LenBuf - 2) = &HD And _
                               字幕データ(LenBuf - 1) = &HA Then
                            WriteLog(I, RX1, RX2, , , "改行抑止")
                            b本文 = True
                            Exit Sub
                        End If
                    End If
                End If
            ElseIf Len(sText) = 4 Then
                Dim B1 As Byte = Encoding.GetEncoding(文字コード.EUC).GetBytes(Mid(sText, 2, 1))(0)
                Dim B2 As Byte = Encoding.GetEncoding(文字コード.EUC).GetBytes(Mid(sText, 3, 1))(0)
                Dim B3 As Byte = Encoding.GetEncoding(文字コード.EUC).GetBytes(Mid(sText, 4, 1))(0)

                If bytArr(0) = &HD And B1 = &HA And _
                    B2 = &HD And B3 = &HA Then
                    Dim LenBuf As Int64
                    LenBuf = Len字幕データ改行
                    If LenBuf >= 4 Then
                        If 字幕データ(LenBuf - 4) = &HD And _
                               字幕データ(LenBuf - 3) = &HA And _
                               字幕データ(LenBuf - 2) = &HD And _
                               字幕データ(LenBuf - 1) = &HA Then
                            WriteLog(I, RX1, RX2, , , "空行抑止")
                            b本文 = True
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' The log shows CR and LF by name; the Select writes one-byte and two-byte encodings.
            Select Case UBound(bytArr)
                Case 0
                    If bytArr(0) = &HD Then
                        sBuf = "CR"
                    End If
                    If bytArr(0) = &HA Then
                        sBuf = "LF"
                    End If

                    Ret1 = Write字幕データ(bytArr(0), b改行チェック)
                    If b1Byte Then
                        WriteLog(I, RX1, , bytArr(0), , sBuf)
                    Else
                        WriteLog(I, RX1, RX2, bytArr(0), , sBuf)
                    End If
                    If Ret1 Then LenO += 1
                Case 1
                    Ret1 = Write字幕データ(bytArr(0), b改行チェック)
                    Ret2 = Write字幕データ(bytArr(1), b改行チェック)
                    If b1Byte Then
                        WriteLog(I, RX1, , bytArr(0), bytArr(1), sBuf)
                    Else
                        WriteLog(I, RX1, RX2, bytArr(0), bytArr(1), sBuf)
                    End If
                    If Ret1 Then LenO += 1
                    If Ret2 Then LenO += 1
            End Select
        Next
        b本文 = True
    End Sub

    ''' <summary>
    ''' Handles an ARIB gaiji pair, numbered (X1 - 0xA0) * 100 + (X2 - 0xA0), so 0xFA 0xA1 gives
    ''' 9001 and uARIB entry 1. With bARIB外字出力 on, the entry is marked Used, and [外9001] is written
    ''' only if the entry's Output is set. Otherwise the pair is only logged.
    ''' </summary>
    Private Sub WriteARIBGaiji(ByVal I As Int32, ByVal RX1 As Byte, ByVal RX2 As Byte, _
                                 ByVal X1 As Byte, ByVal X2 As Byte)

        If Not bARIB外字出力 Then
            WriteLog(I, X1, X2, , , "")
        Else
            Dim nCode As Int32
            Dim sBuf As String

            nCode = ((X1 - &HA0) * 100 + X2 - &HA0)
            Dim uGaiji As ARIB = uARIB(nCode - 9000)
            uARIB(nCode - 9000).Used = True
            If Not uGaiji.Output Then
                WriteLog(I, RX1, RX2, , , "")
            Else
                sBuf = "[外" & nCode & "]"
                WriteString(I, RX1, RX2, sBuf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' DRCS character: the lookup key is the register value times 0x100 plus the byte, so 0xC1 and
    ''' 0x21 give 0xC121. GetGaiji's text is written when bDRCS外字出力 is set and the text is not
    ''' empty; otherwise only the register and byte are logged.
    ''' </summary>
    Private Sub WriteGaiji(ByVal bw As StreamWriter, ByVal I As Int32, _
                            ByVal RGG As 終端符号, ByVal RX As Byte, _
                            ByVal GG As 終端符号, ByVal WX As Byte)
        Dim sBuf As String = GetGaiji(CInt(GG) * &H100 + WX)
        If Not bDRCS外字出力 Or sBuf = "" Then
            WriteLog(I, RGG, RX)
        Else
            WriteString(I, RGG, RX, sBuf)
        End If
    End Sub

    ''' <summary>
    ''' Writes one log line per call: '&gt; address # source bytes # written bytes &gt; LenO
    ''' comment', with each number formatted by Hex0 and arguments left at -1 shown as two spaces.
    ''' LenO is the output position before this write's bytes are counted, since callers add to it
    ''' after logging.
    ''' </summary>
    Private Sub WriteLog(ByVal I As Int32, Optional ByVal RX1 As Int32 = -1, Optional ByVal RX2 As Int32 = -1, Optional ByVal WX1 As Int32 = -1, Optional ByVal WX2 As Int32 = -1, Optional ByVal C As String = "")

        If bLog = False Then Exit Sub
        Dim sL As String
        Dim dI As String
        Dim dL As String
        Dim dRX1 As String
        Dim dRX2 As String
        Dim dWX1 As String
        Dim dWX2 As String

        'メインデータ位置
        dI = Hex0(I, 4)
        dRX1 = CStr(IIf(RX1 = -1, "  ", Hex0(RX1, 2)))
        dRX2 = CStr(IIf(RX2 = -1, "  ", Hex0(RX2, 2)))
        dWX1 = CStr(IIf(WX1 = -1, "  ", Hex0(WX1, 2)))
        dWX2 = CStr(IIf(WX2 = -1, "  ", Hex0(WX2, 2)))

        '字幕データ位置
        dL = Hex0(LenO, 4)

        sL = "> " & dI & " # " & dRX1 & " " & dRX2 & " # " & _
                dWX1 & " " & dWX2 & " > " & dL & " " & C

        swLog.WriteLine(sL)
    End Sub

    'm(9-7 (ABHS))データユニット長
    Public Function CheckLen(ByVal ByteArray() As Byte, ByRef I As Int32)
        ' Reads the 3-byte big-endian unit length at I + 2 to I + 4 into data_unit_size, leaving
        ' I, moved by 4 through ByRef, on the length's last byte. If the length exceeds what is
        ' left of the record, nBytes - 2 - I, it raises bOverData and sets NextDataCol to 2 *
        ' nBytes - I - length - 3. For example, I = 14 after reading and a length of 200 give 176
        ' left and NextDataCol 167. It returns nothing.
        I += 2
        data_unit_size = ByteArray(I) * &H10000 + _
                         ByteArray(I + 1) * &H100 + _
                         ByteArray(I + 2)

        I += 2

        'データユニット長の補正
        If data_unit_size > (nBytes - 2 - I) Then
            bOverData = True
            NextDataCol = (nBytes * 2) - I - data_unit_size - 3
        End If

    End Function

    ''' <summary>
    ''' Flushes collected furigana when text leaves small size, then records the new size. SZ_WK
    ''' changes only here, so it keeps the last size even after 字幕抽出 resets SZ for a new unit.
    ''' </summary>
    Public Sub SetSize(ByVal bw As StreamWriter, ByVal A As Int32, ByVal X As Byte, ByVal SZ_NEW As 文字サイズ, _
                        Optional ByVal X2 As Byte = &H0)

        ' The flush logic runs only in furigana mode; outside it, SetSize just records and logs
        ' the size.
        If bふりがな Then
            ' In furigana-output mode, entering small size clears b本文, and leaving it writes
            ' sふりがな右 and a CR LF and ends that mode.
            If bふりがな出力中 Then
                If SZ_WK <> 文字サイズ.小型 And _
                   SZ_NEW = 文字サイズ.小型 Then
                    b本文 = False
                ElseIf SZ_WK = 文字サイズ.小型 And _
                       SZ_NEW <> 文字サイズ.小型 Then
                    WriteString(A, X, 0, sふりがな右, True)
                    WriteByte(bw, A, X, FURIGANA_SEP_3, FURIGANA_SEP_4)
                    bふりがな出力中 = False
                End If
            Else
                If SZ_WK <> 文字サイズ.小型 And _
                   SZ_NEW = 文字サイズ.小型 Then

                ElseIf SZ_WK = 文字サイズ.小型 And _
                       SZ_NEW <> 文字サイズ.小型 Then
                    ' Leaving small size flushes what was captured. The capture is cleared as soon
                    ' as it is decoded, NULs from the spare slot are removed, and a
                    ' whitespace-only capture is dropped.
                    nふりがな_Len = UBound(ふりがなデータ)

                    If nふりがな_Len > 0 Then
                        bふりがな出現 = False
                        Dim sふりがな As String = Encoding.GetEncoding(文字コード.EUC).GetString(ふりがなデータ)
                        sふりがな = Replace(sふりがな, vbNullChar, "")
                        ReDim ふりがなデータ(0)
                        Dim sBuf As String = Replace(Trim(sふりがな), vbCrLf, "")
                        If Trim(sふりがな) <> "" Then
                            ' The flushed lines are logged at the address where the capture began.
                            A = CInt(LenWK)
                            If Not b横位置制御 Then
                                sふりがな = Trim(sふりがな)
                            End If

                            Select Case nふりがなサイズ
                                Case ふりがなサイズ.全角
                                Case ふりがなサイズ.半角
                                    sふりがな = Replace(sふりがな, "　", 全角空白代用文字)
                                    sふりがな = StrConv(sふりがな, VbStrConv.Narrow)
                                    sふりがな = Replace(sふりがな, 全角空白代用文字, "　")
                                Case ふりがなサイズ.全角カタカナ
                                    sふりがな = StrConv(sふりがな, VbStrConv.Katakana)
                                Case ふりがなサイズ.半角カタカナ
                                    sふりがな = Replace(sふりがな, "　", 全角空白代用文字)
                                    ' 全角カタカナへ
                                    sふりがな = StrConv(sふりがな, VbStrConv.Katakana)
                                    ' 全角カタカナ→半角カタカナへ変換
                                    sふりがな = StrConv(sふりがな, VbStrConv.Narrow)
                                    sふりがな = Replace(sふりがな, 全角空白代用文字, "　")
                            End Select

                            ' Without b横位置制御, the block is CR LF, [<sub>], sふりがな左, the reading,
                            ' sふりがな右, [</sub>], CR LF, so the reading sits on its own line before
                            ' the text that follows. With it, the markers and the leading break
                            ' are left out, and the trailing break is added only if the reading
                            ' has no line break of its own.
                            If Not b横位置制御 Then
                                WriteByte(bw, A, X, FURIGANA_SEP_3, FURIGANA_SEP_4)
                            End If
                            If bHTML Then
                                WriteString(A, X, 0, HTML_FURIGANA_L, True)
                            End If
                            If Not b横位置制御 Then
                                WriteString(A, X, 0, sふりがな左, True)
                            End If
                            WriteString(A, X, 0, sふりがな, True)
                            If Not b横位置制御 Then
                                WriteString(A, X, 0, sふりがな右, True)
                            End If
                            If bHTML Then
                                WriteString(A, X, 0, HTML_FURIGANA_R, True)
                            End If
                            If b横位置制御 Then
                                If InStr(sふりがな, vbCrLf) = 0 Then
                                    WriteByte(bw, A, X, FURIGANA_SEP_3, FURIGANA_SEP_4)
                                End If
                            Else
                                WriteByte(bw, A, X, FURIGANA_SEP_3, FURIGANA_SEP_4)
                            End If
                        End If
                    End If
                End If

            End If
        End If

        ' The size changes only after the flush, so the flushed bytes are written under the old
        ' small size, and b中型半角 cannot narrow them.
        SZ = SZ_NEW
        SZ_WK = SZ

        Select Case SZ_NEW
            Case 文字サイズ.小型
                WriteLog(A, X, , , , "小型")
            Case 文字サイズ.中型
                WriteLog(A, X, , , , "中型")
            Case 文字サイズ.標準
                WriteLog(A, X, , , , "標準")
            Case 文字サイズ.倍角
                WriteLog(A, X, X2, , , "特殊サイズ")
        End Select
    End Sub

    ''' <summary>
    ''' Appends one byte. While bふりがな出現 is set it goes to ふりがなデータ and the function returns False, so
    ''' LenO is not advanced; otherwise it goes to 字幕データ and the function returns True.
    ''' </summary>
    Private Function Write字幕データ(ByVal X As Byte, Optional ByVal b改行チェック As Boolean = False) As Boolean
        Dim Len As Int32

        If bふりがな出現 Then
            Len = ふりがなデータ.Length - 1
            ReDim Preserve ふりがなデータ(Len + 1)
            ふりがなデータ(Len) = X
            Return False
        End If

        '字幕データに追加データがコピーされる
        If Len字幕データ > 字幕データ_NEXT_ADD Then
            字幕データ_NEXT_ADD += 字幕データ_ADD
            ' Growth: once Len字幕データ passes the threshold, the threshold rises by 10,000 and
            ' becomes the new upper bound. At 10,001 bytes with a threshold of 10,000, the bound
            ' becomes 20,000.
            ReDim Preserve 字幕データ(字幕データ_NEXT_ADD)
        End If

        字幕データ(Len字幕データ) = X
        Len字幕データ += 1
        '改行データならLenバックアップ
        If Not b改行チェック Then
            ' Only writes without b改行チェック move the line-break checkpoint.
            Len字幕データ改行 = Len字幕データ
        End If

        ' Bytes written outside furigana-output mode are also copied to ふりがな以外データ.
        If Not bふりがな出力中 Then
            Len = ふりがな以外データ.Length - 1
            ReDim Preserve ふりがな以外データ(Len + 1)
            ふりがな以外データ(Len) = X
        End If

        Return True
    End Function

    ''' <summary>
    ''' Appends a CSI parameter byte with the spare-slot pattern: the byte goes into the old last
    ''' slot and one empty slot is added after it. The result is always False.
    ''' </summary>
    Private Function WriteCSIデータ(ByVal X As Byte) As Boolean
        Dim Len As Int32

        Len = UBound(CSIデータ)
        ReDim Preserve CSIデータ(Len + 1)
        CSIデータ(Len) = X
        Return False
    End Function

    ''' <summary>
    ''' Applies a preset for macro bytes 0x60 to 0x6F by setting G0 to G2; other values leave those
    ''' registers as they are. G3 is always set back to macros, and GL and GR to G0 and G2, as at
    ''' the start of a unit. For example, 0x61 puts katakana in G1, so after LS1 the GL bytes decode
    ''' behind lead byte 0xA5.
    ''' </summary>
    Private Function SetMacro(ByVal X As Byte) As Boolean

        Select Case X
            Case &H60
                G0 = 終端符号.漢字
                G1 = 終端符号.英数
                G2 = 終端符号.ひらがな
            Case &H61
                G0 = 終端符号.漢字
                G1 = 終端符号.カタカナ
                G2 = 終端符号.ひらがな
            Case &H62
                G0 = 終端符号.漢字
                G1 = 終端符号.DRCS_1
                G2 = 終端符号.ひらがな
            Case &H63
                G0 = 終端符号.MosaicA
                G1 = 終端符号.MosaicC
                G2 = 終端符号.MosaicD
            Case &H64
                G0 = 終端符号.MosaicA
                G1 = 終端符号.MosaicB
                G2 = 終端符号.MosaicD
            Case &H65
                G0 = 終端符号.MosaicA
                G1 = 終端符号.DRCS_1
                G2 = 終端符号.MosaicD
            Case &H66
                G0 = 終端符号.DRCS_1
                G1 = 終端符号.DRCS_2
                G2 = 終端符号.DRCS_3
            Case &H67
                G0 = 終端符号.DRCS_4
                G1 = 終端符号.DRCS_5
                G2 = 終端符号.DRCS_6
            Case &H68
                G0 = 終端符号.DRCS_7
                G1 = 終端符号.DRCS_8
                G2 = 終端符号.DRCS_9
            Case &H69
                G0 = 終端符号.DRCS_10
                G1 = 終端符号.DRCS_11
                G2 = 終端符号.DRCS_12
            Case &H6A
                G0 = 終端符号.DRCS_13
                G1 = 終端符号.DRCS_14
                G2 = 終端符号.DRCS_15
            Case &H6B
                G0 = 終端符号.漢字
                G1 = 終端符号.DRCS_2
                G2 = 終端符号.ひらがな
            Case &H6C
                G0 = 終端符号.漢字
                G1 = 終端符号.DRCS_3
                G2 = 終端符号.ひらがな
            Case &H6D
                G0 = 終端符号.漢字
                G1 = 終端符号.DRCS_4
                G2 = 終端符号.ひらがな
            Case &H6E
                G0 = 終端符号.カタカナ
                G1 = 終端符号.ひらがな
                G2 = 終端符号.英数
            Case &H6F
                G0 = 終端符号.英数
                G1 = 終端符号.MosaicA
                G2 = 終端符号.DRCS_1
        End Select
        G3 = 終端符号.MACRO


        GL = 呼び出し制御.G0
        GR = 呼び出し制御.G2

    End Function

    ''' <summary>
    ''' Maps the output-code setting text to n出力コード; unknown text falls back to Shift JIS. No value
    ''' is returned.
    ''' </summary>
    Public Function Set文字コード(ByVal sText As String)
        Select Case sText
            Case "シフトJIS"
                n出力コード = 文字コード.シフトJIS
            Case "EUC"
                n出力コード = 文字コード.EUC
            Case "UTF-16 LE"
                n出力コード = 文字コード.UTF_16LE
            Case "UTF-16 BE"
                n出力コード = 文字コード.UTF_16BE
            Case "UTF-8"
                n出力コード = 文字コード.UTF_8
            Case "UTF-7"
                n出力コード = 文字コード.UTF_7
            Case Else
                n出力コード = 文字コード.シフトJIS
        End Select
    End Function

    ''' <summary>
    ''' Maps the furigana-size setting text to nふりがなサイズ; unknown text falls back to 全角.
    ''' </summary>
    Public Function Setふりがなサイズ(ByVal sText As String)
        Select Case sText
            Case "全角"
                nふりがなサイズ = ふりがなサイズ.全角
            Case "半角(一部)"
                nふりがなサイズ = ふりがなサイズ.半角
            Case "全角カタカナ"
                nふりがなサイズ = ふりがなサイズ.全角カタカナ
            Case "半角ｶﾀｶﾅ"
                nふりがなサイズ = ふりがなサイズ.半角カタカナ
            Case Else
                nふりがなサイズ = ふりがなサイズ.全角
        End Select
    End Function

    ''' <summary>
    ''' Works only in HTML colour mode. It writes a font tag for codes 0x80 to 0x87 as
    ''' HTML_COLOR_L1, the colour and HTML_COLOR_L2, with b改行チェック set so the tag does not hide a
    ''' line break. With default colours, 0x81 gives &lt;/font&gt;&lt;font_color="#FF0000"&gt;,
    ''' whose underscore becomes a space in the final pass.
    ''' </summary>
    Public Function カラー出力(ByVal A As Int32, ByVal X As Byte)
        Dim sColor As String
        If bHTML And bカラー Then

            Dim sBuf As String = HTML_COLOR_L1

            If bカスタムカラー Then
                ' With custom colours, sCol indexes 0 to 7 follow the codes 0x80 to 0x87. sCol(7)
                ' and sCol(8) also colour the page in the HTML header, and sCol(9) and sCol(10) the highlight
                ' in SetHLCText. Callers pass only 0x80 to 0x87, which the default Select covers
                ' fully.
                sColor = sCol(X Mod &H80)
            Else
                Select Case X
                    Case &H80
                        sColor = sColBK
                    Case &H81
                        sColor = sColRD
                    Case &H82
                        sColor = sColGR
                    Case &H83
                        sColor = sColYL
                    Case &H84
                        sColor = sColBL
                    Case &H85
                        sColor = sColMG
                    Case &H86
                        sColor = sColCN
                    Case &H87
                        sColor = sColWH
                End Select
            End If

            sBuf = HTML_COLOR_L1 & sColor & HTML_COLOR_L2
            WriteString(A, X, 0, sBuf, True, True)
        End If
    End Function

    ''' <summary>
    ''' Logs every HLC. Then, with bHLC set, it writes the opening marker for parameter 0x4D and the
    ''' closing one for 0x47, with b改行チェック set; all other parameters write nothing.
    ''' </summary>
    Public Function HLC出力(ByVal A As Int32, ByVal X As Byte, ByVal X2 As Byte)
        WriteLog(A, X, X2, , , "HLC")
        If bHLC Then
            Dim sBuf As String
            Select Case X2
                Case &H4D
                    sBuf = HTML_HLC_L
                Case &H47
                    sBuf = HTML_HLC_R
                Case &H48 To &H4C
                    Exit Function
                Case Else
                    Exit Function
            End Select
            WriteString(A, X, X2, sBuf, , True)
        End If
    End Function

    ''' <summary>
    ''' Chooses the highlight markers for the options. HTML colour mode uses styled font tags,
    ''' inside a coloured table row when bHLC枠 is set. HTML without colour uses a bordered table or
    ''' the plain markers, and text mode uses the plain markers. The markers are empty strings when
    ''' bHLC is off.
    ''' </summary>
    Public Sub SetHLCText()
        Dim sHLC_L As String = ""
        Dim sHLC_R As String = ""

        If bHLC Then
            If bHTML Then
                If bカラー Then
                    sHLC_L = HTML_HLC_COL3 & sCol(10) & HTML_HLC_COL4 & sCol(9) & """>"
                    sHLC_R = HTML_HLC_COL6

                    If bHLC枠 Then
                        sHLC_L = HTML_HLC_COL1 & sCol(9) & HTML_HLC_COL2 & sHLC_L
                        sHLC_R = sHLC_R & HTML_HLC_2
                    End If
                Else
                    If bHLC枠 Then
                        sHLC_L = HTML_HLC_1
                        sHLC_R = HTML_HLC_2
                    Else
                        sHLC_L = sHLC左
                        sHLC_R = sHLC右
                    End If
                End If
            Else
                sHLC_L = sHLC左
                sHLC_R = sHLC右
            End If
        End If
        HTML_HLC_L = sHLC_L
        HTML_HLC_R = sHLC_R
    End Sub

    ''' <summary>
    ''' Restores real spaces in the highlight tags after the &amp;nbsp; pass; each Replace puts back
    ''' the header that its start position cuts off. Plain markers need nothing, so with bHLC off,
    ''' outside HTML, or in no-colour HTML without a frame, the text comes back unchanged.
    ''' </summary>
    Public Function ReplaceHLCText(ByVal s As String) As String
        If bHLC And bHTML Then
            If bカラー Then
                s = HTML_HEAD_COLOR & Replace(s, HTML_HLC_COL3, HTML_HLC_COL3_OK, Len(HTML_HEAD_COLOR) + 1)
                s = HTML_HEAD_COLOR & Replace(s, HTML_HLC_COL4, HTML_HLC_COL4_OK, Len(HTML_HEAD_COLOR) + 1)

                If bHLC枠 Then
                    s = HTML_HEAD_COLOR & Replace(s, HTML_HLC_COL1, HTML_HLC_COL1_OK, Len(HTML_HEAD_COLOR) + 1)
                End If

            Else
                If bHLC枠 Then
                    s = HTML_HEAD_NO_COLOR & Replace(s, HTML_HLC_1, HTML_HLC_1_OK, Len(HTML_HEAD_NO_COLOR) + 1)
                End If
            End If

        End If
        Return s
    End Function

    ''' <summary>
    ''' Loads the gaiji table matching the output: one file for the EUC and Shift JIS outputs, and
    ''' for the other encodings a file chosen by whether sFontHTML names one particular font.
    ''' </summary>
    Public Sub LoadARIBGaijiSolteVan()
        Select Case n出力コード
            Case 文字コード.EUC, 文字コード.シフトJIS
                LoadARIBGaiji("cc_gaiji.ini")
            Case Else
                If sFontHTML = "DFPGothicP-W5-AribTrB14" Then
                    LoadARIBGaiji("WinDVD_cc_gaiji.ini")
                Else
                    LoadARIBGaiji("UNICODE_cc_gaiji.ini")
                End If

        End Select

    End Sub

End Module

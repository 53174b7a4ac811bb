' Holds program-wide settings as module fields, along with shared helpers for launching tools,
' hashing, hex formatting, paths and dates. The info.bdav support works as a cache. GetInfoBdavNo
' searches uInfoBdav by path. On a miss it grows the array by one and fills the new slot from
' InfoBdav取得, which parses the file's table of playlist names. Callers keep the 1-based index it
' returns. RunTool either launches the given program or resolves the file's associated program
' through FindExe.
Option Strict Off
Option Explicit On 
Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Globalization

Friend Module common

    Public Const NULL_DATE As String = "1900/01/01"

    Public oIni As cIni
    Public oIniGaiji As cIni
    Public oIniDRCS As cIni

    ''' <summary>
    ''' When True, InfoBdav取得 stops the whole application with End as soon as it has opened a
    ''' non-empty file.
    ''' </summary>
    Public b強制終了 As Boolean

    Public bARIB外字出力 As Boolean

    Public s中間ファイルフォルダ As String
    Public s字幕ファイルフォルダ As String
    Public sログファイルフォルダ As String

    Public nページ番組内容 As Integer
    Public nページ詳細設定 As Integer

    Public b字幕ビュードッキング上 As Boolean
    Public b字幕ビュードッキング下 As Boolean
    Public b字幕ビュードッキング左 As Boolean
    Public b字幕ビュードッキング右 As Boolean
    Public b字幕ビュー背景透明化 As Boolean
    Public b字幕ビューフレーム非表示 As Boolean
    Public b字幕ビュースクロールバー非教示 As Boolean
    Public b字幕ビュー高さ自動調整 As Boolean
    Public b字幕ビュー常に最前面 As Boolean
    Public n字幕ビューLeft As Integer
    Public n字幕ビューTop As Integer
    Public n字幕ビューWid As Integer
    Public n字幕ビューHei As Integer

    Public b実況モード As Boolean
    Public n実況バッファ As Integer
    Public n実況間隔 As Integer

    ''' <summary>
    ''' Cache of parsed info.bdav files filled by GetInfoBdavNo; slot 0 is never filled, so valid
    ''' indexes start at 1.
    ''' </summary>
    Public uInfoBdav() As info_bdav

    Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutable" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As System.Text.StringBuilder) As Integer

    ''' <summary>
    ''' Quotes sFile once so paths with spaces survive, and with no tool uses the file's associated
    ''' program, doing nothing if there is none. Passing Nothing for oProc launches through Shell
    ''' with no handle. Passing any existing Process makes it replaced by the started one, with
    ''' EnableRaisingEvents set so the caller can handle Exited.
    ''' </summary>
    Public Sub RunTool(ByVal sTool As String, ByVal sFile As String, Optional ByRef oProc As System.Diagnostics.Process = Nothing)
        sFile = """" & sFile & """"

        If sTool = "" Then
            Dim sExe As String
            sExe = FindExe(sFile.Trim(""""c))
            If sExe = "" Then Exit Sub
            If oProc Is Nothing Then
                Shell("""" & sExe & """" & " " & sFile, AppWinStyle.NormalFocus)
            Else
                oProc = System.Diagnostics.Process.Start(sExe, sFile)
                oProc.EnableRaisingEvents = True
            End If

        Else
            If oProc Is Nothing Then
                Shell("""" & sTool & """" & " " & sFile, AppWinStyle.NormalFocus)
            Else
                oProc = System.Diagnostics.Process.Start(sTool, sFile)
                oProc.EnableRaisingEvents = True

            End If
        End If
    End Sub

    Function FindExe(ByVal fileName As String) As String
        Const MAX_PATH As Integer = 255
        Dim buf As New StringBuilder(MAX_PATH)
        ' FindExecutable returns a value above 32 on success; anything else is an error code. The
        ' directory is "" rather than Nothing, which Mono cannot hand to a Declare'd string.
        If FindExecutable(fileName, "", buf) > 32 Then
            FindExe = buf.ToString()
        Else
            FindExe = ""
        End If
    End Function

    Public Function GetAppPath() As String
        GetAppPath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Returns the hash as lowercase hex, two digits per byte, so a 16-byte digest gives 32
    ''' characters and byte 10 becomes 0a.
    ''' </summary>
    Public Function GetMD5(ByVal X As Byte()) As String
        Dim md5 As New MD5CryptoServiceProvider()
        Dim result As Byte() = md5.ComputeHash(X)

        Dim md5Str As New StringBuilder()
        Dim t As Byte
        For Each t In result
            md5Str.Append(t.ToString("x2"))
        Next
        GetMD5 = md5Str.ToString()
    End Function

    Function Hex0(ByVal num As Long, ByVal col As Integer) As String
        ' num を 16 進数で返す
        ' num は符号なし整数とします
        ' col は表示桁数を指定します
        Dim s1, s2 As String
        ' Pads by prefixing zeros and keeping the rightmost col characters: Hex0(255, 4) joins
        ' 0000 and FF, then keeps 00FF. A longer hex form widens col so no digit is cut:
        ' Hex0(&H12345, 4) gives 12345.
        s1 = StrDup(col, "0")
        s2 = Hex(num).ToUpper()
        If Len(s2) > col Then
            col = Len(s2)
        End If
        Return Right(s1 & s2, col)
    End Function

    ''' <summary>
    ''' Shows a warning naming sText and the file, and returns True only when the file exists and
    ''' carries the read-only attribute; a missing file counts as writable.
    ''' </summary>
    Public Function IsReadOnry(ByVal sFile As String, ByVal sText As String) As Boolean
        If File.Exists(sFile) Then
            If (System.IO.File.GetAttributes(sFile) And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                MsgBox(sText & " '" & sFile & "' は読み取り専用です。", MsgBoxStyle.Exclamation)
                IsReadOnry = True
                Exit Function
            End If
        End If
        IsReadOnry = False
    End Function

    Public Function MkDir(ByVal sFile As String)
        Dim sDir As String

        sDir = System.IO.Path.GetDirectoryName(sFile)

        If System.IO.Directory.Exists(sDir) = False Then
            System.IO.Directory.CreateDirectory(sDir)
        End If
    End Function

    Public Function GetDir(ByVal sPath As String) As String
        If Right(sPath, 1) = "\" Then
            GetDir = sPath
        Else
            GetDir = sPath & "\"
        End If
    End Function

    Public Function Change拡張子(ByVal sPath As String, ByVal sExt As String) As String
        Dim sExt2 As String

        ' sExt must include its dot: a.ts with .srt gives a.srt, and a path with no extension just
        ' gets sExt appended.
        sExt2 = System.IO.Path.GetExtension(sPath)
        sPath = Left(sPath, Len(sPath) - Len(sExt2))
        sPath = sPath & sExt

        Change拡張子 = sPath

    End Function

    Public Function GetJulianDate(ByVal nDate As Integer) As Date
        ' nDate counts days from the Modified Julian Date origin built here, so 0 returns that day
        ' itself and each unit adds one day.
        Dim JulianDay As New DateTime(1858, 11, 17, New GregorianCalendar)
        Dim Julian As New JulianCalendar
        GetJulianDate = JulianDay.AddDays(nDate)
    End Function
    ''' <summary>
    ''' One parsed info.bdav: Path is the key GetInfoBdavNo matches on, and PlayList holds
    ''' 10-character playlist file names from index 1, with index 0 left empty.
    ''' </summary>
    Public Structure info_bdav
        Public Path As String
        Public PlayList() As String
    End Structure

    ''' <summary>
    ''' Looks up sInFile case-insensitively among slots 1 to UBound and returns the matching slot,
    ''' otherwise appends a newly parsed entry. The first call sees Nothing, so the array becomes 0
    ''' to 1 and 1 is returned. A file that fails to parse still takes a slot, one with no Path.
    ''' </summary>
    Public Function GetInfoBdavNo(ByVal sInFile As String) As Integer
        Dim nInfo As Integer
        Dim nLen As Integer
        If uInfoBdav Is Nothing Then
            nLen = 0
        Else
            nLen = UBound(uInfoBdav)
            For nInfo = 1 To nLen
                If StrComp(uInfoBdav(nInfo).Path, sInFile, CompareMethod.Text) = 0 Then
                    Return nInfo
                End If
            Next
        End If

        nLen = nLen + 1
        ReDim Preserve uInfoBdav(nLen)
        uInfoBdav(nLen) = InfoBdav取得(sInFile)

        Return nLen
    End Function

    Public Function InfoBdav取得(ByVal sInFile As String) As info_bdav
        Dim FilePath As String
        FilePath = sInFile

        ' A 4-byte big-endian offset at position 8 points to a 4-byte length. That many bytes
        ' follow, beginning with a 2-byte count and then count names of 10 bytes each. Each failed
        ' bound check closes the stream and returns an info_bdav with no Path.
        Dim fs As New System.IO.FileStream(FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, IO.FileShare.ReadWrite)
        If fs.Length = 0 Then
            MsgBox("info.bdavファイルが0バイトです。", MsgBoxStyle.Exclamation)
            fs.Close()
            Exit Function
        End If

        If b強制終了 = True Then
            End
        End If

        fs.Position = 8
        Dim int1 As Integer
        Dim bs(3) As Byte
        Dim length As Integer = fs.Read(bs, 0, 4)
        If length < 4 Then fs.Close() : Exit Function
        Dim nValue As Long
        ' Bytes are combined in Long so a high first byte cannot overflow: 00 00 01 2C gives 300.
        nValue = ((CLng(bs(0)) * 256 + bs(1)) * 256 + bs(2)) * 256 + bs(3)
        If nValue > fs.Length Then fs.Close() : Exit Function
        int1 = CInt(nValue)
        fs.Position = int1

        length = fs.Read(bs, 0, 4)
        If length < 4 Then fs.Close() : Exit Function
        nValue = ((CLng(bs(0)) * 256 + bs(1)) * 256 + bs(2)) * 256 + bs(3)
        ' The block must hold at least the 2-byte count and must fit in what remains after the
        ' length field.
        If nValue < 2 OrElse nValue > fs.Length - fs.Position Then fs.Close() : Exit Function
        int1 = CInt(nValue)


        Dim count As Integer
        ReDim bs(int1)
        length = fs.Read(bs, 0, int1)
        If length < int1 Then fs.Close() : Exit Function
        count = bs(0) * 256 + bs(1)
        ' Every name needs 10 bytes after the count, so a count of 3 needs int1 of at least 32.
        If 2 + CLng(count) * 10 > int1 Then fs.Close() : Exit Function

        Dim PlayList(count) As String
        Dim ii As Integer
        Dim pos As Integer = 2

        Dim jj As Integer


        ' Each name takes exactly 10 bytes, one character per byte, and pos never resets, so names
        ' sit back to back after the count.
        For ii = 1 To count
            jj = 0
            Do
                PlayList(ii) = PlayList(ii) & Chr(bs(pos))
                pos = pos + 1
                jj = jj + 1
            Loop Until jj > 9
        Next
        fs.Close()
        Dim ibdav As info_bdav

        ibdav.Path = sInFile
        ibdav.PlayList = PlayList

        InfoBdav取得 = ibdav

    End Function

    ''' <summary>
    ''' Builds the counterpart path in the sibling folder from the first 5 characters of the name:
    ''' D:\BD\STREAM\01234.m2ts with bTS True gives D:\BD\PLAYLIST\01234.rpls. Returns Nothing when
    ''' the source is missing, and never checks that the result exists.
    ''' </summary>
    Public Function GetOtherFile(ByVal sFile As String, ByVal bTS As Boolean) As String
        Dim sDir As String
        Dim sName As String

        If File.Exists(sFile) = False Then
            Exit Function
        End If

        sDir = System.IO.Path.GetDirectoryName(sFile)
        sDir = System.IO.Path.GetDirectoryName(sDir)
        sDir = sDir & IIf(bTS, "\PLAYLIST\", "\STREAM\")

        sName = System.IO.Path.GetFileName(sFile)
        sName = Left(sName, 5)
        sName = sDir & sName & IIf(bTS, ".rpls", ".m2ts")

        GetOtherFile = sName
    End Function

    ''' <summary>
    ''' Members take consecutive Byte values from 0, so 放送局 is 0, SIZE is 6 and 選択 is 17.
    ''' </summary>
    Enum 列 As Byte
        放送局
        番組名
        録画日
        曜日
        録画時刻
        録画時間
        SIZE
        STREAM
        PLAYLIST
        字幕ファイル
        中間ファイル
        ログファイル
        番組内容
        詳細情報
        No
        元ファイル名
        Packet
        選択
    End Enum

    Enum ふりがなサイズ
        全角 = 1
        半角
        全角カタカナ
        半角カタカナ
    End Enum

    ''' <summary>
    ''' Values are Windows code page numbers, so a member can go straight to Encoding.GetEncoding,
    ''' as LoadCsvFile does with シフトJIS.
    ''' </summary>
    Enum 文字コード
        シフトJIS = 932
        EUC = 51932
        UTF_16LE = 1200
        UTF_16BE = 1201
        UTF_7 = 65000
        UTF_8 = 65001
    End Enum

    Enum 終端符号 As Byte
        漢字 = &H42
        英数 = &H4A
        ひらがな = &H30
        カタカナ = &H31
        MosaicA = &H32
        MosaicB = &H33
        MosaicC = &H34
        MosaicD = &H35
        ''' <summary>
        ''' DRCS_0 to DRCS_15 take consecutive values &amp;HC0 to &amp;HCF, so subtracting &amp;HC0
        ''' gives the set number.
        ''' </summary>
        DRCS_0 = &HC0
        DRCS_1 = &HC1
        DRCS_2 = &HC2
        DRCS_3 = &HC3
        DRCS_4 = &HC4
        DRCS_5 = &HC5
        DRCS_6 = &HC6
        DRCS_7 = &HC7
        DRCS_8 = &HC8
        DRCS_9 = &HC9
        DRCS_10 = &HCA
        DRCS_11 = &HCB
        DRCS_12 = &HCC
        DRCS_13 = &HCD
        DRCS_14 = &HCE
        DRCS_15 = &HCF
        MACRO = &HF0
    End Enum

    Enum 呼び出し制御 As Byte
        G0
        G1
        G2
        G3
    End Enum

    ''' <summary>
    ''' Adds each installed family supporting the regular style to the items already present,
    ''' without clearing them. It then sets the box text to sFont even if that name was not added.
    ''' </summary>
    Public Sub SetFontFamilyToCmb(ByVal cmbFont As System.Windows.Forms.ComboBox, ByVal sFont As String)
        '列挙するフォントファミリを取得するためのFontFamilyクラス
        Dim ifc As New System.Drawing.Text.InstalledFontCollection()
        'ComboBox1にすべてのフォントファミリ名を追加
        For Each ff As System.Drawing.FontFamily In ifc.Families
            'Styleにサポートされているものがあるか調べる
            If ff.IsStyleAvailable(System.Drawing.FontStyle.Regular) Then
                cmbFont.Items.Add(ff.Name)
            End If
        Next
        cmbFont.Text = sFont
    End Sub

End Module

' テスト用の小さな BDAV フォルダを作る: info.bdav, PLAYLIST/0000n.rpls, STREAM/0000n.m2ts
Public Module BdavMaker
    Public Class Programme
        Public 放送局, 番組名, 番組内容, 詳細情報 As String
        Public BCD As Byte()     ' 録画日 (yyyy mm dd), 録画時刻 (hh mm ss), 録画時間 (hh mm ss)
        Public Stream As Byte()  ' STREAM のファイルの中身
    End Class

    ' ＮＨＫ の番組 (2026/12/nDay 21:00:00 から 00:30:00、内容と詳細付き)。ストリームは省略すると 376 バイトの空
    Public Function 番組(ByVal s番組名 As String, ByVal nDay As Byte, Optional ByVal stream As Byte() = Nothing) As Programme
        ' The ten BCD bytes hold the date 2026-12-nDay, the start time 21:00:00 and the length
        ' 00:30:00, so nDay must already be in BCD (for example &H05 for the 5th).
        Return New Programme With {.放送局 = "ＮＨＫ", .番組名 = s番組名, .番組内容 = "内容", .詳細情報 = "詳細",
                                   .BCD = {&H20, &H26, &H12, nDay, &H21, 0, 0, 0, &H30, 0}, .Stream = If(stream, New Byte(375) {})}
    End Function

    ' 全角の文字列を ARIB の漢字集合 (JIS) のバイトにする
    Public Function Arib(ByVal s As String) As Byte()
        ' Code page 51932 (EUC-JP) writes each kanji as two bytes with the high bit set, and
        ' masking that bit off leaves the 7-bit JIS code.
        Return Text.Encoding.GetEncoding(51932).GetBytes(s).Select(Function(b) CByte(b And &H7F)).ToArray()
    End Function

    ''' <summary>
    ''' Adds a two-byte big-endian length before the text; CByte throws if the encoded text is
    ''' longer than 255 bytes.
    ''' </summary>
    Private Function Sized(ByVal s As String) As Byte()
        Dim b = Arib(s)
        Return New Byte() {0, CByte(b.Length)}.Concat(b).ToArray()
    End Function

    Private Sub Put(ByVal a As Byte(), ByVal pos As Integer, ByVal b As Byte())
        Array.Copy(b, 0, a, pos, b.Length)
    End Sub

    Public Function MakeBdav(ByVal sDir As String, ByVal ParamArray p As Programme()) As String
        Directory.CreateDirectory(Path.Combine(sDir, "PLAYLIST"))
        Directory.CreateDirectory(Path.Combine(sDir, "STREAM"))
        ' Size is a 40-byte header, 4 length bytes, 2 count bytes and 10 bytes per name; two
        ' programmes give 66 bytes.
        Dim info(40 + 4 + 2 + 10 * p.Length - 1) As Byte
        Put(info, 8, {0, 0, 0, 40})
        ' CByte(2 + 10 * n) caps the programme count at 25.
        Put(info, 40, {0, 0, 0, CByte(2 + 10 * p.Length), 0, CByte(p.Length)})
        For i = 0 To p.Length - 1
            Dim sName = Format(i + 1, "00000")
            Put(info, 46 + 10 * i, Text.Encoding.ASCII.GetBytes(sName & ".rpls"))
            Dim rpls(400 + 4 + 13 - 1) As Byte
            ' &H190 is 400, the offset of the stream block written below.
            Put(rpls, 8, {0, 0, 1, &H90})
            Put(rpls, 50, p(i).BCD)
            Put(rpls, 66, Sized(p(i).放送局))
            Put(rpls, 87, Sized(p(i).番組名))
            Dim content = Sized(p(i).番組内容)
            Put(rpls, 344, content)
            ' The details follow the content directly, with no length prefix.
            Put(rpls, 344 + content.Length, Arib(p(i).詳細情報))
            Put(rpls, 400, {0, 0, 0, 13, 0, 0, 0, 1, 0, 0, 0, 5})
            ' The 5-character name that ends the stream block matches the STREAM file name.
            Put(rpls, 412, Text.Encoding.ASCII.GetBytes(sName))
            File.WriteAllBytes(Path.Combine(sDir, "PLAYLIST", sName & ".rpls"), rpls)
            File.WriteAllBytes(Path.Combine(sDir, "STREAM", sName & ".m2ts"), p(i).Stream)
        Next
        File.WriteAllBytes(Path.Combine(sDir, "info.bdav"), info)
        Return sDir
    End Function
End Module

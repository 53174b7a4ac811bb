' テスト用の小さな TS を作る: PAT, PMT (映像 0x111, 字幕 type 0x06 PID 0x130), 字幕パケット, PAT, PMT
Public Module TsMaker
    ''' <summary>
    ''' Places the 188-byte TS packet at the end of nBytes bytes, so with nBytes 192 the header
    ''' starts at offset 4; the leading bytes and any unused payload stay 0xFF, and a payload over
    ''' 184 bytes makes Array.Copy throw.
    ''' </summary>
    Public Function Packet(ByVal pid As Integer, ByVal payload As Byte(), ByVal nBytes As Integer) As Byte()
        Dim p(nBytes - 1) As Byte
        For i = 0 To nBytes - 1 : p(i) = &HFF : Next
        Dim off = nBytes - 188
        p(off) = &H47 : p(off + 1) = CByte(&H40 Or (pid >> 8)) : p(off + 2) = CByte(pid And &HFF) : p(off + 3) = &H10
        Array.Copy(payload, 0, p, off + 4, payload.Length)
        Return p
    End Function

    ' データユニット (0x1F, パラメータ, 24bit 長, データ) を字幕パケットのペイロードにする
    Public Function Unit(ByVal parameter As Byte, ByVal data As Byte()) As Byte()
        ' The 24-bit length keeps its top byte at 0, so data of 65,536 bytes or more makes CByte
        ' overflow.
        Dim u As New List(Of Byte) From {&H80, &HFF, &H1F, parameter, 0, CByte(data.Length >> 8), CByte(data.Length And &HFF)}
        u.AddRange(data)
        Return u.ToArray()
    End Function

    Public Sub MakeTs(ByVal sFile As String, ByVal nBytes As Integer, ByVal ParamArray units As Byte()())
        ' The PAT points program 0x0400 at PID 0x1F0, which is the PID the PMT packet is written
        ' on.
        Dim pat As Byte() = {0, 0, &HB0, &HD, 0, 1, &HC1, 0, 0, 4, 0, &HE1, &HF0}
        Dim pmt As Byte() = {0, 2, &HB0, &H17, 4, 0, &HC1, 0, 0, &HE1, &HFF, &HF0, 0, 2, &HE1, &H11, &HF0, 0, 6, &HE1, &H30, &HF0, 0}
        Using fs = File.Create(sFile)
            For Each b In {Packet(0, pat, nBytes), Packet(&H1F0, pmt, nBytes)}
                fs.Write(b, 0, b.Length)
            Next
            For Each u In units
                Dim b = Packet(&H130, u, nBytes)
                fs.Write(b, 0, b.Length)
            Next
            For Each b In {Packet(0, pat, nBytes), Packet(&H1F0, pmt, nBytes)}
                fs.Write(b, 0, b.Length)
            Next
        End Using
    End Sub

    Public Function TempDir() As String
        Dim s = Path.Combine(Path.GetTempPath(), "soltevan_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(s)
        Return s
    End Function

    ' 「字幕テスト」(JIS 漢字集合)
    Public ReadOnly 字幕テスト As Byte() = {&H3B, &H7A, &H4B, &H6B, &H25, &H46, &H25, &H39, &H25, &H48}
End Module

' SIT (PID 0x1F) のパケット１つ: サービス記述子 (放送局)、短形式イベント記述子 (番組名)、パーシャルTSタイム記述子 (日時)
Public Module SitMaker
    Public Function SitPacket(ByVal s放送局 As String, ByVal s番組名 As String, ByVal d As Date, ByVal bcd As Byte()) As Byte()
        ' MJD counts days from 17 Nov 1858: 1 Jan 2000 gives 51544, written as 0xC9 0x58.
        Dim st = Arib(s放送局), nm = Arib(s番組名), mjd = (d - #11/17/1858#).Days
        Dim desc As New List(Of Byte) From {&H48, CByte(3 + st.Length), 1, 0, CByte(st.Length)}
        desc.AddRange(st)
        desc.AddRange({&H4D, CByte(5 + nm.Length), &H6A, &H70, &H6E, CByte(nm.Length)})
        desc.AddRange(nm)
        ' The 0 ends the short event descriptor with empty text; the fixed length 9 covers one
        ' byte, the two MJD bytes and six bcd bytes.
        desc.AddRange({0, &HC3, 9, 0, CByte(mjd >> 8), CByte(mjd And &HFF)})
        desc.AddRange(bcd)
        Dim sec As New List(Of Byte) From {0, &H7F, 0, 0, &HFF, &HFF, &HC1, 0, 0, &HF0, 0, 0, 1, &H80, CByte(desc.Count)}
        sec.AddRange(desc)
        sec.AddRange({0, 0, 0, 0})
        ' The section length counts every byte after the length byte, including the four trailing
        ' zeros, and only its low byte is set.
        sec(3) = CByte(sec.Count - 4)
        Return Packet(&H1F, sec.ToArray(), 188)
    End Function
End Module

' Reads program information from a transport stream file. TSファイル解析 detects the 188- or 192-byte
' packet size and seeks to nSTREAM情報取得位置 percent of the file. It then collects PID 0x1F packets
' from one section start up to the next and joins their payloads into ByteArraySIT. TS番組情報取得 walks
' the descriptors in that buffer and, by bAllGet or the bStreamInfo flags, decodes the station,
' program name and contents, item text, and archive date and times through two clsPLAYLIST取得
' decoders. The nBytes and nSyncCol set here are also read by modPID取得.
Option Explicit On 

Friend Module modTS
    ''' <summary>
    ''' Each buffer fill asks for up to this many packets.
    ''' </summary>
    Private Const BUF As Long = 1024

    ''' <summary>
    ''' Holds the section bytes from just after section_length, without the last 4, and TS番組情報取得
    ''' walks its descriptors.
    ''' </summary>
    Private ByteArraySIT() As Byte
    Private LenI As Long
    Private LenR As Long
    Private LenO As Long
    Private LenWK As Long
    Private alPacket As ArrayList
    Private o番組情報 As clsPLAYLIST取得
    Private o詳細情報 As clsPLAYLIST取得
    ''' <summary>
    ''' Holds item text bytes gathered across 0x4E descriptors until a new heading, or the end of
    ''' the walk, flushes them into o詳細情報.
    ''' </summary>
    Private BA項目記述() As Byte
    Public nBytes As Integer
    Public nSyncCol As Integer

    Public Function TS番組情報取得(ByVal sInFile As String, ByVal bAllGet As Boolean) As clsPLAYLIST取得.番組
        TS番組情報取得 = Nothing
        If Not System.IO.Path.IsPathRooted(sInFile) Then Exit Function
        If Not System.IO.File.Exists(sInFile) Then Exit Function

        ' This fills SIZE with the file length and builds ByteArraySIT; on failure the empty
        ' record is returned.
        If Not TSファイル解析(sInFile, TS番組情報取得.SIZE) Then Exit Function

        Dim BA() As Byte
        Dim b放送局取得 As Boolean  '　番組名と放送局を取得するか
        Dim b番組内容取得 As Boolean    '　番組内容を取得するか
        Dim b詳細情報取得 As Boolean    '　詳細情報を取得するか
        Dim b録画日時取得 As Boolean    '　録画日時、録画時間を取得するか


        Dim myRec As clsPLAYLIST取得.番組 = TS番組情報取得
        o番組情報 = New clsPLAYLIST取得
        o詳細情報 = New clsPLAYLIST取得

        Dim BAT() As Byte = ByteArraySIT
        Dim nLen As Integer = BAT.Length
        If nLen < 7 Then Exit Function
        Dim i As Integer = 5
        ' The low 12 bits at indexes 5–6 give a loop length, and skipping it plus 6 bytes reaches
        ' the descriptors; for example, a length of 10 gives i = 21.
        Dim nTotalBytes As Integer = (BAT(i) Mod 16) * 256 + BAT(i + 1)
        i = i + nTotalBytes + 6
        o詳細情報.Reset呼び出し制御()
        o詳細情報.b連続取得 = True
        ReDim BA項目記述(-1)

        '　放送局名、番組名、番組内容、延長情報、録画時間、追加情報を取得する。
        If bAllGet Then
            b放送局取得 = True
            b番組内容取得 = True
            b詳細情報取得 = False
            b録画日時取得 = True
            GoTo L0
        End If

        '　取得項目のセット
        b放送局取得 = bStreamInfo(0)
        b番組内容取得 = bStreamInfo(1) Or bStreamInfo(12)
        b詳細情報取得 = bStreamInfo(13)
        b録画日時取得 = bStreamInfo(2) Or bStreamInfo(3) Or bStreamInfo(4) Or bStreamInfo(5)


L0:
        Do While i + 1 < nLen
            Dim ni As Byte = BAT(i)
            i = i + 1
            Dim nSize As Integer = BAT(i)
            i = i + 1
            ' Each descriptor is a tag, a length and a body; a body that would run past the buffer
            ' ends the walk.
            If i + nSize > nLen Then Exit Do
            Select Case ni
                Case &H48
                    '---  サービスプロバイダ名記述子  ---
                    '　全サービス名を取得する。
                    If b放送局取得 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(BAT, i, nSize)
                        myRec = Get48(BA, nSize)
                        TS番組情報取得.放送局 = myRec.放送局
                    End If
                Case &H4D
                    '---  短形式イベント記述子  ---
                    If b番組内容取得 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(BAT, i, nSize)
                        myRec = Get4D(BA, nSize)
                        TS番組情報取得.番組名 = myRec.番組名
                        TS番組情報取得.番組内容 = myRec.番組内容
                    End If
                Case &H4E
                    '---  拡張形式イベント記述子  ---
                    If b詳細情報取得 Then
                        BA = CopyByteArray(BAT, i, nSize)
                        TS番組情報取得.詳細情報 = Get4E(BA, nSize)
                    End If
                Case &HC3
                    '---  アーカイブ情報記述子  ---
                    If b録画日時取得 And nSize >= 9 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(BAT, i, nSize)
                        myRec = GetC3(BA)
                        TS番組情報取得.録画日 = myRec.録画日
                        TS番組情報取得.録画時刻 = myRec.録画時刻
                        TS番組情報取得.録画時間 = myRec.録画時間
                    End If
            End Select
            i = i + nSize
        Loop

        '　長文記述取得未完了の場合記述取得する。
        Dim nTotal As Integer = BA項目記述.Length
        If nTotal > 0 Then
            o詳細情報.Reset呼び出し制御()
            o詳細情報.GetText(BA項目記述, 0, nTotal - 1)
            ReDim BA項目記述(-1)
        End If
        TS番組情報取得.詳細情報 = o詳細情報.GetText2()

        TS番組情報取得.Packet = nBytes

    End Function

    Private Function GetByteArray(ByVal BA() As Byte, ByRef nIndex As Integer, ByRef nSize As Integer) As Byte()
        If nIndex < 0 OrElse nIndex >= BA.Length Then
            nSize = 0
            Return New Byte() {}
        End If
        ' Reads the length byte at nIndex and copies that many following bytes, clamped to what
        ' remains, leaving nIndex past the data; {2, a, b} from 0 gives {a, b} and nIndex 3. A
        ' zero length does not move nIndex, so callers add 1.
        nSize = Math.Min(CInt(BA(nIndex)), BA.Length - nIndex - 1)
        Dim BAT(nSize - 1) As Byte
        If nSize = 0 Then Return BAT
        nIndex += 1
        System.Array.Copy(BA, nIndex, BAT, 0, nSize)
        nIndex += nSize
        Return BAT
    End Function
    Private Function CopyByteArray(ByVal BA() As Byte, ByVal nIndex As Integer, ByVal nSize As Integer) As Byte()
        Dim BAT(nSize - 1) As Byte
        System.Array.Copy(BA, nIndex, BAT, 0, nSize)
        Return BAT
    End Function

    '━━＜放送局名の取得＞━━━━━━━━━━━━━━━━━━
    Private Function Get48(ByVal BA() As Byte, ByVal nSize As Integer) As clsPLAYLIST取得.番組
        Dim BAT() As Byte
        Dim nSizeT As Integer
        ' Skips the first body byte, steps over the first length-prefixed string, and returns the
        ' second as 放送局.
        Dim ii As Integer = 1
        BAT = GetByteArray(BA, ii, nSizeT)
        If nSizeT = 0 Then ii = ii + 1
        BAT = GetByteArray(BA, ii, nSizeT)
        Dim myResult As clsPLAYLIST取得.番組
        myResult.放送局 = o番組情報.GetText(BAT, 0, nSizeT - 1)
        Return myResult
    End Function

    '━━＜番組名、番組内容を取得＞━━━━━━━━━━━━━
    Private Function Get4D(ByVal BA() As Byte, ByVal nSize As Integer) As clsPLAYLIST取得.番組
        Dim BAT() As Byte
        Dim nSizeT As Integer
        ' Skips the 3 leading bytes; the first string becomes 番組名 and the next becomes 番組内容, with
        ' a reset between them.
        Dim ii As Integer = 3
        BAT = GetByteArray(BA, ii, nSizeT)
        If nSizeT = 0 Then ii = ii + 1
        Dim myResult As clsPLAYLIST取得.番組
        myResult.番組名 = o番組情報.GetText(BAT, 0, nSizeT - 1)

        BAT = GetByteArray(BA, ii, nSizeT)
        o番組情報.Reset呼び出し制御()
        myResult.番組内容 = o番組情報.GetText(BAT, 0, nSizeT - 1)
        Return myResult
    End Function

    '━━＜詳細情報を取得＞━━━━━━━━━━━━━
    Private Function Get4E(ByVal BA() As Byte, ByVal nSize As Integer) As String
        Dim BAT() As Byte
        ' Each pass reads a heading string and then its text, starting at index 5.
        Dim i項目記述長 As Integer = 5    '　項目記述長までflush
        Dim nTotal As Integer
        Dim sText As String
        Dim nSizeT As Integer

        Do While i項目記述長 < nSize
            '　項目記述長を取得
            BAT = GetByteArray(BA, i項目記述長, nSizeT)

            ' An empty heading adds its text bytes to BA項目記述 without a flush, so text split across
            ' descriptors is decoded as one piece.
            If nSizeT = 0 Then  '項目記述長がゼロなのでテキスト記述長を取得
                i項目記述長 = i項目記述長 + 1
                If i項目記述長 >= nSize Then Exit Do
                BAT = GetByteArray(BA, i項目記述長, nSizeT)
                If nSizeT = 0 Then i項目記述長 = i項目記述長 + 1
                nTotal = BA項目記述.Length

                ReDim Preserve BA項目記述(nTotal + nSizeT - 1)
                System.Array.Copy(BAT, 0, BA項目記述, nTotal, nSizeT)

            Else
                '　テキスト記述長分取得
                nTotal = BA項目記述.Length
                If nTotal > 0 Then
                    sText = o詳細情報.GetText(BA項目記述, 0, nTotal - 1)
                    ReDim BA項目記述(-1)
                    o詳細情報.WriteNewLine()
                    o詳細情報.WriteNewLine()
                End If
                o詳細情報.Reset呼び出し制御()
                sText = o詳細情報.GetText(BAT, 0, nSizeT - 1)
                o詳細情報.WriteNewLine()
                o詳細情報.Reset呼び出し制御()

                BAT = GetByteArray(BA, i項目記述長, nSizeT)
                If nSizeT = 0 Then i項目記述長 = i項目記述長 + 1
                nTotal = BA項目記述.Length

                ReDim Preserve BA項目記述(nTotal + nSizeT - 1)
                System.Array.Copy(BAT, 0, BA項目記述, nTotal, nSizeT)
            End If

        Loop

        ' Returns only the last decoded piece.
        Return sText

    End Function

    '━━＜録画日、録画時間の取得＞━━━━━━━━━━━━━
    Private Function GetC3(ByVal BA() As Byte) As clsPLAYLIST取得.番組
        Dim i As Integer
        Dim T() As String
        Dim j As Integer = 6

        Dim myResult As clsPLAYLIST取得.番組
        ' The date comes from the 16-bit value at indexes 1–2. Indexes 3–8 each go through Get数字
        ' and form T(0):T(1):T(2) and T(3):T(4):T(5); T's seventh slot stays unused.
        myResult.録画日 = CType(GetJulianDate(BA(1) * 256 + BA(2)), String)

        ReDim T(j)
        For i = 0 To j - 1
            T(i) = o番組情報.Get数字(BA(i + 3))
        Next

        myResult.録画時刻 = T(0) & ":" & T(1) & ":" & T(2)
        myResult.録画時間 = T(3) & ":" & T(4) & ":" & T(5)
        Return myResult
    End Function

    '−−−−−−−−−−−−−−−−−−−−−−−−−−−−−
    '　ＴＳファイルを解析する。
    '－－－－＜引数＞－－－－
    '　TS：　入力ファイル名
    '　nSize: ファイルサイズ
    '－－－－＜戻り値＞－－－－
    '　True: 成功
    '　False: 失敗
    '　リスト情報(ByteArraySIT)を作成する。
    '−−−−−−−−−−−−−−−−−−−−−−−−−−−−−
    Public Function TSファイル解析(ByVal sInFile As String, ByRef lSize As Long) As Boolean
        Dim BA() As Byte
        Dim i As Integer
        Dim n As Integer
        Dim p As Integer
        Dim lTotal As Integer
        Dim bFind As Boolean
        Dim bEOF As Boolean
        Dim nTotalBytes As Integer
        Dim myStream As New System.IO.FileStream(sInFile, System.IO.FileMode.Open, IO.FileAccess.Read)
        LenI = myStream.Length
        lSize = LenI
        If LenI = 0 Then
            myStream.Close()
            Return False
        End If
        Dim B(4) As Byte
        Dim nTotalPacket As Integer
        nTotalPacket = myStream.Read(B, 0, 5)
        If nTotalPacket <= 0 Then
            myStream.Close()
            Exit Function
        End If
        If B(0) = &H47 Then
            nBytes = 188    '　１パケットサイズ(188)
        ElseIf B(4) = &H47 Then
            nBytes = 192    '　１パケットサイズ(192)
        Else
            myStream.Close()
            Return False
        End If

        '　同期バイト(0x47)に続く13bitがPIDの5〜9bitに当たります
        Dim nPID As Integer = 31    '　nPID = (B1AND31 << 8) | B2
        Dim aByte0 As Byte = CType(Int(nPID / 256), Byte)   '　B1AND31
        Dim aByte1 As Byte = CType(nPID Mod 256, Byte)      '　B2


        nSyncCol = nBytes - 188
        ' Starts nSTREAM情報取得位置 percent into the file, floored to a packet; 1,880,000 bytes at 50
        ' gives 5000 packets, which is position 940,000. The search never goes back before this
        ' point.
        LenR = CLng(Int(LenI * nSTREAM情報取得位置 / 100 / nBytes) * nBytes)
        LenO = 0
        myStream.Position = LenR

        Do
            ' Each pass renews the buffers and alPacket and reads on from the current position.
            ReDim B(nBytes * BUF)
            ReDim BA((nBytes * BUF))
            i = 0
            n = 0
            lTotal = 0
            p = 0
            bFind = False
            bEOF = False
            alPacket = New ArrayList

            Do
                If b強制終了 Then End
                '　パケット数一旦取得
                nTotalPacket = myStream.Read(B, 0, CInt(nBytes * BUF))
                If nTotalPacket <= 0 Then
                    bEOF = True
                    Exit Do
                End If

                ' Only whole packets are examined, and a partial tail is ignored.
                lTotal = nTotalPacket \ nBytes - 1  '　読んだパケット数 - 1
                p = 0                     '　目的バイトの存在位置
                For n = 0 To lTotal
                    i = nBytes * n
                    Dim bt0 As Byte = B(i + nSyncCol)
                    Dim bt1 As Byte = B(i + nSyncCol + 1)
                    Dim bt2 As Byte = B(i + nSyncCol + 2)
                    If bt0 = &H47 And (bt1 Mod 32) = aByte0 And bt2 = aByte1 Then
                        ' 0x40 means the payload-start flag is set and the error and priority bits
                        ' are clear. The second start ends the collection, so alPacket runs from
                        ' one start up to the next.
                        If bt1 = &H40 Then
                            If bFind Then GoTo L0
                            bFind = True
                        End If
                        If bFind Then
                            ' Copies 188 bytes from the sync byte, so a 192-byte packet's prefix
                            ' is dropped.
                            Dim BAT(188) As Byte '　パケットバイト数+1
                            System.Array.Copy(B, i + nSyncCol, BAT, 0, 188)
                            alPacket.Add(BAT)
                        End If
                    End If
                Next n
                LenR = LenR + nBytes * BUF
            Loop
L0:
            If alPacket.Count = 0 Then
                myStream.Close()
                Return False
            End If
            BA = CType(alPacket.Item(0), Byte())
            ' section_length is read from bytes 6–7. The first packet gives 180 bytes from offset
            ' 8, and later packets give 184 from offset 4. A length of 500 takes one full packet
            ' plus 136 bytes. With 100, the quotient is -1 and Mod gives -80, so only the first
            ' packet is copied.
            nTotalBytes = (BA(6) Mod 16) * 256 + BA(7)
            Dim nTotaPackets As Integer = CInt(Int((nTotalBytes - 180) / 184))   '　Packet44バイト数の合計÷184(パケットの小計)
            Dim nLastBytes As Integer = (nTotalBytes - 180) Mod 184             '　最後のパケット数
            '　空間を作成
            ReDim ByteArraySIT(nTotalBytes)
            System.Array.Copy(BA, 8, ByteArraySIT, 0, IIf(nTotalBytes >= 180, 180, nTotalBytes))
            p = 180
            ' Copies only if more packets were gathered than the full follow-ups; otherwise
            ' another pass runs unless the end of file was reached.
            If nTotaPackets < (alPacket.Count - 1) Then
                For i = 1 To nTotaPackets
                    '　Packetのバイト数を取得
                    BA = CType(alPacket.Item(i), Byte())
                    System.Array.Copy(BA, 4, ByteArraySIT, p, 184)
                    p = p + 184
                Next i
                If nLastBytes > 0 Then
                    BA = CType(alPacket.Item(nTotaPackets + 1), Byte())
                    System.Array.Copy(BA, 4, ByteArraySIT, p, nLastBytes)
                End If
                Exit Do
            End If
        Loop Until bEOF

        ' Of the nTotalBytes + 1 slots, nTotalBytes - 4 are kept, dropping the spare slot and the
        ' last 4 section bytes (CRC); a length under 5 leaves the array empty.
        ReDim Preserve ByteArraySIT(Math.Max(nTotalBytes - 5, -1))
        myStream.Close()

        Return True

    End Function
End Module

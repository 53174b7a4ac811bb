''' <summary>
''' Reads an MPEG-2 transport stream file and extracts programme information: station, title,
''' description, extended details, and recording date, time and duration. TS番組情報取得 calls TSファイル解析,
''' which scans 188- or 192-byte packets from a chosen offset. It collects SIT or EIT packets,
''' falling back to NIT, and reassembles one section into ByteArraySIT, filling ByteArraySDT and SRV
''' on the way. TS番組情報取得 then walks that section's descriptors and decodes each known one through
''' the shared o番組情報 and o詳細情報 objects. Buffers, packet size and read position are module-level, so
''' each call overwrites the previous file's state.
''' </summary>
Module modTS
    ''' <summary>
    ''' Service id and decoded name for one SDT entry.
    ''' </summary>
    Public Structure Service_Description
        Public service_id As Integer
        Public service_name As String
    End Structure

    ''' <summary>
    ''' PIDs are compared against the third header byte; the scan only accepts packets whose upper
    ''' five PID bits are zero, so the PID equals that byte.
    ''' </summary>
    Private Const PID_SIT As Integer = &H1F
    Private Const PID_EIT As Integer = &H12
    Private Const PID_SDT As Integer = &H11
    Private Const PID_NIT As Integer = &H10

    ''' <summary>
    ''' Services from the last parsed SDT. SDT番組情報取得 leaves SRV(0) empty, and SRV(1) is the first
    ''' listed service, whose name and id drive the station lookup and EIT filtering.
    ''' </summary>
    Private SRV() As Service_Description
    ''' <summary>
    ''' One reassembled SIT or EIT section taken from packet byte 8 onward, right after the section
    ''' length field; TSファイル解析 builds it and TS番組情報取得 scans it.
    ''' </summary>
    Private ByteArraySIT() As Byte
    ''' <summary>
    ''' Single packets holding the SDT (table id 0x42) and the NIT (table id 0x40); bound 188 gives
    ''' 189 elements, with one spare.
    ''' </summary>
    Private ByteArraySDT(188) As Byte
    Private ByteArrayNIT(188) As Byte

    ''' <summary>
    ''' LenI is the file length and LenR the running read offset, which each scan advances per
    ''' chunk.
    ''' </summary>
    Private LenI As Long
    Private LenR As Long
    Private LenO As Long
    Private LenWK As Long
    ''' <summary>
    ''' Packets per read chunk; each read takes nBytes × 1024 bytes.
    ''' </summary>
    Private Const BUF As Long = 1024
    ''' <summary>
    ''' Copies of the packets collected for the current section, in file order; index 0 carries the
    ''' section header.
    ''' </summary>
    Private alPacket As ArrayList
    Private o番組情報 As clsPLAYLIST取得
    Private o詳細情報 As clsPLAYLIST取得
    ''' <summary>
    ''' Raw item-text bytes of extended event descriptors, kept so that an item split over several
    ''' descriptors is decoded in one piece.
    ''' </summary>
    Private BA項目記述() As Byte
    ''' <summary>
    ''' Packet size (188 or 192) and the offset of the sync byte within a packet (0 or 4), both set
    ''' by TSファイル解析 and used by every scan.
    ''' </summary>
    Private nBytes As Integer
    Private nSyncCol As Integer

    ''' <summary>
    ''' Returns Nothing for relative or missing paths; otherwise it fills the entry from the decoded
    ''' descriptors. With bAllGet every field is decoded, else only the fields whose columns are
    ''' flagged in bStreamInfo.
    ''' </summary>
    Public Function TS番組情報取得(ByVal sInFile As String, ByVal bAllGet As Boolean) As clsPLAYLIST取得.番組
        Dim nPID As Integer

        '存在するモノでファイル以外は不可（書庫やCDは除く）
        If Not System.IO.Path.IsPathRooted(sInFile) Then Return Nothing
        If Not System.IO.File.Exists(sInFile) Then Return Nothing

        ' The scan below writes the file size into SIZE before it checks anything, so on failure
        ' this entry is returned with only SIZE set.
        Dim st詳細 As New clsPLAYLIST取得.番組

        'ストリームファイルの解析チェック
        If Not TSファイル解析(sInFile, st詳細.SIZE, nPID) Then Return st詳細

        Dim BA() As Byte
        Dim b放送局取得, b番組内容取得, b詳細情報取得, b録画日時取得 As Boolean
        Dim lenBA As Integer
        Dim st詳細取 As clsPLAYLIST取得.番組

        st詳細取 = st詳細
        ' These are fresh decoders for each file; o詳細情報 gathers the extended-detail text across
        ' all descriptors, and GetText2 reads it once after the loop.
        o番組情報 = New clsPLAYLIST取得
        o詳細情報 = New clsPLAYLIST取得

        ' For the NIT fallback this buffer holds a single byte, so the descriptor loop below never
        ' runs.
        lenBA = ByteArraySIT.Length

        Dim nIndex, nSize As Integer
        Dim sText As String

        ' Positions nIndex on the first descriptor of the section; nIndex starts at 0.
        Select Case nPID
            'SIT
            Case PID_SIT
                'Adaptation_Field_Control（上位2ビット）が、"01"または"11"の時、adaptation_field_length（１バイト）が付加される
                nIndex = 5
                ' Reads a 12-bit loop length at offsets 5–6, then jumps past it, that loop and
                ' four more bytes, so nIndex = nSize + 11; for example, 20 gives 31.
                nSize = ((ByteArraySIT(nIndex) Mod &H10) * &H100) + ByteArraySIT(nIndex + 1)
                nIndex = nIndex + nSize + 6
            Case PID_EIT
                ' SRV(1) exists because SDT番組情報取得 always leaves at least two entries, and it runs
                ' during the scan before any EIT packet is accepted.
                st詳細.放送局 = SRV(1).service_name
                ' Offset 13 here is packet byte 21: five bytes of date and time, then three of
                ' duration, handed to GetTimeEIT.
                nIndex = nIndex + 13
                BA = CopyByteArray(ByteArraySIT, nIndex, 8)
                st詳細取 = GetTimeEIT(BA)
                st詳細.録画日 = st詳細取.録画日
                st詳細.録画時刻 = st詳細取.録画時刻
                st詳細.録画時間 = st詳細取.録画時間
                ' Skips those 8 bytes and 2 more, landing on the first descriptor at offset 23.
                nIndex = nIndex + 10
            Case PID_NIT
                ' NIT fallback: only the network name is available, and it is used as the station.
                st詳細取 = NIT番組情報取得()
                st詳細.放送局 = st詳細取.放送局
        End Select

        '読み込むストリームの指定
        o詳細情報.Reset呼び出し制御()
        ' Continuous mode lets text from several 4E descriptors build up in o詳細情報 before it is
        ' read.
        o詳細情報.b連続取得 = True
        ' Clears item bytes left over from a previous file.
        ReDim BA項目記述(-1)

        ' bAllGet forces every descriptor type to be decoded, regardless of the column settings.
        If bAllGet Then
            b放送局取得 = True
            b番組内容取得 = True
            b詳細情報取得 = True
            b録画日時取得 = True
        Else
            b放送局取得 = bStreamInfo(列.放送局)
            b番組内容取得 = bStreamInfo(列.番組名) Or bStreamInfo(列.番組内容)
            b詳細情報取得 = bStreamInfo(列.詳細情報)
            b録画日時取得 = bStreamInfo(列.録画日) Or bStreamInfo(列.曜日) Or bStreamInfo(列.録画時刻) Or bStreamInfo(列.録画時間)
        End If

        ' Each descriptor is a tag byte, a length byte and that many data bytes; stopping one byte
        ' short of the end guarantees a tag always has its length byte.
        Do While nIndex < lenBA - 1
            Dim nDescTag As Byte

            nDescTag = ByteArraySIT(nIndex)
            nIndex = nIndex + 1
            nSize = ByteArraySIT(nIndex)
            nIndex = nIndex + 1

            Select Case nDescTag
                '48:サービス記述子
                Case &H48
                    If b放送局取得 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(ByteArraySIT, nIndex, nSize)
                        st詳細取 = Get48(BA, nSize)
                        st詳細.放送局 = st詳細取.放送局
                    End If

                '4D:短形式イベント記述子
                Case &H4D
                    If b番組内容取得 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(ByteArraySIT, nIndex, nSize)
                        st詳細取 = Get4D(BA, nSize)
                        st詳細.番組名 = st詳細取.番組名
                        st詳細.番組内容 = st詳細取.番組内容
                    End If

                '4E:拡張形式イベント記述子
                Case &H4E
                    If b詳細情報取得 Then
                        ' The 4E text goes into o詳細情報 and BA項目記述, not into st詳細; only the finished
                        ' text is read after the loop.
                        BA = CopyByteArray(ByteArraySIT, nIndex, nSize)
                        sText = Get4E(BA, nSize)
                    End If

                'C3:パーシャルTSタイム記述子
                Case &HC3
                    ' When present, this replaces any date and time taken from the EIT header
                    ' above.
                    If b録画日時取得 Then
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(ByteArraySIT, nIndex, nSize)
                        st詳細取 = GetC3(BA)
                        st詳細.録画日 = st詳細取.録画日
                        st詳細.録画時刻 = st詳細取.録画時刻
                        st詳細.録画時間 = st詳細取.録画時間
                    End If

            End Select
            ' Advances past the descriptor body whether or not it was decoded, so unknown tags are
            ' skipped.
            nIndex = nIndex + nSize
        Loop

        Dim lenBS As Integer
        lenBS = BA項目記述.Length
        ' Flushes the last extended item, which Get4E leaves buffered because it only decodes an
        ' item when the next description begins.
        If lenBS > 0 Then
            o詳細情報.Reset呼び出し制御()
            o詳細情報.GetText(BA項目記述, 0, lenBS - 1)
            ReDim BA項目記述(-1)
        End If

        '詳細情報を追加
        st詳細.詳細情報 = o詳細情報.GetText2()
        ' Packet records the packet size in bytes, 188 or 192.
        st詳細.Packet = nBytes

        Return st詳細

    End Function

    ''' <summary>
    ''' Parses the SDT packet in ByteArraySDT into SRV and returns the first service's name as the
    ''' station; SRV(0) stays empty, so services are 1-based.
    ''' </summary>
    Public Function SDT番組情報取得() As clsPLAYLIST取得.番組
        ReDim SRV(0)

        Dim BA() As Byte
        Dim lenBA As Integer
        Dim st詳細, st詳細取 As New clsPLAYLIST取得.番組

        'サービス詳細構造体を消去
        st詳細取 = Nothing
        o番組情報 = New clsPLAYLIST取得

        Dim nIndex, nTotal As Integer
        '対象サービス名を取得
        lenBA = 7 + ((ByteArraySDT(6) Mod &H10) * &H100) + ByteArraySDT(7) - 4
        ' lenBA is the section end minus the 4-byte CRC: the length at packet bytes 6–7 counts
        ' from byte 8, so data ends at 7 + length − 4 (length 100 gives 103). The cap applies
        ' because only one packet was copied.
        If lenBA > 188 Then lenBA = 188

        Dim nDescTag, nSize As Integer

        ' Offset 16 is where the service loop starts, after the table header that follows the
        ' table id at byte 5.
        nIndex = 16

        Do While nIndex < lenBA - 1
            ' Grows SRV by one per service; the first pass creates index 1.
            ReDim Preserve SRV(SRV.Length)
            SRV(SRV.Length - 1).service_id = ByteArraySDT(nIndex) * &H100 + ByteArraySDT(nIndex + 1)
            ' Skips the 2-byte id and one flag byte to reach the 12-bit descriptor-loop length;
            ' nTotal is measured from that field before its two bytes are skipped.
            nIndex = nIndex + 3
            nTotal = nIndex + ((ByteArraySDT(nIndex) Mod &H10) * &H100) + ByteArraySDT(nIndex + 1)
            nIndex = nIndex + 2

            '放送局名を取得
            Do While nIndex < nTotal

                nDescTag = ByteArraySDT(nIndex)
                nIndex = nIndex + 1
                nSize = ByteArraySDT(nIndex)
                nIndex = nIndex + 1

                Select Case nDescTag
                    '48:サービス記述子
                    Case &H48
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(ByteArraySDT, nIndex, nSize)
                        st詳細取 = Get48(BA, nSize)
                        SRV(SRV.Length - 1).service_name = st詳細取.放送局
                End Select

                nIndex = nIndex + nSize
            Loop
        Loop
        ' With no service found, SRV(1) stays an empty entry (service_id 0, no name).
        If SRV.Length = 1 Then ReDim Preserve SRV(1)

        ' For example, a zeroed buffer gives lenBA 3, the loop never runs, and an empty station
        ' name is returned.
        st詳細.放送局 = SRV(1).service_name

        Return st詳細

    End Function

    ''' <summary>
    ''' Returns the text of the first network name descriptor (tag 0x40) in ByteArrayNIT, or an
    ''' entry with no station if none is found.
    ''' </summary>
    Public Function NIT番組情報取得() As clsPLAYLIST取得.番組
        Dim BA() As Byte
        Dim lenBA As Integer
        Dim st詳細, st詳細取 As New clsPLAYLIST取得.番組

        'サービス詳細構造体を消去
        st詳細取 = Nothing
        o番組情報 = New clsPLAYLIST取得

        Dim nIndex, nTotal As Integer
        '対象サービス名を取得
        lenBA = 7 + ((ByteArrayNIT(6) Mod &H10) * &H100) + ByteArrayNIT(7) - 4
        ' lenBA uses the same end calculation as the SDT (7 + section length − 4), capped at one
        ' packet.
        If lenBA > 188 Then lenBA = 188

        Dim nDescTag, nSize As Integer

        ' Offset 13 holds the 12-bit network descriptors length, after the network id, version and
        ' section numbers.
        nIndex = 13

        Do While nIndex < lenBA - 1
            ' nTotal is the length field's position plus the length, taken before the field's two
            ' bytes are skipped.
            nTotal = nIndex + ((ByteArrayNIT(nIndex) Mod &H10) * &H100) + ByteArrayNIT(nIndex + 1)
            nIndex = nIndex + 2

            '放送局名を取得
            Do While nIndex < nTotal

                nDescTag = ByteArrayNIT(nIndex)
                nIndex = nIndex + 1
                nSize = ByteArrayNIT(nIndex)
                nIndex = nIndex + 1

                Select Case nDescTag
                    '40:ネットワーク名記述子
                    Case &H40
                        o番組情報.Reset呼び出し制御()
                        BA = CopyByteArray(ByteArrayNIT, nIndex, nSize)
                        st詳細取 = Get40(BA, nSize)
                        st詳細.放送局 = st詳細取.放送局
                        ' Returns at the first match; later descriptors are not read.
                        Return st詳細
                End Select

                nIndex = nIndex + nSize
            Loop
        Loop

        Return st詳細

    End Function

    ''' <summary>
    ''' Reads a length-prefixed field and sets nSize to its length. A non-zero length moves nIndex
    ''' past the length byte and data. A zero length returns an empty array and leaves nIndex on the
    ''' length byte, so callers step over it. Example: bytes 03 41 42 43 at index 5 return three
    ''' bytes and leave nIndex at 9.
    ''' </summary>
    Private Function GetByteArray(ByVal BA() As Byte, ByRef nIndex As Integer, ByRef nSize As Integer) As Byte()
        Dim rsByteArray() As Byte

        nSize = BA(nIndex)
        ReDim rsByteArray(nSize - 1)
        If nSize = 0 Then Return rsByteArray

        nIndex = nIndex + 1
        Array.Copy(BA, nIndex, rsByteArray, 0, nSize)
        nIndex = nIndex + nSize

        Return rsByteArray

    End Function

    Private Function CopyByteArray(ByVal BA() As Byte, _
                                   ByVal nIndex As Integer, _
                                   ByVal nSize As Integer) As Byte()
        ' Plain copy of nSize bytes from nIndex; nSize 0 yields an empty array.
        Dim rsByteArray(nSize - 1) As Byte

        Array.Copy(BA, nIndex, rsByteArray, 0, nSize)

        Return rsByteArray

    End Function

    ''' <summary>
    ''' The whole body of the network name descriptor is the name text.
    ''' </summary>
    Private Function Get40(ByVal BA() As Byte, ByVal nSize As Integer) As clsPLAYLIST取得.番組
        Dim s詳細 As New clsPLAYLIST取得.番組
        s詳細.放送局 = o番組情報.GetText(BA, 0, nSize - 1)
        Return s詳細
    End Function

    ''' <summary>
    ''' Byte 0 of the service descriptor body is skipped, then come two length-prefixed strings; the
    ''' first is read only to move past it, and the second becomes the station.
    ''' </summary>
    Private Function Get48(ByVal BA() As Byte, ByVal nSize As Integer) As clsPLAYLIST取得.番組
        Dim BA1() As Byte
        Dim nIndex, nNum As Integer

        nIndex = 1
        BA1 = GetByteArray(BA, nIndex, nNum)
        ' A zero length leaves nIndex on the length byte, so it is stepped over here before the
        ' next field is read.
        If nNum = 0 Then nIndex = nIndex + 1
        BA1 = GetByteArray(BA, nIndex, nNum)
        Dim s詳細 As New clsPLAYLIST取得.番組

        s詳細.放送局 = o番組情報.GetText(BA1, 0, nNum - 1)

        Return s詳細
    End Function

    Private Function Get4D(ByVal BA() As Byte, ByVal nSize As Integer) As clsPLAYLIST取得.番組
        Dim BA1() As Byte
        Dim nIndex, nNum As Integer

        Dim s詳細 As New clsPLAYLIST取得.番組

        ' Bytes 0–2 precede the event name; the name and then the description text are each
        ' length-prefixed, and the decoder is reset between them.
        nIndex = 3
        BA1 = GetByteArray(BA, nIndex, nNum)
        If nNum = 0 Then nIndex = nIndex + 1
        s詳細.番組名 = o番組情報.GetText(BA1, 0, nNum - 1)
        BA1 = GetByteArray(BA, nIndex, nNum)
        o番組情報.Reset呼び出し制御()
        s詳細.番組内容 = o番組情報.GetText(BA1, 0, nNum - 1)

        Return s詳細

    End Function

    ''' <summary>
    ''' Walks the items from offset 5 as pairs of length-prefixed description and item text. A
    ''' non-empty description first flushes buffered item bytes and two newlines into o詳細情報, then
    ''' writes itself and a newline and starts buffering its item text. An empty description
    ''' continues the previous item, so its text is appended to BA項目記述. Returns the last decoded
    ''' string; the collected text stays in o詳細情報.
    ''' </summary>
    Private Function Get4E(ByVal BA() As Byte, ByVal nSize As Integer) As String
        Dim BA1() As Byte
        Dim nIndex, nIndex2, nNum As Integer
        Dim sRet As String

        nIndex = 5
        While nIndex < nSize
            BA1 = GetByteArray(BA, nIndex, nNum)
            If nNum = 0 Then
                nIndex = nIndex + 1
                ' Stops when the step past an empty description reaches the end of the descriptor.
                If nIndex >= nSize Then
                    Exit While
                End If
                BA1 = GetByteArray(BA, nIndex, nNum)
                If nNum = 0 Then nIndex = nIndex + 1
                nIndex2 = BA項目記述.Length
                ' Grows the buffer by nNum bytes; with nNum 0 the size stays the same and the copy
                ' does nothing.
                ReDim Preserve BA項目記述(nIndex2 + nNum - 1)
                Array.Copy(BA1, 0, BA項目記述, nIndex2, nNum)
            Else
                nIndex2 = BA項目記述.Length
                If nIndex2 > 0 Then
                    sRet = o詳細情報.GetText(BA項目記述, 0, nIndex2 - 1)
                    ReDim BA項目記述(-1)
                    o詳細情報.WriteNewLine() : o詳細情報.WriteNewLine()
                End If
                o詳細情報.Reset呼び出し制御()
                sRet = o詳細情報.GetText(BA1, 0, nNum - 1)
                o詳細情報.WriteNewLine()
                o詳細情報.Reset呼び出し制御()
                BA1 = GetByteArray(BA, nIndex, nNum)
                If nNum = 0 Then nIndex = nIndex + 1
                nIndex2 = BA項目記述.Length
                ReDim Preserve BA項目記述(nIndex2 + nNum - 1)
                Array.Copy(BA1, 0, BA項目記述, nIndex2, nNum)
            End If
        End While

        Return sRet
    End Function

    ''' <summary>
    ''' Byte 0 is skipped. Bytes 1–2 form a 16-bit date value for GetJulianDate, and bytes 3–8 are
    ''' six values turned into strings by Get数字, joined as start time and duration in h:m:s form.
    ''' </summary>
    Private Function GetC3(ByVal BA() As Byte) As clsPLAYLIST取得.番組
        'Nothingにするとエラー
        Dim s詳細 As New clsPLAYLIST取得.番組
        Dim nMax, nIndex As Integer
        Dim sWKH() As String

        nMax = 6
        s詳細.録画日 = GetJulianDate((BA(1) * &H100) + BA(2))
        ' Bound nMax gives seven slots; only the first six are filled.
        ReDim sWKH(nMax)
        For nIndex = 0 To nMax - 1
            sWKH(nIndex) = o番組情報.Get数字(BA(nIndex + 3))
        Next

        s詳細.録画時刻 = sWKH(0) & ":" & sWKH(1) & ":" & sWKH(2)
        s詳細.録画時間 = sWKH(3) & ":" & sWKH(4) & ":" & sWKH(5)

        Return s詳細

    End Function

    ''' <summary>
    ''' Same as GetC3 without the leading byte: 2 date bytes, then six time bytes, taken from the 8
    ''' bytes the caller copied at offset 13.
    ''' </summary>
    Private Function GetTimeEIT(ByVal BA() As Byte) As clsPLAYLIST取得.番組
        'Nothingにするとエラー
        Dim s詳細 As New clsPLAYLIST取得.番組
        Dim nMax, nIndex As Integer
        Dim sWKH() As String

        nMax = 6
        s詳細.録画日 = GetJulianDate((BA(0) * &H100) + BA(1))
        ReDim sWKH(nMax)
        For nIndex = 0 To nMax - 1
            sWKH(nIndex) = o番組情報.Get数字(BA(nIndex + 2))
        Next

        s詳細.録画時刻 = sWKH(0) & ":" & sWKH(1) & ":" & sWKH(2)
        s詳細.録画時間 = sWKH(3) & ":" & sWKH(4) & ":" & sWKH(5)

        Return s詳細

    End Function

    ''' <summary>
    ''' Detects the packet size and scans for SIT or EIT packets. It returns True with ByteArraySIT
    ''' and nPID set; True with nPID = PID_NIT and a one-byte buffer when only NIT was seen;
    ''' otherwise False. lSize receives the file length before any check.
    ''' </summary>
    Public Function TSファイル解析(ByVal sInFile As String, _
                                   ByRef lSize As Long, _
                                   ByRef nPID As Integer) As Boolean

        Dim nLoopCnt, nAdaptSize, nAf As Integer
        Dim headNID, headServiceID As Byte
        Dim bSIT, bEIT, bSID, bPLA, bPA4, bEOF, bF47, bNIT As Boolean
        Dim bSDTFound, bNITFound, bSTATUS, bPack As Boolean
        Dim BA_Selected() As Byte
        Dim brSTR As System.IO.FileStream = _
            New System.IO.FileStream(sInFile, IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
        Try

        ' An empty file goes straight to the error path.
        LenI = brSTR.Length
        lSize = LenI
        'ファイルの長さが０
        If LenI = 0 Then GoTo labQResult_ERROR

        Dim BA(4), BAwk(), BAwk1() As Byte
        Dim lenBA, nRead, nLen, nLen1, nPosTop, lLoop, nPos, numP, nWk As Integer
        Dim lPosTop As Long
        Dim bt0, bt1, bt2 As Byte
        Dim HeadType As Byte = 0
        Dim nQ, nLencnt, lenBAx, nAdd As Integer

        nRead = brSTR.Read(BA, 0, 5)
        If nRead > 0 Then
            ' The packet size is found from the sync byte 0x47: at byte 0 it means plain 188-byte
            ' packets, and at byte 4 it means 192-byte packets with a 4-byte prefix, so nSyncCol
            ' becomes 4.
            If BA(0) = &H47 Then
                nBytes = 188
            ElseIf BA(4) = &H47 Then
                nBytes = 192
            Else
                nBytes = 0
                GoTo labQResult_ERROR
            End If
            nSyncCol = nBytes - 188
            ' Live mode starts n実況バッファ MB before the end; otherwise the scan starts at
            ' nSTREAM情報取得位置 percent of the file. Both round down to a whole packet, so 50% of
            ' 100,000,000 bytes at 188 gives 49,999,916.
            If b実況モード Then
                LenR = Int((brSTR.Length - (n実況バッファ * 1024 * 1024)) / nBytes) * nBytes
                ' A buffer larger than the file starts the scan at 0.
                If LenR < 0 Then LenR = 0
            Else
                LenR = (Int(LenI * nSTREAM情報取得位置 / 100 / nBytes)) * nBytes
            End If
            LenO = 0
            ' lPosTop remembers the scan start so GetSDT can search from the same place.
            lPosTop = LenR
            brSTR.Position = LenR

            Do
                ' Each outer pass restarts collection with fresh buffers and flags, reading on
                ' from the current stream position.
                ReDim BA(nBytes * BUF)
                ReDim BAwk(nBytes * BUF)
                lLoop = 0 : nLen = 0 : nPosTop = 0 : nPos = 0

                bPack = False : bSIT = False : bEIT = False : bNIT = False : bPLA = False : bSID = False
                bPA4 = False : bEOF = False : bSDTFound = False : bNITFound = False : bSTATUS = False : bF47 = False

                alPacket = New ArrayList
                ' nLoopCnt is not reset between outer passes, so at most numP + 1 chunks are read
                ' in total.
                numP = 256

                Do
                    ' If b強制終了 is set, End terminates the whole application at once.
                    If b強制終了 Then End
                    nRead = brSTR.Read(BA, 0, nBytes * BUF)
                    If nRead > 0 Then
                        ' Index of the last whole packet in the chunk; a trailing partial packet
                        ' is not examined.
                        nLen = nRead \ nBytes - 1

                        nPos = 0

                        For lLoop = 0 To nLen

                            nPosTop = nBytes * lLoop + nSyncCol

                            bt0 = BA(nPosTop) : bt1 = BA(nPosTop + 1) : bt2 = BA(nPosTop + 2)
                            ' Requires the sync byte and the top five PID bits to be zero, so bt2
                            ' is the full PID.
                            If bt0 = &H47 And bt1 Mod &H20 = HeadType Then
                                Select Case bt2
                                    Case PID_SIT
                                        ' SIT and EIT exclude each other: whichever is seen first
                                        ' decides which packets are collected.
                                        If bEIT = False Then
                                            bSIT = True : bPack = True
                                        End If

                                    Case PID_EIT
                                        If bSIT = False Then
                                            bEIT = True : bPack = True


                                            ' On the first EIT sighting, an SDT packet is fetched
                                            ' from the scan start so that the first service id can
                                            ' filter EIT packets.
                                            If bSDTFound = False Then
                                                '放送局情報を取得し、NID/ServiceID取得
                                                GetSDT(brSTR, lPosTop)
                                                bSDTFound = True
                                                SDT番組情報取得()
                                                '読み込むストリームの指定
                                                nWk = SRV(1).service_id
                                                ' headNID takes the high byte and headServiceID the
                                                ' low byte of that service id (0x0400 gives 4 and
                                                ' 0); both are matched against EIT packet bytes 8–9.
                                                headNID = Int(nWk / &H100)
                                                headServiceID = nWk Mod &H100
                                            End If

                                        End If

                                    Case PID_SDT
                                        If bSDTFound = False Then
                                            ' Byte 5 is the table id that follows the pointer
                                            ' field; only 0x42 is accepted as the SDT here.
                                            If BA(nPosTop + 5) = &H42 Then
                                                Array.Copy(BA, nPosTop, ByteArraySDT, 0, 188)
                                                bSDTFound = True
                                                SDT番組情報取得()
                                                '読み込むストリームの指定
                                                nWk = SRV(1).service_id
                                                headNID = Int(nWk / &H100)
                                                headServiceID = nWk Mod &H100
                                            End If
                                        End If

                                    Case PID_NIT
                                        bNIT = True
                                        If bNITFound = False Then
                                            ' NIT is kept only as a fallback; bNIT is set by any
                                            ' packet on that PID.
                                            If BA(nPosTop + 5) = &H40 Then
                                                Array.Copy(BA, nPosTop, ByteArrayNIT, 0, 188)
                                                bNITFound = True
                                            End If
                                        End If

                                End Select

                                '格納するパケットの識別
                                If bPack = True Then

                                    ' A bt1 value of 0x40 or more means one of the top header bits
                                    ' is set, which is taken here as the start of a new section.
                                    If bt1 >= &H40 Then

                                        ' A second section start ends collection, always for SIT
                                        ' but for EIT only once the section length is used up
                                        ' (bF47); otherwise bPA4 records that a start packet was
                                        ' taken mid-section.
                                        If bPLA = True Then
                                            If bSIT = True Then GoTo End_At_Reversal
                                            If (bEIT = True And bF47 = True) Then GoTo End_At_Reversal
                                            bPA4 = True
                                        Else
                                            If bSIT = True Then
                                                bPLA = True
                                            ElseIf bEIT = True Then
                                                ' EIT collection only starts at a table 0x4E section
                                                ' whose bytes 8–9 equal the first SDT service id.
                                                If (BA(nPosTop + 5) = &H4E) And (BA(nPosTop + 8) = headNID) And (BA(nPosTop + 9) = headServiceID) Then
                                                    bPLA = True
                                                End If
                                            End If
                                        End If
                                    End If

                                    If bPLA = True Then

                                        If bEIT = True Then
                                            If bSTATUS = False Then
                                                '長さの設定
                                                nAdaptSize = ((BA(nPosTop + 6) Mod &H10) * &H100) + BA(nPosTop + 7)
                                                ' Sections shorter than 21 bytes are not stored and
                                                ' do not start length tracking.
                                                If nAdaptSize >= 21 Then
                                                    nAdaptSize = nAdaptSize - 180
                                                    bSTATUS = True
                                                Else
                                                    bPack = False
                                                End If

                                            Else
                                                '2パケットめ以降は長さの判定が異なる
                                                nAdaptSize = nAdaptSize - 183
                                            End If


                                            If nAdaptSize <= 0 Then
                                                bF47 = True
                                            End If

                                        End If

                                        If bPack = True Then

                                            ' Keeps a 188-byte copy from the sync byte onward,
                                            ' which drops the 4-byte prefix of 192-byte packets.
                                            ReDim BAwk1(188)
                                            Array.Copy(BA, nPosTop, BAwk1, 0, 188)

                                            '取得済みパケットをコレクションにいれる
                                            alPacket.Add(BAwk1)
                                        End If
                                    End If
                                    bPack = False
                                End If

                            End If


                        Next

                        ' LenR follows the file through whole chunks.
                        LenR = LenR + nBytes * BUF

                        nLoopCnt = nLoopCnt + 1
                        If nLoopCnt <= numP Then Continue Do
                    Else
                        bEOF = True
                    End If
                    Exit Do
                Loop

End_At_Reversal:
                ' With no collected packets the code takes the error path, which still succeeds if
                ' NIT was seen.
                If alPacket.Count = 0 Then GoTo labQResult_ERROR

                'メモリに割り当てるバイト数を計算
                lenBA = 180

                '出力バッファに書き込み開始
                If bSIT = True Then
                    ' nAf is where data starts in the last packet: 4, just after the header, or 5
                    ' for EIT when a start packet was collected mid-section.
                    nAf = 4
                ElseIf bEIT = True Then
                    If bPA4 = True Then
                        nAf = 5
                    Else
                        nAf = 4
                    End If
                End If

                BA_Selected = alPacket.Item(0)
                ' Section length from the first packet, counted from byte 8 to the end of the
                ' section, including the CRC.
                nLen1 = (BA_Selected(6) Mod &H10) * &H100 + BA_Selected(7)

                '必要な長さを算出（SITであればAdaptationFieldを含める）
                nLencnt = Int((nLen1 - lenBA) / 184)
                ' nLencnt full 184-byte payloads follow the first packet's 180 bytes, plus nAdd
                ' bytes from the next packet; 400 gives 1 and 36. A section under 180 bytes gives
                ' a negative nLencnt, so only the first packet is used.
                nAdd = (nLen1 - lenBA) Mod 184
                ' Bound nLen1 gives nLen1 + 1 bytes.
                ReDim ByteArraySIT(nLen1)

                ' Takes bytes 8–187 of the first packet, or fewer when the whole section fits in
                ' it.
                Array.Copy(BA_Selected, 188 - lenBA, ByteArraySIT, 0, IIf(nLen1 >= lenBA, lenBA, nLen1))

                lenBAx = lenBA

                ' Assembles only when more than nLencnt packets follow the first; otherwise the
                ' outer loop tries again from the current position until end of file.
                If nLencnt < alPacket.Count - 1 Then

                    '次以降のパケットのデータを格納
                    For nQ = 1 To nLencnt
                        BA_Selected = alPacket.Item(nQ)
                        Array.Copy(BA_Selected, 4, ByteArraySIT, lenBAx, 184)
                        lenBAx = lenBAx + 184
                    Next
                    '最後のパケットのデータを格納
                    If nAdd > 0 Then
                        BA_Selected = alPacket.Item(nLencnt + 1)
                        Array.Copy(BA_Selected, _
                                   nAf, _
                                   ByteArraySIT, _
                                   lenBAx, _
                                   nAdd)
                    End If
                    Exit Do
                End If

            Loop Until bEOF
            If alPacket.Count > 0 Then
                ' Shortens the buffer to nLen1 − 3 bytes; with the caller's index < length − 1
                ' test, the descriptor scan ends before the 4-byte CRC.
                ReDim Preserve ByteArraySIT(nLen1 - 4)
            Else
                ReDim Preserve ByteArraySIT(nLen1 - 1)
            End If

            brSTR.Close()
            '対象ストリームのPID/service_idを取得
            If bSIT = True Then
                ' The order SIT, then EIT, then NIT decides which layout TS番組情報取得 parses.
                nPID = PID_SIT
            ElseIf bEIT = True Then
                nPID = PID_EIT
            ElseIf bNIT = True Then
                nPID = PID_NIT
            End If
            Return True

        End If

labQResult_ERROR:
        brSTR.Close()
        ' NIT fallback: a one-byte ByteArraySIT keeps the caller's descriptor loop from running.
        If bNIT = True Then
            nPID = PID_NIT
            ReDim ByteArraySIT(0)
            Return True
        Else
            Return False
        End If
        Finally
            ' Runs on every exit, including the returns above.
            brSTR.Close()
        End Try
    End Function

    ''' <summary>
    ''' Searches from lPosTop, over at most 257 chunks, for a packet with the sync byte, SDT in its
    ''' low PID bits and table id 0x42. It copies that packet into ByteArraySDT and restores the
    ''' stream position so the caller's scan continues where it was. If none is found, ByteArraySDT
    ''' keeps its previous contents.
    ''' </summary>
    Public Function GetSDT(ByVal br As IO.FileStream, _
                           ByVal lPosTop As Long)
        Dim BA(nBytes * BUF) As Byte
        Dim lLoop, nBufMax, nBufCount, lPos As Integer
        Dim l As Long
        Dim bt0, bt1, bt2 As Byte
        Dim nRead, numP As Integer

        lLoop = 0 : nBufMax = 0 : lPos = 0
        numP = 256

        l = br.Position
        br.Position = lPosTop

        Do
            If b強制終了 Then End
            nRead = br.Read(BA, 0, nBytes * BUF)
            If nRead > 0 Then
                nBufMax = nRead \ nBytes - 1
                For lLoop = 0 To nBufMax
                    'Array位置調整
                    lPos = (nBytes * lLoop) + nSyncCol
                    'Array内容取得
                    bt0 = BA(lPos) : bt1 = BA(lPos + 1) : bt2 = BA(lPos + 2)
                    If bt0 = &H47 And bt1 Mod &H20 = 0 And _
                       bt2 Mod &H20 = PID_SDT AndAlso _
                       BA(lPos + 5) = &H42 Then
                        Array.Copy(BA, lPos, ByteArraySDT, 0, 188)
                        GoTo レコードループ脱出
                    End If
                Next
                LenR = LenR + nBytes * BUF
                nBufCount = nBufCount + 1
                ' nBufCount counts only the chunks read here, while LenR is advanced as well.
                If nBufCount <= numP Then Continue Do
            End If
            Exit Do
        Loop

レコードループ脱出:
        '読み書き位置を復元
        br.Position = l

    End Function

    ''' <summary>
    ''' Runs the same search as GetSDT, but for a NIT packet with table id 0x40, copied into
    ''' ByteArrayNIT; the stream position is restored afterwards.
    ''' </summary>
    Public Function GetNIT(ByVal br As IO.FileStream, _
                           ByVal lPosTop As Long)
        Dim BA(nBytes * BUF) As Byte
        Dim lLoop, nBufMax, nBufCount, lPos As Integer
        Dim l As Long
        Dim bt0, bt1, bt2 As Byte
        Dim nRead, numP As Integer

        lLoop = 0 : nBufMax = 0 : lPos = 0
        numP = 256

        l = br.Position
        br.Position = lPosTop

        Do
            If b強制終了 Then End
            nRead = br.Read(BA, 0, nBytes * BUF)
            If nRead > 0 Then
                nBufMax = nRead \ nBytes - 1
                For lLoop = 0 To nBufMax
                    'Array位置調整
                    lPos = (nBytes * lLoop) + nSyncCol
                    'Array内容取得
                    bt0 = BA(lPos) : bt1 = BA(lPos + 1) : bt2 = BA(lPos + 2)
                    If bt0 = &H47 And bt1 Mod &H20 = 0 And _
                       bt2 Mod &H20 = PID_NIT AndAlso _
                       BA(lPos + 5) = &H40 Then
                        Array.Copy(BA, lPos, ByteArrayNIT, 0, 188)
                        GoTo レコードループ脱出
                    End If
                Next
                LenR = LenR + nBytes * BUF
                nBufCount = nBufCount + 1
                If nBufCount <= numP Then Continue Do
            End If
            Exit Do
        Loop

レコードループ脱出:
        '読み書き位置を復元
        br.Position = l

    End Function

End Module

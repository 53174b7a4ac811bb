' Finds PIDs in a transport stream file. PID取得 calls PMT_PID取得, which detects the packet size, may
' take a PID typed by the user, then scans from mid-file for a PID 0 packet and reads a PMT PID
' from it. PID取得 then reads on from where that scan stopped, finds a packet with that PID and
' returns the PID of its first type 0x06 entry. 中間ファイルPID取得 returns the PID of a file's first
' packet. Each detected size goes into the shared nBytes and nSyncCol, and both scans refresh the
' progress controls and poll b強制終了.
Option Strict On
Option Explicit On 

Module modPID取得
    '****************************************************************
    ' PATテーブルからPMTパケットのパケットIDを取得する
    ' ARIB STD-B10 5.1.2. PAT(Program Association Table)参照
    '****************************************************************
    Public Function PID取得(ByVal br As System.IO.FileStream, _
                                         ByRef PMT_PID As Integer, _
                                         ByVal ProgressBar As System.Windows.Forms.ProgressBar, _
                                         ByVal sbp As System.Windows.Forms.StatusBarPanel) As Integer
        '****************************************************************
        ' Patパケットのセクションに含まれるPMT_PID = 0000のPIDからPATテーブルのPIDを取得し、
        ' PMT_PIDからPMTのPIDを取得する
        '****************************************************************
        PMT_PID = PMT_PID取得(br, ProgressBar, sbp)
        ' A result of 0 (no sync byte, cancelled input, no PAT found) or a negated manual PID is
        ' returned unchanged, and no PMT search is made.
        If PMT_PID <= 0 Then Return PMT_PID
        '　字幕パケットのPIDを取得する
        Dim aByte0 As Byte = CType(Int(PMT_PID / 256), Byte)
        Dim aByte1 As Byte = CType(PMT_PID Mod 256, Byte)

        Dim BA(nBytes) As Byte
        Dim lSize As Long
        Dim lPos As Long
        Dim n1 As Integer
        Dim p As Integer
        lSize = br.Length
        ' The scan continues from where PMT_PID取得 stopped, just after its PAT packet, so earlier
        ' packets are not searched.
        lPos = br.Position
        Do
            ' This is checked once per packet, and End stops the whole application. The UI is
            ' updated only when the rounded percent changes, and DoEvents lets the form respond.
            If b強制終了 Then End
            '　TSパケットの読み込み
            n1 = CType(lPos * 100 / lSize, Integer)
            If Not n1 = p Then
                ProgressBar.Value = n1
                sbp.Text = Format(Int((lPos / (1000 * 1000))), "#,#") & "/" & Format(Int(lSize / (1000 * 1000)), "#,#MB")
                p = n1
                System.Windows.Forms.Application.DoEvents()
            End If

            Dim nReadBytes As Integer = br.Read(BA, 0, nBytes)
            If nReadBytes <= 0 Then Exit Do
            lPos = lPos + nBytes

            '　TSパケットヘッダー解析
            Dim bt0 As Byte = BA(nSyncCol)
            Dim bt1 As Byte = BA(nSyncCol + 1)
            Dim bt2 As Byte = BA(nSyncCol + 2)
            If bt0 = &H47 And (bt1 Mod 32) = aByte0 And bt2 = aByte1 Then
                ' Offset 15 from the sync byte: its low 4 bits and the next byte form a 12-bit
                ' length, which is skipped to reach the first entry.
                Dim ii As Integer = nSyncCol + 4 + 11 '　4+11:Syncバイトからテーブルidまで
                Dim nRepCtrlNum As Byte = CType(BA(ii) Mod 16, Byte)
                ii = ii + 1  '　section_length
                Dim bt11 As Byte = BA(ii)
                Dim nTotalBytes As Integer = nRepCtrlNum * 256 + bt11
                ii = ii + nTotalBytes + 1
                ' If that skip leaves the packet, the next matching packet is tried.
                If ii > (nBytes - 4) Then Continue Do
                Do
                    ' Each entry is a type byte, two PID bytes and a 12-bit info length; ii points
                    ' at the type byte here.
                    Dim nTag As Byte = BA(ii)
                    If nTag = &H6 Then
                        Dim bt12 As Byte = BA(ii + 1)
                        Dim bt13 As Byte = BA(ii + 2)

                        ' Mod 224 subtracts 224 from a byte of 224 or more, so 0xE1 0x40 gives PID
                        ' 0x140.
                        Dim myPID As Integer = (bt12 Mod 224) * 256 + bt13
                        Return myPID
                    End If
                    ' Moves to the info length, then past the info to the next entry's type byte.
                    ii = ii + 3
                    If ii + 1 >= nBytes Then Exit Do
                    nRepCtrlNum = CType(BA(ii) Mod 16, Byte)
                    ii = ii + 1  '　section_length
                    bt11 = BA(ii)
                    nTotalBytes = nRepCtrlNum * 256 + bt11
                    ii = ii + nTotalBytes + 1
                Loop While ii + 2 < nBytes
            End If
        Loop

        MsgBox("字幕パケットのPIDが取得できません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
        Return -1

    End Function

    '****************************************************************
    ' Patパケットのセクションに含まれるPMT_PID = 0000のPIDからPMTのPIDを取得する
    ' streamtypeと、PIDをもとに、該当ストリームへアクセスする情報を取得することが出来る。
    ' Total:Transport Streamファイルサイズ
    ' return:Nagativeの場合は手動指定情報格納値、それ以外は取得情報。
    '****************************************************************
    Public Function PMT_PID取得(ByVal br As System.IO.FileStream, _
                                 ByVal ProgressBar As System.Windows.Forms.ProgressBar, _
                                 ByVal sbp As System.Windows.Forms.StatusBarPanel) As Integer

        ' The first read uses nBytes from an earlier call; if it is 0, nothing is read and 0 is
        ' returned.
        Dim BA(nBytes) As Byte
        Dim lSize As Long
        Dim lPos As Long
        Dim n1 As Integer
        Dim p As Integer
        Dim nReadBytes As Integer = br.Read(BA, 0, nBytes)
        If nReadBytes <= 0 Then Return 0
        ' A sync byte at 0 means 188-byte packets; at 4 it means 192-byte packets with a 4-byte
        ' prefix, so nSyncCol 4 shifts every header index.
        If BA(0) = &H47 Then
            nBytes = 188
        ElseIf BA(4) = &H47 Then
            nBytes = 192
        Else
            MsgBox("TSパケット開始符号(同期バイト：0x47)が取得できません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
            Return 0
        End If
        nSyncCol = nBytes - 188
        ReDim Preserve BA(nBytes)
        '　PID手動指定の場合
        If bPID手動設定 Then
            ' Cancel gives an empty string, which fails TryParse, so 0 is returned. The default
            ' "0000" parses to 0, which is out of range, so the automatic search runs. A value
            ' from 1 to 0xFFFF is returned negated to mark it as manual.
            Dim tx As String = InputBox("抽出対象のPIDを設定してください。(16進)", , "0000")
            Dim nPid As Integer
            If Integer.TryParse(tx, Globalization.NumberStyles.HexNumber, System.Globalization.NumberFormatInfo.InvariantInfo, nPid) Then
                If nPid > 0 And nPid <= &HFFFF Then Return -nPid
            Else
                '　キャンセルされた場合
                Return 0
            End If
        End If

        lSize = br.Length
        ' Starts at a packet boundary below mid-file: 1,000,000 / 188 = 5319.1, halved is 2659.6,
        ' floored is 2659, and times 188 is 499,892.
        lPos = CType(Int((lSize / nBytes) / 2) * nBytes, Long)
        br.Position = lPos
        Do
            If b強制終了 Then End
            '　TSパケットの読み込み
            n1 = CType(lPos * 100 / lSize, Integer)
            If Not n1 = p Then
                ProgressBar.Value = n1
                sbp.Text = Format(Int((lPos / (1000 * 1000))), "#,#") & "/" & Format(Int(lSize / (1000 * 1000)), "#,#MB")
                p = n1
                System.Windows.Forms.Application.DoEvents()
            End If

            nReadBytes = br.Read(BA, 0, nBytes)
            If nReadBytes <= 0 Then Exit Do
            lPos = lPos + nBytes

            '　TSパケットヘッダー解析
            Dim bt0 As Byte = BA(nSyncCol)
            Dim bt1 As Byte = BA(nSyncCol + 1)
            Dim bt2 As Byte = BA(nSyncCol + 2)
            If bt0 = &H47 And (bt1 Mod 32) = 0 And bt2 = 0 Then
                '　0の位置をserach
                Dim ii As Integer = nSyncCol + 13
                Do
                    Dim nPid As Integer
                    Dim nT1 As Byte = BA(ii)
                    Dim nT2 As Byte = BA(ii + 1)
                    nPid = nT1 * 256 + nT2
                    ' Entries numbered 0 or 1 are skipped. The first other entry supplies the PID,
                    ' masked as in PID取得, and the stream is left just past this packet.
                    If nPid = 0 Or nPid = 1 Then
                        ii += 4
                        If ii < nBytes Then Continue Do
                        Exit Do
                    Else
                        bt1 = BA(ii + 2)
                        bt2 = BA(ii + 3)
                        nPid = (bt1 Mod 224) * 256 + bt2
                        Return nPid
                    End If
                Loop While ii < nBytes
            End If
        Loop

        '　見つからない場合（稀）で対応!!
        MsgBox("PMTのPIDが取得できません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
        Return 0

    End Function

    '****************************************************************
    ' 中間ファイルからPIDを取得する
    '****************************************************************
    Public Function 中間ファイルPID取得(ByVal br As System.IO.FileStream) As Integer
        Dim BA(nBytes) As Byte
        Dim nReadBytes As Integer = br.Read(BA, 0, nBytes)
        If nReadBytes <= 0 Then Exit Function
        If BA(0) = &H47 Then
            nBytes = 188
        ElseIf BA(4) = &H47 Then
            nBytes = 192
        Else
            MsgBox("PIDが取得できません。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation)
            Return -1
        End If
        nSyncCol = nBytes - 188

        ' Rewinds for the caller, then returns the first packet's 13-bit PID; 0x41 0x00 gives
        ' 0x100.
        br.Position = 0
        Dim bt1 As Byte = BA(nSyncCol + 1)
        Dim bt2 As Byte = BA(nSyncCol + 2)
        Return (bt1 Mod 32) * 256 + bt2

    End Function

End Module

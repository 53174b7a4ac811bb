' Maps service IDs to three-digit channel strings through a table read from ch.ini. LoadChannel
' fills the shared sCh array and has to run before GetChFromSID reads it; CombCh joins a broadcast
' prefix and a channel for display.
Option Strict Off
Option Explicit On 
Module modChannel
    Public sCh(1920) As String

    '            sCh(sCh Index) = strChannel
    ' 注)sCh の "Index" は 逆順 なので、
    '       必要なチャンネル文字列 = sCh(32768-(SID Val))
    '	例)	sCh(32768-(&h0041)) : 001
    '		sCh(32768-(&h0102)) : 004

    Sub LoadChannel()
        Dim strSplit() As String
        Dim strKey() As String
        Dim i, UB As Integer
        Dim objINI As cIni

        Try
            objINI = New cIni(GetAppPath() & "\ch.ini")
            objINI.Section = "TSID"
            strKey = objINI.GetKeys()
            If strKey Is Nothing Then : Return : End If
            UB = UBound(strKey)

            ' Each TSID key has the form hex=value and is stored at 32768 minus the hex number; a
            ' key that fails to parse or gives an index outside 0 to 1920 throws, and the message
            ' box ends the loop.
            For i = 0 To UB
                ' A CH=001 を分解
                strSplit = Split(strKey(i), "=")

                ' チャンネル列の更新
                ' （注）Subのコメント参照
                sCh(32768 - Convert.ToInt32(strSplit(0), 16)) = strSplit(1)
            Next i
        Catch e As Exception
            MsgBox(e.ToString(), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Example: ("CS1", "012") gives "CS012"; ("GR", "011", "-") gives "GR-011", and the separator
    ''' is dropped when either part is blank.
    ''' </summary>
    Function CombCh(ByVal s放送 As String, ByVal sCh As String, Optional ByVal sSep As String = "") As String
        Select Case s放送
            Case "TB", "BS", "CS1", "CS2"
                CombCh = Left(s放送, 2) & sCh
            Case Else
                CombCh = s放送 & IIf(Not (Trim(s放送) <> "" AndAlso Trim(sCh) <> ""), "", sSep) & sCh
        End Select
    End Function

    ''' <summary>
    ''' Example: SID 1024 gives (2047-1)*16 + 0 = 32736, so sCh(32) is read; if it holds "3", the
    ''' result is 0*100 + 3*10 + 1 = "031". A blank or non-positive entry gives "", and an index
    ''' past 1920 throws since nothing here catches it.
    ''' </summary>
    Public Function GetChFromSID(ByVal SID As Integer) As String
        Dim n放送局種別 As Integer      '地デジ、BS、CS
        Dim n事業社識別 As Integer
        Dim nリージョン識別 As Integer
        Dim n番組ID識別 As Integer

        ' 地デジ	BS	    CS110	物理チャンネル
        ' 0	    1,2,3,4	5	    放送種別コード
        ' 1-8	1-12	1-11	リージョンコード
        ' 1-7	1-24	1-20	番組ID

        n放送局種別 = CInt((2047 - Int(SID / 1024)) * 16 + (SID Mod 256) \ 8 Mod 16)
        GetChFromSID = sCh(32768 - n放送局種別)

        If Val(GetChFromSID) > 0 Then
            ' 各々の要素を抽出
            n事業社識別 = Int((SID Mod 1024) / 128) * 2
            nリージョン識別 = Val(GetChFromSID)
            n番組ID識別 = SID Mod 8 + 1

            GetChFromSID = Format( _
                            n事業社識別 * 100 + nリージョン識別 * 10 + n番組ID識別, _
                            "000")

        Else
            GetChFromSID = ""
        End If
    End Function
End Module

' Pulls programme details out of a binary PLAYLIST file: BCD date and time bytes at offset 50,
' length-prefixed text fields at fixed offsets, and a table of five-character play-item names.
' Text is decoded by a small ISO 2022-style state machine in which G0–G3 hold designated sets, GL
' and GR invoke them and GLSS holds a single shift. Decoded characters are appended as EUC bytes
' to the shared 番組情報 buffer and converted to a String at the end. Reset呼び出し制御 must run before each
' field unless b連続取得 is set, in which case bytes accumulate across calls until GetText2 decodes
' them all.
Option Explicit On

Public Class clsPLAYLIST取得
	Public Structure 番組
		Dim 放送局 As String
		Dim 録画日 As String
		Dim 録画時刻 As String
		Dim 録画時間 As String
		Dim 番組名 As String
		Dim 番組内容 As String
		Dim 詳細情報 As String
		Dim PlayItem() As String
		Dim SIZE As Long
		Dim Packet As Integer

	End Structure


	'------------------------------------------------------------------
	'連続取得フラグ(呼び出し元でセット)
	Public b連続取得 As Boolean


	Public bLog As Boolean


	''' <summary>
	''' GL and GR name which of the G0–G3 slots serves bytes 0x21–0x7E and 0xA0–0xFF. GLSS holds a
	''' single shift that applies to one character only.
	''' </summary>
	Dim GL As 呼び出し制御
	Dim GR As 呼び出し制御
	Dim GLSS As 呼び出し制御

	''' <summary>
	''' Each slot holds the character set designated into it. The bytes 0x4A, 0x30 and 0x31 from
	''' escape sequences are stored directly as enum values.
	''' </summary>
	Dim G0 As 終端符号
	Dim G1 As 終端符号
	Dim G2 As 終端符号
	Dim G3 As 終端符号
	Dim Kanji1 As Byte
	Dim b英数 As Boolean
	'------------------------------------------------------------------
	Private 番組情報() As Byte
	Dim G As Byte
	Dim GG As 終端符号

	'=================================================================
	'１番組分の情報を取得
	'=================================================================
	Public Function 番組情報取得(sInFile As String) As 番組
		' When the path is relative or the file is missing, the function falls off the end and
		' returns an empty 番組.
		If IO.Path.IsPathRooted(sInFile) AndAlso IO.File.Exists(sInFile) Then
			Dim p情報 As 番組 = 番組録画情報取得(sInFile)
			' 番組録画情報取得 leaves 録画日 as Nothing for an empty or short file. That case is marked with
			' a fixed date, and the text fields are not read.
			If p情報.録画日 Is Nothing Then
				p情報.録画日 = "1900/01/01"
				Return p情報
			End If
			' Each call reopens the file. The offsets 66 and 87 are length-prefixed fields read in
			' place, while at 344 the False flag skips that field and reads the null-terminated
			' text after it.
			p情報.放送局 = PLAYLIST取得(sInFile, 66 + 0)
			p情報.番組名 = PLAYLIST取得(sInFile, 66 + 21)
			p情報.番組内容 = PLAYLIST取得(sInFile, 344)
			p情報.詳細情報 = PLAYLIST取得(sInFile, 344, False)
			p情報.PlayItem = PlayItem取得(sInFile)
			Return p情報

		End If
	End Function


	'=================================================================
	'PLAYLISTファイルの録画情報取得
	'=================================================================
	Public Function 番組録画情報取得(sInFile As String) As 番組
		Dim Item(9 + 1) As Byte '取得したbyteの文字列下１桁をここへ
		Dim Length As Integer   '取得件数
		Dim ConvertNumber(9) As String 'Keysに入れる数値を一旦格納
		Dim i As Integer
		Dim p情報 As New 番組
		Dim r As New IO.FileStream(sInFile,
								   IO.FileMode.Open,
								   IO.FileAccess.Read,
								   IO.FileShare.ReadWrite)
		If r.Length = 0 Then
			MsgBox("PLAYLISTファイルが0バイトです。" & vbCrLf & vbCrLf & sInFile, MsgBoxStyle.Exclamation)
			r.Close()
		Else
			' Ten bytes from offset 50 give the date (4), the start time (3) and the duration (3),
			' each byte holding two decimal digits. If fewer than 10 bytes are read, the default
			' structure is returned.
			r.Position = 50
			Length = 10  '取得バイト数
			ReDim Item(Length)
			If b強制終了 Then End
			Length = r.Read(Item, 0, Length)
			r.Close()
			If Length >= 10 Then
				ReDim ConvertNumber(Length)         'コンバートした数値
				For i = 0 To Length - 1
					ConvertNumber(i) = Get数字(Item(i))
				Next
				' For example, the bytes 0x20 0x15 0x03 0x07 give "2015/03/07".
				p情報.録画日 = ConvertNumber(0) & ConvertNumber(1) & "/" & ConvertNumber(2) & "/" & ConvertNumber(3)
				p情報.録画時刻 = ConvertNumber(4) & ":" & ConvertNumber(5) & ":" & ConvertNumber(6)
				p情報.録画時間 = ConvertNumber(7) & ":" & ConvertNumber(8) & ":" & ConvertNumber(9)
				Return p情報
			End If
		End If
	End Function

	Public Function PlayItem取得(sInFile As String) As String()
		Dim Item() As Byte     'Byte取得場所
		Dim ItemChar As String 'Byte取得場所のByte->文字へ格納
		Dim nCount As Integer       '件数
		Dim nPos As Integer       'ブロック内の位置
		Dim nRead As Integer
		Dim Length As Integer   '取得件数
		Dim m As Integer        '配列数計算
		Dim aPlayItem(0) As String 'キーを格納
		Dim c1 As New Collections.ArrayList
		Dim nBlock As Long      'ブロック長
		Dim nData As Integer    '取得済みバイト数

		Dim duplicated As Boolean
		Dim r As New IO.FileStream(sInFile,
								   IO.FileMode.Open,
								   IO.FileAccess.Read,
								   IO.FileShare.ReadWrite)
		If r.Length = 0 Then
			MsgBox("PLAYLISTファイルが0バイトです。" & vbCrLf & vbCrLf & sInFile, MsgBoxStyle.Exclamation)
			r.Close()
			Return aPlayItem
		End If
		If b強制終了 Then End
		r.Position = 8
		Length = 4
		ReDim Item(Length)
		nRead = r.Read(Item, 0, Length)

		If nRead < Length Then r.Close() : Return aPlayItem

		' Bytes 8–11 are a big-endian offset. For example, 00 00 01 00 seeks to 256. At that
		' position the next four bytes give the block length.
		r.Position = ((CLng(Item(0)) * 256 + Item(1)) * 256 + Item(2)) * 256 + Item(3)

		Length = 4

		ReDim Item(Length)

		nRead = r.Read(Item, 0, Length)
		If nRead < Length Then r.Close() : Return aPlayItem

		nBlock = ((CLng(Item(0)) * 256 + Item(1)) * 256 + Item(2)) * 256 + Item(3)

		If nBlock = 0 Then r.Close() : Return aPlayItem
		' Rejects a block longer than the rest of the file before allocating a buffer for it.
		If nBlock > r.Length - r.Position Then r.Close() : Return aPlayItem

		Length = CInt(nBlock)

		ReDim Item(Length)
		nRead = r.Read(Item, 0, Length)
		If nRead < Length Then r.Close() : Return aPlayItem

		nData = Length
		If nData < 4 Then r.Close() : Return aPlayItem
		r.Close()


		' Bytes 2–3 of the block give the entry count, and the entries begin at byte 6. Slot 0 of
		' aPlayItem stays unused.
		nCount = Item(2) * 256 + Item(3)

		ReDim aPlayItem(nCount)

		nPos = 6 'Array_原点 + Array_項目

		For m = 1 To nCount

			' Needs two length bytes plus five name bytes inside the block, so nPos+6 must be at
			' most nData-1.
			If nPos + 7 > nData Then Exit For

			' Each entry is a 2-byte big-endian length that excludes itself, followed by a name
			' whose first five bytes are taken. For example, the length bytes 00 5E move nPos
			' ahead by 2 + 94.
			Length = Item(nPos) * 256 + Item(nPos + 1)
			nPos = nPos + 2

			For j As Int32 = 0 To 4
				ItemChar = Chr(Item(nPos + j))
				aPlayItem(m) = aPlayItem(m) & ItemChar
			Next

			nPos = nPos + Length

		Next

		' Seeding the list with Nothing keeps element 0 empty in the result. Names are then added
		' once each, in the order they are first seen.
		c1.Add(Nothing)
		For m = 1 To nCount
			duplicated = False
			For Each it As Object In c1
				If it = aPlayItem(m) Then duplicated = True
			Next
			If duplicated = False Then c1.Add(aPlayItem(m))
		Next

		aPlayItem = DirectCast(c1.ToArray(GetType(String)), String())

		Return aPlayItem

	End Function

	'=================================================================
	'ToStringだと２桁にしてくれないのでINTをString型にし直す。
	'=================================================================
	Public Function Get数字(X As Byte) As String
		' Splits the byte into its high and low nibbles and prints each one in decimal. For
		' example, 0x25 gives "2" & "5" = "25".
		Dim A As String = Format(Int(X / 16), "0") '10進法に直す
		Dim B As String = Format(X Mod 16, "0")    '10進法に直す
		Return A & B
	End Function

	'=================================================================
	'PLAYLISTから情報を取得
	'=================================================================
	Public Function PLAYLIST取得(sInFile As String, StartDataCol As Integer, Optional bサイズ As Boolean = True) As String
		Dim fsIn As New IO.FileStream(sInFile,
									  IO.FileMode.Open,
									  IO.FileAccess.Read,
									  IO.FileShare.ReadWrite)

		If fsIn.Length = 0 Then
			MsgBox("PLAYLISTファイルが0バイトです。" & vbCrLf & vbCrLf & sInFile, MsgBoxStyle.Exclamation)
			fsIn.Close()
			Return Nothing
		End If
		If b強制終了 Then End
		fsIn.Position = 0
		Dim IBD As Byte() = Nothing
		Dim Kazu As Integer
		Dim nItems As Integer
		ReDim IBD(StartDataCol + 1)
		' Reads through the 2-byte big-endian length at StartDataCol, which leaves the stream
		' positioned just after that length.
		nItems = fsIn.Read(IBD, 0, StartDataCol + 2)
		If nItems >= StartDataCol + 1 Then

			Dim Length As Integer = IBD(StartDataCol) * 256 + IBD(StartDataCol + 1)
			If bサイズ Then
				' Kazu is the last index GetText decodes, so a field of 16 bytes decodes indexes 0
				' to 15.
				Kazu = Length - 1
				ReDim IBD(Length)
				nItems = fsIn.Read(IBD, 0, Length)
				If nItems < Kazu Then
					fsIn.Close()
					Return Nothing
				End If
			Else
				ReDim IBD(0)
				' Skips the length-prefixed field. For example, a length of 16 at offset 344 moves
				' to offset 362, where a null-terminated string starts.
				StartDataCol = StartDataCol + 2 + Length

				fsIn.Position = StartDataCol

				Length = 0
				Do
					nItems = fsIn.Read(IBD, 0, 1)
					If nItems <= 0 Then
						fsIn.Close()
						Return Nothing
					End If
					Length += 1
				Loop While IBD(0) <> 0
				' The count includes the terminating zero, and the result is a last index. For
				' example, three text bytes plus the zero give Length 4, so Kazu is 2, and three
				' bytes are then read.
				Length -= 2
				Kazu = Length

				fsIn.Position = CInt(StartDataCol)

				ReDim IBD(Length)
				nItems = fsIn.Read(IBD, 0, Length + 1)
			End If

			fsIn.Close()
			fsIn = Nothing

			' Clears the output buffer, unless b連続取得 is set, and restores the default sets before
			' decoding.
			Reset呼び出し制御()

			Return GetText(IBD, 0, Kazu)
		Else
			fsIn.Close()
			Return Nothing
		End If

	End Function

	'呼び出し制御を初期化
	Public Sub Reset呼び出し制御()

		' ReDim(0) leaves a single spare slot, which is the empty state of the buffer.
		If b連続取得 = False Then
			ReDim 番組情報(0)
		End If
		GL = 呼び出し制御.G0
		GR = 呼び出し制御.G2
		GLSS = 呼び出し制御.G0

		G0 = 終端符号.漢字
		G1 = 終端符号.英数
		G2 = 終端符号.ひらがな
		G3 = 終端符号.カタカナ

	End Sub

	'=================================================================
	'文字列取得処理
	'=================================================================
	Public Function GetText(ByteArray() As Byte, StartDataCol As Integer, EntDataCol As Integer) As String
		Dim X As Integer
		Dim i As Integer
		Dim j As Byte
		Dim GX As 呼び出し制御
		Dim GG As 終端符号

		If b連続取得 = False Then Reset呼び出し制御()

		i = StartDataCol
		' EntDataCol is inclusive. Cases that consume parameter bytes advance i themselves, and
		' then the loop adds one more.
		Do While i <= EntDataCol

			X = ByteArray(i)

			Select Case X

				Case &HA
					' Line breaks go through WriteString, so vbNewLine is stored as EUC bytes.
					WriteString(i, X, 0, vbNewLine, True)

				Case &HC

				Case &HD
					WriteString(i, X, 0, vbNewLine, True)

				Case &HF  'LS0
					GL = 呼び出し制御.G0

				Case &HE  'LS1
					GL = 呼び出し制御.G1

				' 0x19 and 0x1D set only the single shift. The lasting shifts change GL or GR
				' instead.
				Case &H19  'LS2
					GLSS = 呼び出し制御.G2

				Case &H1D  'LS3
					GLSS = 呼び出し制御.G3

				Case &H1B
					i = i + 1
					If i > EntDataCol Then Exit Do
					X = ByteArray(i)

					Select Case X

						Case &H6E  'LS2
							GL = 呼び出し制御.G2

						Case &H6F  'LS3
							GL = 呼び出し制御.G3

						Case &H7E  'LS1R
							GR = 呼び出し制御.G1

						Case &H7D  'LS2R
							GR = 呼び出し制御.G2

						Case &H7C  'LS3R
							GR = 呼び出し制御.G3

						Case &H24
							i = i + 1
							X = ByteArray(i)

							Select Case X

								Case &H42   'ESC  '$B  '漢字G0
									G0 = 終端符号.漢字

								' For 0x29–0x2B the slot becomes kanji. For every one of 0x28–0x2B
								' the following byte is consumed without being checked.
								Case &H28, &H29, &H2A, &H2B

									Select Case X
										Case &H29
											G1 = 終端符号.漢字
										Case &H2A
											G2 = 終端符号.漢字
										Case &H2B
											G3 = 終端符号.漢字
									End Select

									i = i + 1

									X = ByteArray(i)

							End Select

						Case &H28, &H29, &H2A, &H2B
							i = i + 1
							j = ByteArray(i)

							Select Case j
								Case &H4A, &H30, &H31
									Select Case X
										Case &H28
											G0 = CType(j, 終端符号)
										Case &H29
											G1 = CType(j, 終端符号)
										Case &H2A
											G2 = CType(j, 終端符号)
										Case &H2B
											G3 = CType(j, 終端符号)
									End Select
								' A 0x20 intermediate is followed by a byte that is stored plus
								' 0x80. For example, 0x41 becomes 0xC1, which falls in the
								' 0xC0–0xCF case handled below.
								Case &H20
									i = i + 1
									Select Case X
										Case &H28
											G0 = CType(ByteArray(i) + &H80, 終端符号)
										Case &H29
											G1 = CType(ByteArray(i) + &H80, 終端符号)
										Case &H2A
											G2 = CType(ByteArray(i) + &H80, 終端符号)
										Case &H2B
											G3 = CType(ByteArray(i) + &H80, 終端符号)
									End Select
							End Select

					End Select

				Case &H1C
					i = i + 2

				Case &H1F

				' Placed after the single-byte control cases above, so it catches the remaining
				' 0x00–0x1F bytes and skips one parameter byte each.
				Case &H0 To 31

					i = i + 1

				Case &H20

					WriteByte(i, X, X)

				Case &H21 To &H7E
					' A single shift in GLSS is consumed here. It selects the set for this one
					' character and is then put back to G0.
					If GLSS > 0 Then
						GX = GLSS
						GLSS = 呼び出し制御.G0
					Else
						GX = GL
					End If
					Select Case GX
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
							i = i + 1
							'ここで異常終了、バッファオーバーフロー
							If i > EntDataCol Then
								WriteByte(i, X, (X + &H80))
								Exit Do
							End If
							j = ByteArray(i)

							' A second byte above 0x80 is copied unchanged. Otherwise both bytes
							' get 0x80 added, so 0x30 0x21 becomes 0xB0 0xA1.
							If j > &H80 Then
								WriteByte(i, X, j, X, j)
							Else
								If CheckKigou2(i, X, j, (X + &H80), (j + &H80)) Then
									WriteByte(i, X, j, (X + &H80), (j + &H80))
								End If
							End If

						Case 終端符号.英数
							b英数 = True

							WriteByte(i, X, X)

						Case 終端符号.ひらがな
							' CheckKigou returns False once it has written a substitute, which
							' prevents the character from being written twice.
							If CheckKigou(i, X, (X + &H80), GG) Then
								WriteByte(i, X, &HA4, (X + &H80))
							End If

						Case 終端符号.カタカナ
							If CheckKigou(i, X, (X + &H80), GG) Then
								WriteByte(i, X, &HA5, (X + &H80))
							End If

						' Slots designated through the 0x20 escape land here. The stored code
						' minus 144 is written as a single byte between two fixed pairs.
						Case &HC0 To &HCF 'DRCS
							WriteByte(i, X, &HB3, &HB0)
							WriteByte(i, X, GG - 144)
							WriteByte(i, X, &HA5, (X + &H80))

						Case 終端符号.MACRO
							If &H60 <= X And X <= &H6F Then
								SetMacro(X)
							End If
					End Select

				Case &H88 To &H89

				Case &H8A To &H8B

				Case &H90

					i = i + 1
					' 0x90 takes one parameter byte, or two when the first one is 0x20.
					If ByteArray(i) = &H20 Then i = i + 1

				Case &H91
					WriteByte(i, X, &HA1, &HFE)
					i = i + 1

				Case &H97
					WriteByte(i, X, &HA2, &HA2)
					i = i + 1

				Case &H9B
					i = i + 1

				Case &H9D
					i = i + 2

				Case &H7F To &H9F
					i = i + 1

				' 0xFB and 0xFC are matched before the 0xA0–0xFF range, so they always give fixed
				' pairs whatever is set in GR.
				Case &HFB
					WriteByte(i, X, &HA1, &HD6)
				Case &HFC
					WriteByte(i, X, &HA1, &HD7)

				' GR bytes already have the high bit set. Kanji pairs pass through as they are,
				' and 英数 removes 0x80.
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

					Select Case GG
						Case 終端符号.漢字
							i = i + 1
							'ここで異常終了、バッファオーバーフロー
							If i > EntDataCol Then
								WriteByte(i, X, X)
								Exit Do
							End If

							j = ByteArray(i)

							If CheckKigou2(i, X, j, X, j) Then
								WriteByte(i, X, j, X, j)
							End If

						Case 終端符号.英数
							b英数 = True

							WriteByte(i, X, X - &H80)

						Case 終端符号.ひらがな
							If CheckKigou(i, X, X, GG) Then
								WriteByte(i, X, &HA4, X)
							End If

						Case 終端符号.カタカナ
							If CheckKigou(i, X, X, GG) Then
								WriteByte(i, X, &HA5, X)
							End If

						Case &HC0 To &HCF 'DRCS
							WriteByte(i, X, &HB3, &HB0)
							b英数 = True
							WriteByte(i, X, GG - 128)
							b英数 = True
							WriteByte(i, X, X - &H60)

					End Select

			End Select

			i += 1
		Loop

		Dim Ret As String
		If b連続取得 = True Then
			' In continuous mode the spare last element is kept and ReplaceARIBGaiji is not
			' applied. Otherwise the spare element is dropped first.
			ReDim Preserve 番組情報(UBound(番組情報))
			Ret = System.Text.Encoding.GetEncoding(文字コード.EUC).GetString(番組情報)
		Else
			ReDim Preserve 番組情報(UBound(番組情報) - 1)
			Ret = System.Text.Encoding.GetEncoding(文字コード.EUC).GetString(番組情報)
			Ret = ReplaceARIBGaiji(Ret)
		End If
		Return Ret

	End Function
	Public Function GetText2() As String


		Dim Ret As String
		' Decodes the whole accumulated buffer as it stands, with no trim. This follows a series
		' of GetText calls made in b連続取得 mode.
		Ret = System.Text.Encoding.GetEncoding(文字コード.EUC).GetString(番組情報)

		Return ReplaceARIBGaiji(Ret)

	End Function
	Public Sub WriteNewLine()
		' Appends CR and LF directly, bypassing the decoder state.
		Write番組情報(13)'vbCr
		Write番組情報(10)'vbLf
	End Sub

	'=================================================================
	' ファイル操作処理（１バイトコード）
	'=================================================================
	Private Sub WriteByte(I As Integer, RX As Byte, WX As Byte)

		Write番組情報(WX)
	End Sub

	'=================================================================
	' ファイル操作処理（１or2バイトコード）
	'=================================================================
	Private Sub WriteByte(I As Integer, RX As Byte, WX As Byte, WX2 As Byte)

		' This is the only write to Kanji1 in the class.
		Kanji1 = 0

		Write番組情報(WX)
		Write番組情報(WX2)
	End Sub

	'=================================================================
	' ファイル操作処理（２バイトコード）
	'=================================================================
	Private Sub WriteByte(I As Integer, RX1 As Byte, RX2 As Byte, WX1 As Byte, WX2 As Byte)

		Write番組情報(WX1)
		Write番組情報(WX2)

	End Sub

	Private Function Write番組情報(X As Byte) As Boolean
		Dim I As Integer = UBound(番組情報)

		' Stores into the current last slot and then grows the array. For example, after writing
		' 'A' and 'B' it has three elements, and the last one is 0.
		ReDim Preserve 番組情報(I + 1)
		番組情報(I) = X
	End Function

	'=================================================================
	' Unicode文字化けチェック1バイトコード
	'=================================================================
	Private Function CheckKigou(A As Integer, RX As Byte, X As Byte, Optional GG As 終端符号 = 終端符号.英数) As Boolean

		' A False return means a substitute pair has already been written. 0xF7 and 0xF8 are
		' replaced only in the hiragana and katakana sets, while 0xF9–0xFE are always replaced.
		Select Case X
			Case &HF7
				Select Case GG
					Case 終端符号.ひらがな
						WriteByte(A, RX, &HA1, &HB5)
					Case 終端符号.カタカナ
						WriteByte(A, RX, &HA1, &HB3)
					Case Else
						Return True
				End Select
			Case &HF8
				Select Case GG
					Case 終端符号.ひらがな
						WriteByte(A, RX, &HA1, &HB6)
					Case 終端符号.カタカナ
						WriteByte(A, RX, &HA1, &HB4)
					Case Else
						Return True
				End Select

			Case &HF9
				WriteByte(A, RX, &HA1, &HBC)
			Case &HFA
				WriteByte(A, RX, &HA1, &HA3)
			Case &HFB
				WriteByte(A, RX, &HA1, &HD6)
			Case &HFC
				WriteByte(A, RX, &HA1, &HD7)
			Case &HFD
				WriteByte(A, RX, &HA1, &HA2)
			Case &HFE
				WriteByte(A, RX, &HA1, &HA6)
			Case Else
				Return True
		End Select

	End Function

	'=================================================================
	' Unicode文字化けチェック2バイトコード
	'=================================================================
	Private Function CheckKigou2(A As Integer, RX1 As Byte, RX2 As Byte, X1 As Byte, X2 As Byte) As Boolean

		Select Case X1
			' A first byte of 0xFA–0xFE with a second byte of 0x91–0xFE goes to WriteARIBGaiji.
			' When bARIB外字出力 is off, nothing is written for that pair.
			Case &HFA, &HFB, &HFC, &HFD, &HFE

				Select Case X2
					Case &H91 To &HFE
						WriteARIBGaiji(A, RX1, RX2, X1, X2)
						Return False
				End Select

		End Select

		Return True

	End Function
	'=================================================================
	' フォント外字を出力
	'=================================================================
	Private Sub WriteARIBGaiji(I As Integer, RX1 As Byte, RX2 As Byte, X1 As Byte, X2 As Byte)

		If Not bARIB外字出力 Then Exit Sub

		' For example, 0xFA 0xA1 gives (250-160)*100 + (161-160) = 9001, which is entry 1 of
		' uARIB.
		Dim nCode As Integer = (X1 - 160) * 100 + X2 - 160
		Dim sGaiji As String
		Dim uGaiji As ARIB = uARIB(nCode - 9000)
		' Used is recorded before Output is checked, so a character is marked even when no text is
		' written for it.
		uARIB(nCode - 9000).Used = True
		If Not uGaiji.Output Then Exit Sub

		sGaiji = "[外" & nCode & "]"
		WriteString(I, RX1, RX2, sGaiji, False)

	End Sub

	'=================================================================
	' ファイル操作処理（１or2バイトコード）
	'=================================================================
	Private Sub WriteString(I As Integer, RX1 As Byte, RX2 As Byte, sText As String, Optional b1Byte As Boolean = False)

		Dim n As Integer
		Dim c As String
		Dim a() As Byte
		For n = 1 To Len(sText)

			c = Mid(sText, n, 1)

			' Each character is encoded on its own. Characters whose EUC form is longer than two
			' bytes fall into Case Else and are dropped.
			a = System.Text.Encoding.GetEncoding(文字コード.EUC).GetBytes(c)

			Select Case UBound(a)
				Case 0
					Write番組情報(a(0))
				Case 1
					Write番組情報(a(0))
					Write番組情報(a(1))
				Case Else
			End Select
		Next

	End Sub

	Private Function SetMacro(X As Byte) As Boolean

		' Each macro byte from 0x60 to 0x6F sets G0–G2 to a fixed combination. G3 always becomes
		' MACRO, and GL and GR are restored to G0 and G2.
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

	Private Sub WriteLog(I As Integer, Optional RX1 As Integer = -1, Optional RX2 As Integer = -1, Optional WX1 As Integer = -1, Optional WX2 As Integer = -1, Optional C As String = "")

		' Returns at once without using its arguments.
		Exit Sub

	End Sub

End Class

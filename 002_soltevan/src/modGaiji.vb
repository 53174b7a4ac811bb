Option Explicit On
Imports System.IO
Imports System.Drawing

''' <summary>
''' Keeps a registry of external character images taken from DRCS data: oGaiji holds one image per
''' distinct pattern and uGaijiCode maps a character code to its oGaiji index, both 1-based with
''' slot 0 left empty. GetDRCS splits a data unit into patterns, CheckPattern finds or adds each one
''' by its MD5 hash via AddGaiji and GetGaijiPic, and AddGaijiCode records the code mapping.
''' GetGaiji turns a code into its substitute text or "[外NN]" name, and LoadGaiji and SaveGaiji keep
''' substitutes and output flags in cc_gaiji.ini.
''' </summary>
Module modGaiji
	Structure GAIJI_CODE
		Dim CharacterCode As Integer
		Dim GaijiNo As Integer
	End Structure

	Public oGaiji() As clsGaiji
	Public nGaijiCount As Integer
	''' <summary>
	''' Last number used in the "[外NN]" names, shared by CheckPattern and AddGaiji.
	''' </summary>
	Public nGaijiNameCount As Integer
	Public uGaijiCode() As GAIJI_CODE
	Public nGaijiCodeCount As Integer
	Structure DRCS
		Dim NumberOfCode As Byte
		Dim Pattern() As DRCS_PATTERN
	End Structure
	Structure DRCS_PATTERN
		Dim CharacterCode As Integer
		Dim Width As Byte
		Dim Height As Byte
		Dim patternData() As Byte
	End Structure

	''' <summary>
	''' Patterns share the data equally: with 2 codes and size 201 each slot is 100 bytes, and
	''' pattern 1 has its code at 101-102, width at 106, height at 107 and data from 108.
	''' </summary>
	Public Function GetDRCS(ByVal DA() As Byte, ByVal data_unit_size As Integer) As DRCS
		If DA Is Nothing OrElse DA.Length = 0 Then
			ReDim GetDRCS.Pattern(0)
			Exit Function
		End If
		GetDRCS.NumberOfCode = DA(0)
		' One spare element beyond NumberOfCode; empty input leaves NumberOfCode 0 and one empty
		' pattern.
		ReDim GetDRCS.Pattern(GetDRCS.NumberOfCode)
		If GetDRCS.NumberOfCode = 0 Then Exit Function
		Dim limit As Long = Math.Min(CLng(data_unit_size), CLng(DA.Length))
		Dim alloc As Integer = CInt((data_unit_size - 1) / GetDRCS.NumberOfCode)
		Dim pos As Integer
		Dim ptr As Integer
		Dim size As Integer
		Dim k As Integer
		For i As Integer = 0 To GetDRCS.NumberOfCode - 1
			' A slot that would run past the smaller of the size and the array length cuts
			' NumberOfCode to the patterns read so far.
			If CLng(alloc) * i < 0 OrElse CLng(alloc) * i + 8 > limit Then
				GetDRCS.NumberOfCode = CByte(i)
				Exit For
			End If
			size = CInt(CInt(DA(alloc * i + 6)) * DA(alloc * i + 7) / 4)
			If CLng(alloc) * i + 8 + size > limit Then
				GetDRCS.NumberOfCode = CByte(i)
				Exit For
			End If
			pos = alloc * i + 1
			With GetDRCS
				.Pattern(i).CharacterCode = DA(pos) * 256 + DA(pos + 1)
				.Pattern(i).Width = DA(pos + 5)
				.Pattern(i).Height = DA(pos + 6)

				' Two bits per pixel, so a 16 x 16 pattern holds 64 bytes.
				size = CInt(CInt(.Pattern(i).Width) * .Pattern(i).Height / 4)
				ReDim .Pattern(i).patternData(size - 1)

				pos = alloc * i + 8
				For k = 0 To size - 1
					.Pattern(i).patternData(k) = DA(pos + k)
				Next
			End With
		Next
	End Function

	Public Function CheckPattern(ByVal pattern As DRCS_PATTERN) As Integer
		Dim sHash As String
		Dim i As Integer
		sHash = GetMD5(pattern.patternData).ToUpper

		For i = 1 To nGaijiCount
			If oGaiji(i).Hash = sHash Then
				' Entries loaded from the ini file have no name until their pattern is first met
				' here.
				If oGaiji(i).Name = "" Then
					nGaijiNameCount += 1
					oGaiji(i).Name = "[外" & Format(nGaijiNameCount, "00") & "]"
				End If
				Return i
			End If
		Next

		Return AddGaiji(pattern, sHash)
	End Function

	Public Function AddGaiji(ByVal pattern As DRCS_PATTERN, ByVal sHash As String) As Integer
		nGaijiCount += 1
		nGaijiNameCount += 1
		ReDim Preserve oGaiji(nGaijiCount)
		oGaiji(nGaijiCount) = New clsGaiji
		With oGaiji(nGaijiCount)
			.bOutput = True
			.Hash = sHash
			.Name = "[外" & Format(nGaijiNameCount, "00") & "]"
			.pic = GetGaijiPic(pattern)
			Try
				' A failed save only shows a message; the entry stays registered with its image in
				' memory.
				Using fs As FileStream = File.Create(GetAppPath() & "\Gaiji\" & .Hash & ".GIF")
					.pic.Save(fs, System.Drawing.Imaging.ImageFormat.Gif)
				End Using
			Catch ex As Exception
				MsgBox(ex.ToString, MsgBoxStyle.Critical)
			End Try
		End With
		Return nGaijiCount
	End Function

	Public Function GetGaijiPic(ByVal pattern As DRCS_PATTERN) As Bitmap
		Dim org As Bitmap
		Dim base(2) As Color
		Dim gr As Graphics
		Dim w As Integer
		Dim h As Integer
		Dim x As Integer
		Dim y As Integer
		Dim s As String
		Dim c As String
		Dim p As Integer

		org = New Bitmap(CInt(pattern.Width), CInt(pattern.Height))
		org = New Bitmap(CInt(pattern.Width), CInt(pattern.Height))
		base(0) = Color.FromArgb(150 + 10, 150 + 10, 150 + 10)
		base(1) = Color.FromArgb(150 - 22, 150 - 22, 150 - 22)
		base(2) = Color.FromArgb(150 - 150, 150 - 150, 150 - 150)
		gr = Graphics.FromImage(org)
		gr.FillRectangle(Brushes.White, gr.VisibleClipBounds)

		For y = 0 To pattern.Height - 1
			For x = 0 To pattern.Width / 4 - 1
				' Each byte holds four pixels, most significant pair first: &HE4 gives black, gray
				' 128, gray 160, then white left unpainted.
				s = Right("00000000" & Convert.ToString(pattern.patternData(y * pattern.Width / 4 + x), 2), 8)
				For p = 0 To 3
					c = Mid(s, p * 2 + 1, 2)
					If c = "00" Then
					ElseIf c = "01" Then
						org.SetPixel(x * 4 + p, y, base(0))
					ElseIf c = "10" Then
						org.SetPixel(x * 4 + p, y, base(1))
					ElseIf c = "11" Then
						org.SetPixel(x * 4 + p, y, base(2))
					End If
				Next
			Next
		Next
		gr.Dispose()

		Return org
	End Function

	Public Function AddGaijiCode(ByVal oDU As clsDataUnit) As Integer
		Dim b As Boolean
		Dim i As Integer
		Dim j As Integer
		Dim code As Integer
		Dim gaiji As Integer

		For j = 0 To oDU.NumberOfCode - 1
			b = False
			code = oDU.CharacterCode(j)
			gaiji = oDU.GaijiNo(j)
			' Every entry with this code takes the newest gaiji index, so a later DRCS for the
			' same code replaces the earlier mapping.
			For i = 1 To nGaijiCodeCount
				If uGaijiCode(i).CharacterCode = code Then
					uGaijiCode(i).GaijiNo = gaiji
					b = True
				End If
			Next
			If Not b Then
				nGaijiCodeCount += 1
				ReDim Preserve uGaijiCode(nGaijiCodeCount)
				With uGaijiCode(nGaijiCodeCount)
					.CharacterCode = code
					.GaijiNo = gaiji
				End With
			End If
		Next
		Return nGaijiCodeCount
	End Function

	Public Function CheckGaijiCode(ByVal nCode As Integer) As Integer
		Dim i As Integer
		For i = 1 To nGaijiCodeCount
			If uGaijiCode(i).CharacterCode = nCode Then
				Return uGaijiCode(i).GaijiNo
			End If
		Next
		' 0 points at the empty slot 0 of oGaiji, so GetGaiji returns "" for unmapped codes.
		Return 0
	End Function

	Public Function GetGaiji(ByVal nCode As Integer) As String
		If oGaiji(CheckGaijiCode(nCode)) Is Nothing Then
			Return ""
		End If
		With oGaiji(CheckGaijiCode(nCode))
			' Substitute text wins over the generated name; output switched off gives "".
			If .bOutput Then
				If oGaiji(CheckGaijiCode(nCode)).Text = "" Then
					Return oGaiji(CheckGaijiCode(nCode)).Name
				Else
					Return oGaiji(CheckGaijiCode(nCode)).Text
				End If
			Else
				Return ""
			End If
		End With
	End Function

	Public Sub LoadGaiji()
		Dim i As Integer
		Dim num As Integer
		Dim file As String
		Dim aText() As String
		Dim aGaiji() As String
		Try
			oIniGaiji = New cIni(GetAppPath() & "\Gaiji\cc_gaiji.ini")
			With oIniGaiji
				.Section = "外字代用字"
				' Each key string is split at "=" into the hash and the substitute text.
				aGaiji = .GetKeys
				If aGaiji Is Nothing Then Exit Sub '外字がない
				num = UBound(aGaiji)
				' Switched before the loop so GetIniString reads the output flags from this
				' section.
				.Section = "外字出力"

				For i = 0 To num '外字の数だけ
					aText = Split(aGaiji(i), "=")
					nGaijiCount += 1
					ReDim Preserve oGaiji(nGaijiCount)
					oGaiji(nGaijiCount) = New clsGaiji
					With oGaiji(nGaijiCount)
						.Hash = aText(0)
						.Text = aText(1)
						file = GetAppPath() & "\Gaiji\" & .Hash & ".GIF"
						If IO.File.Exists(file) Then
							' Copied into a fresh bitmap so the kept image no longer depends on
							' the MemoryStream.
							Dim pic1 As New Bitmap(New MemoryStream(IO.File.ReadAllBytes(file)))
							Dim pic2 As New Bitmap(pic1.Width, pic1.Height)
							Dim g As Graphics = Graphics.FromImage(pic2)
							g.DrawImage(pic1, 0, 0, pic1.Width, pic1.Height)
							g.Dispose() : pic1.Dispose()
							.pic = pic2
						End If
						.bOutput = Val(oIniGaiji.GetIniString(.Hash)) <> 0
					End With
				Next
			End With
		Catch ex As Exception
			MsgBox(ex.ToString, MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Sub SaveGaiji()
		Dim i As Integer
		Try
			With oIniGaiji
				For i = 1 To nGaijiCount
					.SetIniString("外字代用字", oGaiji(i).Hash, oGaiji(i).Text)
					' CInt(True) is -1, so flags are saved as -1 or 0, and LoadGaiji reads any
					' nonzero value as on; oIniGaiji must first be created by LoadGaiji.
					.SetIniString("外字出力", oGaiji(i).Hash, CStr(CInt(oGaiji(i).bOutput)))
				Next
			End With
		Catch ex As Exception
			MsgBox(ex.ToString, MsgBoxStyle.Critical)
		End Try
	End Sub
End Module

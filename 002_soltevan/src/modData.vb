Option Explicit On

''' <summary>
''' Parses a file of fixed-size packets into data units held in the shared oDataUnit array, whose
''' slot 0 stays empty so units sit at 1..N. GetDataUnit clears the array, reads one packet of
''' mod字幕抽出.nBytes at a time, and for each unit found calls AddDataUnit and feeds its bytes to
''' AddByte, following a unit across packets while refreshing the progress bar.
''' </summary>
Module modData
	Public oDataUnit(0) As clsDataUnit

	Public Function AddDataUnit() As clsDataUnit
		Dim num As Integer

		num = UBound(oDataUnit)
		num += 1
		ReDim Preserve oDataUnit(num)
		oDataUnit(num) = New clsDataUnit
		Return oDataUnit(num)
	End Function

	'PESからデータユニット１単位を読み込み
	Public Function GetDataUnit(ByRef br As IO.FileStream, ByVal ProgressBar As System.Windows.Forms.ProgressBar, ByVal sbp As System.Windows.Forms.StatusBarPanel) As Boolean
		Dim i As Integer
		Dim total As Integer
		Dim n As Long
		Dim num As Long
		Dim skip As Integer
		Dim current As Integer
		Dim skip_length As Integer
		Dim data_group_id As Byte
		Dim buffer() As Byte
		Dim p As Integer
		Dim oDU As clsDataUnit
		Dim size As Integer
		Dim length As Integer
		Dim flag As Byte

		ReDim oDataUnit(0)
		num = br.Length
		ReDim buffer(mod字幕抽出.nBytes)

		Do
			length = br.Read(buffer, 0, mod字幕抽出.nBytes)
			If length = 0 Then
				Exit Do
			End If
			size = 0
			For i = mod字幕抽出.nSyncCol + 6 To mod字幕抽出.nBytes - 7
				' Percent of the file consumed; the bar, status text and DoEvents run only when
				' this whole percent changes.
				current = CInt(n * 100 / num)
				If current <> skip Then
					ProgressBar.Value = current
					sbp.Text = Format(Int(n / 1000), "#,#") & "/" & Format(Int(num / 1000), "#,#KB")
					skip = current

					System.Windows.Forms.Application.DoEvents()
				End If
				data_group_id = buffer(i)
				If data_group_id = &H1F Then
					i += 1
					If i >= mod字幕抽出.nBytes Then Exit For

					data_group_id = buffer(i)
					If data_group_id = &H20 Or data_group_id = &H30 Then
						oDU = AddDataUnit()
						oDU.data_unit_parameter = data_group_id
						i += 1
						' Three-byte big-endian size, e.g. 00 01 2C gives 300 bytes to collect.
						size = CInt(buffer(i) * 256 * 256 + buffer(i + 1) * 256 + buffer(i + 2))
						oDU.data_unit_size_max = size
						i += 3
						p = i
						' While the unit runs past this packet, copy the rest of it and read the
						' next; n+p is the byte's offset in the file.
						Do Until size <= mod字幕抽出.nBytes - 2 - p '途中 or 最後

							If b強制終了 = True Then
								End
							End If
							ProgressBar.Value = current
							sbp.Text = Format(Int(n / 1000), "#,#") & "/" & Format(Int(num / 1000), "#,#KB")

							System.Windows.Forms.Application.DoEvents()
							'途中ならmod字幕抽出.nBytesすべて
							'最後なら船頭
							total = mod字幕抽出.nBytes - p
							oDU.AddByte(buffer, p, total, n + p)
							size -= total
							n += mod字幕抽出.nBytes
							'次のPESパケットへ
							length = br.Read(buffer, 0, mod字幕抽出.nBytes)
							If length = 0 Then
								' End of file inside a unit returns False; a clean end returns
								' True.
								Exit Function
							End If
							'ペイロードユニット開始インジケータ
							flag = CByte(Int(buffer(mod字幕抽出.nSyncCol + 3) / 16) Mod 64)
							Select Case flag
								Case 1 '前はなかった
									skip_length = 0
									p = mod字幕抽出.nSyncCol + 4
								Case 3 'ポインター
									skip_length = buffer(mod字幕抽出.nSyncCol + 4)
									p = mod字幕抽出.nSyncCol + 5 + skip_length
							End Select
						Loop
						oDU.AddByte(buffer, p, size, n + p)
						' Resume scanning just past the unit, since Next adds one.
						i = p + size - 1
					Else
						'字幕データグループじゃない
					End If
				End If
			Next
			n += mod字幕抽出.nBytes
		Loop
		Return True
	End Function
End Module

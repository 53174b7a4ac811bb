' Provides file helpers for the BDAV folder layout and for CSV data. GetPlayListFile and
' GetStreamFiles find sibling PLAYLIST and STREAM entries. GetPlayListNo turns a playlist file
' into a four-digit number through the info.bdav cache in common. Export writes a DataGrid's table
' as quoted Shift_JIS CSV. Import passes LoadCsvFile's decoded text to CsvToArrayList1, which
' splits rows and fields with regular expressions and uses CountString to rejoin rows broken
' inside quotes.
Option Strict Off
Option Explicit On 
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text

Friend Module modFile
    ''' <summary>
    ''' Appends into the caller's list, adding each folder's own matches before recursing into its
    ''' subfolders. Exceptions are swallowed, so a folder whose listing fails adds nothing further,
    ''' while sibling folders at the caller's level are still searched.
    ''' </summary>
    Public Sub GetAllFiles(ByVal folder As String, ByVal searchPattern As String, ByRef files As System.Collections.ArrayList)
        Dim fname As String
        Dim findfiles As String()

        Try
            findfiles = Directory.GetFiles(folder, searchPattern)
            files.AddRange(findfiles)
            For Each fname In Directory.GetDirectories(folder)
                GetAllFiles(fname, searchPattern, files)
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetPlayListFile(ByVal sFile As String) As String
        Dim sPls As String

        sPls = GetOtherFile(sFile, True)

        ' A missing source gives Nothing from GetOtherFile, which fails this test too, so the
        ' result is either an existing .rpls path or an empty string.
        If File.Exists(sPls) = True Then
            GetPlayListFile = sPls
        Else
            GetPlayListFile = ""
        End If
    End Function

    ''' <summary>
    ''' Lists files in the STREAM folder beside the file's own folder whose names start with
    ''' sFileName, so 01234 becomes the pattern 01234*.*. Returns Nothing when the file or that
    ''' folder is missing.
    ''' </summary>
    Public Function GetStreamFiles(ByVal sFile As String, Optional ByVal sFileName As String = "") As String()
        Dim sDir As String
        Dim sStreamDir As String

        If File.Exists(sFile) = False Then
            Exit Function
        End If

        sDir = System.IO.Path.GetDirectoryName(sFile)
        sDir = System.IO.Path.GetDirectoryName(sDir)

        sStreamDir = sDir & "\STREAM\"
        sFileName = sFileName & "*.*"

        If Directory.Exists(sStreamDir) Then
            Dim files() As String
            files = Directory.GetFiles(sStreamDir, sFileName)
            GetStreamFiles = files
        End If
    End Function

    ''' <summary>
    ''' Returns the cache slot of the sibling info.bdav and the file's position in its playlist,
    ''' each as two digits: slot 1 and third entry give 0103. Any missing file, failed parse or
    ''' unmatched name gives 0000, and an exception shows a message and returns Nothing.
    ''' </summary>
    Public Function GetPlayListNo(ByVal sFile As String) As String
        Dim sDir As String
        Dim sPlayListFile As String
        Dim nLen As Integer
        Dim nInfo As Integer
        Dim nPls As Integer
        Dim sPlayList As String

        Dim sInfoBdav As String
        Dim uInfo As info_bdav

        Try
            If File.Exists(sFile) = False Then GetPlayListNo = "0000" : Exit Function

            sDir = System.IO.Path.GetDirectoryName(sFile)
            sDir = System.IO.Path.GetDirectoryName(sDir)

            sPlayListFile = System.IO.Path.GetFileName(sFile)

            sInfoBdav = sDir & "\" & "info.bdav"

            If File.Exists(sInfoBdav) = False Then GetPlayListNo = "0000" : Exit Function

            nInfo = GetInfoBdavNo(sDir & "\" & "info.bdav")

            uInfo = uInfoBdav(nInfo)

            ' A failed parse leaves the cached entry with no Path and no playlist array.
            If uInfo.Path = "" Then GetPlayListNo = "0000" : Exit Function

            nLen = UBound(uInfo.PlayList)

            For nPls = 1 To nLen

                If StrComp(uInfo.PlayList(nPls), sPlayListFile, CompareMethod.Text) = 0 Then

                    sPlayList = Format(nInfo, "00") & Format(nPls, "00")
                    GetPlayListNo = sPlayList

                    Exit Function
                End If
            Next

            GetPlayListNo = "0000"

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Writes the header from column captions, then each row of the DataSource's DefaultView, so
    ''' the view's sort and filter decide order and content. Only columns 0 to Count-2 are written,
    ''' so the last column never reaches the file. Returns True only after the writer closes.
    ''' </summary>
    Public Function SaveCsvFile(ByVal DataGrid1 As System.Windows.Forms.DataGrid, ByVal sFile As String) As Boolean
        Dim objDt As System.Data.DataTable
        Dim stWriter As StreamWriter

        Dim recordData As String
        Dim fieldData As String
        Dim endPosition As Integer

        Dim encod As System.Text.Encoding

        Try
            SaveCsvFile = False
            objDt = CType(DataGrid1.DataSource, System.Data.DataTable)

            encod = System.Text.Encoding.GetEncoding("Shift_JIS")
            stWriter = New StreamWriter(sFile, False, encod)

            endPosition = objDt.Columns.Count

            Dim columnCount As Integer

            For columnCount = 0 To endPosition - 2
                fieldData = objDt.Columns(columnCount).Caption
                ' A field is quoted when it holds a quote, comma, CR or LF, or starts or ends with
                ' a space or tab. Inner quotes are doubled, so a"b becomes "a""b".
                If ((fieldData.IndexOf(""""c) > -1) _
                            OrElse (fieldData.IndexOf(","c) > -1) _
                            OrElse (fieldData.IndexOf(ControlChars.Cr) > -1) _
                            OrElse (fieldData.IndexOf(ControlChars.Lf) > -1) _
                            OrElse (fieldData.StartsWith(" ") = True) _
                            OrElse (fieldData.StartsWith(ControlChars.Tab) = True) _
                            OrElse (fieldData.EndsWith(" ") = True) _
                            OrElse (fieldData.EndsWith(ControlChars.Tab) = True)) Then

                    If (fieldData.IndexOf(""""c) > -1) Then
                        fieldData = fieldData.Replace(CStr(""""), """""")
                    End If

                    fieldData = """" & fieldData & """"

                End If

                stWriter.Write(fieldData)

                ' Commas go only between fields, none after the last written column.
                If endPosition - 2 > columnCount Then
                    stWriter.Write(","c)
                End If
            Next

            stWriter.Write(ControlChars.CrLf)

            Dim recordCount As Integer
            For recordCount = 0 To CInt(DataGrid1.DataSource.DefaultView.Count() - 1)
                Dim rowData As DataRow = CType(DataGrid1.DataSource.DefaultView.Item(recordCount).Row, DataRow)

                For columnCount = 0 To endPosition - 2

                    recordData = rowData(columnCount).ToString()

                    If ((recordData.IndexOf(""""c) > -1) _
                                OrElse (recordData.IndexOf(","c) > -1) _
                                OrElse (recordData.IndexOf(ControlChars.Cr) > -1) _
                                OrElse (recordData.IndexOf(ControlChars.Lf) > -1) _
                                OrElse (recordData.StartsWith(" ") = True) _
                                OrElse (recordData.StartsWith(ControlChars.Tab) = True) _
                                OrElse (recordData.EndsWith(" ") = True) _
                                OrElse (recordData.EndsWith(ControlChars.Tab) = True)) Then

                        If (recordData.IndexOf(""""c) > -1) Then
                            recordData = recordData.Replace(CStr(""""), """""")
                        End If

                        recordData = """" & recordData & """"
                    End If
                    stWriter.Write(recordData)

                    If endPosition - 2 > columnCount Then
                        stWriter.Write(","c)
                    End If
                Next
                stWriter.Write(ControlChars.CrLf)
            Next

            stWriter.Close()
            SaveCsvFile = True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Function

    ''' <summary>
    ''' Files of 1 MiB or more and empty files return Nothing; otherwise the whole file is read at
    ''' once, decoded as Shift_JIS and parsed.
    ''' </summary>
    Public Function LoadCsvFile(ByVal sFile As String) As System.Collections.ArrayList
        Dim reader As FileStream
        Try

            reader = New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            If reader.Length >= 1024 * 1024 Then
                reader.Close()
                LoadCsvFile = Nothing
                Exit Function
            End If
            Dim byteData(CInt(reader.Length) - 1) As Byte
            Dim rc As Integer = reader.Read(byteData, 0, CInt(reader.Length))
            If rc <= 0 Then
                reader.Close()
                LoadCsvFile = Nothing
                Exit Function
            End If
            Dim csvText As String = System.Text.Encoding.GetEncoding(文字コード.シフトJIS).GetString(byteData)
            reader.Close()
            LoadCsvFile = CsvToArrayList1(csvText)

        Catch ex As Exception
            If Not reader Is Nothing Then
                reader.Close()
            End If
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    Public Function CsvToArrayList1(ByVal csvText As String) As System.Collections.ArrayList
        Dim output As New ArrayList()

        '改行または行末まで取得する正規表現
        Dim rRow As New Regex("^.*(?:\n|$)", RegexOptions.Multiline)
        '次の(項目あり、または空のみ)項目区切りのカンマまでを取得する正規表現
        Dim rCol As New Regex("\s*(""(?:[^""]|"""")*""|[^,]*)\s*,")

        '行の取得
        Dim mRow As Match = rRow.Match(csvText.Trim(ControlChars.Cr, ControlChars.Lf))
        ' Multiline ^ makes each match one line including its newline, and trimming CR and LF off
        ' the whole text first keeps trailing blank lines from becoming rows.
        Do While mRow.Success
            '行データの取得
            Dim row As String = mRow.Value
            'ダブルクォーテーションの数が奇数なら次の行を連結してみる
            Do While CountString(row, """") Mod 2 = 1
                mRow = mRow.NextMatch
                '連結できなければnullを返して終わり
                If Not mRow.Success Then
                    Return Nothing
                End If
                row &= mRow.Value
            Loop
            '行の終わりの連続改行は削除
            row = row.TrimEnd(ControlChars.Cr, ControlChars.Lf)
            '列の終わりのカンマを確実につけておく
            row &= ","

            '1行分の列データ用インスタンスの生成
            Dim colData As New ArrayList()

            '項目区切りのカンマまでのデータの取得
            Dim mCol As Match = rCol.Match(row)
            ' The comma added above ends every field, the last included, with the comma rCol
            ' requires: a,"b,c" becomes a,"b,c", and yields a and b,c.
            Do While (mCol.Success)
                '1項目データの取得
                Dim col As String = mCol.Groups(1).Value.Trim()
                ' Unquoting happens after Trim, so spaces around a quoted field are dropped while
                ' spaces inside the quotes are kept.
                If col.StartsWith("""") And col.EndsWith("""") Then
                    '両端がダブルクォーテーションの場合は消す
                    col = col.Substring(1, col.Length - 2)
                    'パックされたダブルクォーテーションを元に戻す
                    col = col.Replace("""""", """")
                End If
                '1項目データの出力
                colData.Add(col)
                '次の項目
                mCol = mCol.NextMatch()
            Loop

            colData.TrimToSize()
            '1行分の列データを格納する
            output.Add(colData)

            mRow = mRow.NextMatch()
        Loop
        output.TrimToSize()
        Return output
    End Function

    '文字列strInput内にstrFindが含まれる数を返す
    '指定した文字の含まれる数を返す関数
    Public Function CountString(ByVal strInput As String, ByVal strFind As String) As Integer
        Dim nCnt As Integer = 0
        Dim i As Integer = strInput.IndexOf(strFind)
        ' The search restarts one character after each hit, so overlapping matches of a longer
        ' strFind are each counted; for a single quote character the result is simply the number
        ' of quotes.
        Do While i > -1
            nCnt += 1
            i = strInput.IndexOf(strFind, i + 1)
        Loop
        Return nCnt
    End Function

    ''' <summary>
    ''' True only for a non-blank, rooted path to an existing file: a relative name such as rec.ts
    ''' returns False, and any exception also gives False.
    ''' </summary>
    Public Function CheckFile(ByVal sFile As String) As Boolean
        Try
            If Trim(sFile) = "" Then
                CheckFile = False
                Exit Function
            End If
            If Path.IsPathRooted(sFile) = False Then
                CheckFile = False
                Exit Function
            End If
            If File.Exists(sFile) = False Then
                CheckFile = False
                Exit Function
            End If
            CheckFile = True
        Catch ex As Exception
            CheckFile = False
        End Try
    End Function

End Module

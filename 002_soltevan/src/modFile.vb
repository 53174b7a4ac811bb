Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Gathers file and folder paths around a selected file and reads and writes CSV tables.
''' GetAllFiles walks folders recursively, while GetStreamFiles and GetPlayListNo both step two
''' folders up from a file to find a STREAM folder or an info.bdav index. SaveCsvFile writes a
''' DataGrid's table as Shift_JIS CSV, and LoadCsvFile reads such a file back through
''' CsvToArrayList1, which uses CountString to rejoin quoted fields that span lines. CheckFile
''' accepts only an absolute path to an existing file.
''' </summary>
Module modFile

    Public Sub GetAllFiles(ByVal folder As String, ByVal searchPattern As String, ByRef files As System.Collections.ArrayList)
        ' An exception is caught at the level where it happens, so an unreadable subfolder stops
        ' only its own subtree while sibling folders are still searched.
        Try
            '指定したフォルダの中にあるファイルを追加する
            Dim fs As String() = _
                System.IO.Directory.GetFiles(folder, searchPattern)
            files.AddRange(fs)

            'サブフォルダも調べる
            Dim ds As String() = System.IO.Directory.GetDirectories(folder)
            Dim d As String
            For Each d In ds
                'フォルダがあればそのフォルダを引数にして再帰的に呼び出す
                GetAllFiles(d, searchPattern, files)
            Next d
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetPlayListFile(ByVal sFile As String) As String
        Dim sPlayList As String
        ' GetOtherFile decides the candidate path; an empty string means no playlist file exists.
        sPlayList = GetOtherFile(sFile, True)
        If IO.File.Exists(sPlayList) Then
            Return sPlayList
        End If
        Return ""
    End Function

    Public Function GetStreamFiles(ByVal sFile As String, Optional ByVal sFileName As String = "") As String()
        If IO.File.Exists(sFile) Then
            ' Two levels up from the file, e.g. D:\A\B\c.x gives D:\A\STREAM\; a missing file or
            ' folder makes the function return Nothing.
            Dim sStream As String = IO.Path.GetDirectoryName(sFile)
            sStream = IO.Path.GetDirectoryName(sStream)
            sStream = sStream & "\STREAM\"
            Dim files As String
            ' Lists only files whose names start with sFileName; an empty prefix returns every
            ' file.
            files = sFileName & "*.*"
            If IO.Directory.Exists(sStream) Then
                Dim sa As String() = Directory.GetFiles(sStream, files)
                Return sa
            End If
        End If
    End Function

    Public Function GetPlayListNo(ByVal sFile As String) As String
        Try
            Dim sPlayList As String
            Dim sPath As String = ""
            Dim sName As String = ""
            Dim sInfo As String = ""
            Dim nInfo As Integer
            Dim uInfo As info_bdav
            If Not IO.File.Exists(sFile) Then Return "0000"
            sPath = IO.Path.GetDirectoryName(sFile)
            sPath = IO.Path.GetDirectoryName(sPath)
            sName = IO.Path.GetFileName(sFile)

            sPlayList = sPath & "\info.bdav"
            If IO.File.Exists(sPlayList) Then
                ' The result is the index number of the info.bdav entry plus the file's 1-based
                ' position in its playlist, each as two digits, e.g. entry 3 and position 12 give
                ' "0312"; "0000" means not found, and an exception returns Nothing after the
                ' message box.
                nInfo = GetInfoBdavNo(sPath & "\info.bdav")
                uInfo = uInfoBdav(nInfo)
                If uInfo.Path = "" Then Return "0000"
                For i As Integer = 1 To UBound(uInfo.PlayList)
                    ' Text comparison, so file names match regardless of letter case.
                    If StrComp(uInfo.PlayList(i), sName, CompareMethod.Text) = 0 Then
                        sInfo = Format(CDbl(nInfo), "00") & Format(CDbl(i), "00")
                        Return sInfo
                    End If
                Next
                Return "0000"
            End If
            Return "0000"
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

#Region " CSV "
    Public Function SaveCsvFile(ByVal DataGrid1 As System.Windows.Forms.DataGrid, ByVal sFile As String) As Boolean
        Try
            SaveCsvFile = False
            Dim dt As DataTable = CType(DataGrid1.DataSource, DataTable)
            Dim FilePath As String = sFile
            Dim enc As Encoding = _
                System.Text.Encoding.GetEncoding("Shift_JIS")
            Dim sw As New StreamWriter(FilePath, False, enc)

            Dim ColumnCount As Integer = dt.Columns.Count
            '列ヘッダのCSVファイル書き込み部
            For i As Integer = 0 To ColumnCount - 2 '1列目はチェックボックスだから
                Dim TextBoxData As String
                TextBoxData = dt.Columns(i).Caption
                ' A field is quoted when it holds a quote, comma or line break, or starts or ends
                ' with a space or tab; inner quotes are doubled, so a"b is written as "a""b".
                If TextBoxData.IndexOf(""""c) > -1 OrElse _
                        TextBoxData.IndexOf(","c) > -1 OrElse _
                        TextBoxData.IndexOf(ControlChars.Cr) > -1 OrElse _
                        TextBoxData.IndexOf(ControlChars.Lf) > -1 OrElse _
                        TextBoxData.StartsWith(" ") OrElse _
                        TextBoxData.StartsWith(ControlChars.Tab) OrElse _
                        TextBoxData.EndsWith(" ") OrElse _
                        TextBoxData.EndsWith(ControlChars.Tab) Then
                    If TextBoxData.IndexOf(""""c) > -1 Then
                        TextBoxData = _
                            TextBoxData.Replace("""", """""")
                    End If
                    TextBoxData = """" & TextBoxData & """"
                End If

                sw.Write(TextBoxData) '書き込む

                ' A comma goes only between fields, never after the last written column.
                If ColumnCount - 2 > i Then
                    sw.Write(","c) '区切り文字を書き込む
                End If
            Next
            '改行
            sw.Write(ControlChars.CrLf)
            'データ部
            For i As Integer = 0 To CInt(DataGrid1.DataSource.DefaultView.Count - 1)
                Dim dr As DataRow = DataGrid1.DataSource.DefaultView.Item(i).Row
                Dim TextBoxData As String
                For j As Integer = 0 To ColumnCount - 2

                    TextBoxData = dr.Item(j).ToString
                    If TextBoxData.IndexOf(""""c) > -1 OrElse _
                            TextBoxData.IndexOf(","c) > -1 OrElse _
                            TextBoxData.IndexOf(ControlChars.Cr) > -1 OrElse _
                            TextBoxData.IndexOf(ControlChars.Lf) > -1 OrElse _
                            TextBoxData.StartsWith(" ") OrElse _
                            TextBoxData.StartsWith(ControlChars.Tab) OrElse _
                            TextBoxData.EndsWith(" ") OrElse _
                            TextBoxData.EndsWith(ControlChars.Tab) Then
                        If TextBoxData.IndexOf(""""c) > -1 Then
                            TextBoxData = _
                                TextBoxData.Replace("""", """""")
                        End If
                        TextBoxData = """" & TextBoxData & """"
                    End If

                    sw.Write(TextBoxData) '書き込む

                    If ColumnCount - 2 > j Then
                        sw.Write(","c) '区切り文字を書き込む
                    End If
                Next
                '改行
                sw.Write(ControlChars.CrLf)
            Next

            sw.Close()
            SaveCsvFile = True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    Public Function LoadCsvFile(ByVal sFile As String) As System.Collections.ArrayList
        Dim fs As System.IO.FileStream
        Try
            fs = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
            ' Files of 1 MiB (1,048,576 bytes) or more are rejected with Nothing, as is a file
            ' that yields no bytes.
            If fs.Length >= 1024 * 1024 Then 'max 1M
                fs.Close()
                Return Nothing
            End If
            Dim data(0 To fs.Length - 1) As Byte
            Dim pos As Integer = fs.Read(data, 0, CInt(fs.Length))
            If pos <= 0 Then
                fs.Close()
                Return Nothing
            End If

            ' Code page 932 matches the Shift_JIS encoding SaveCsvFile writes with.
            Dim txt As String = (System.Text.Encoding.GetEncoding(932)).GetString(data)
            fs.Close()
            Return CsvToArrayList1(txt)

        Catch ex As Exception
            If fs Is Nothing = False Then fs.Close()
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Returns an ArrayList of rows, each an ArrayList of field strings, or Nothing when the text
    ''' ends inside an open quote.
    ''' </summary>
    Public Function CsvToArrayList1(ByVal csvText As String) As System.Collections.ArrayList

        '先頭および末尾の改行を削除
        csvText = csvText.Trim(ControlChars.Cr, ControlChars.Lf)

        'ArrayListの作成
        Dim csvArray As New System.Collections.ArrayList()

        'CSVの1行を正規表現で取り出すためのオブジェクトを作成
        '.は改行以外の任意の一文字を表す
        '$は行末を表すが、
        'Multilineオプションがないときは文字列全体の末尾を表す
        Dim regLine As New System.Text.RegularExpressions.Regex( _
            "^.*(?:\n|$)", _
            System.Text.RegularExpressions.RegexOptions.Multiline)
        'CSVの1つのデータを取り出すためのオブジェクトを作成
        Dim regData As New System.Text.RegularExpressions.Regex( _
            "\s*(""(?:[^""]|"""")*""|[^,]*)\s*,")
        'CSVの行を取り出す
        Dim mLine As System.Text.RegularExpressions.Match = regLine.Match(csvText)
        ' Each regLine match is one physical line including its trailing newline; with CRLF text
        ' the Cr is part of the match and is trimmed below.
        While mLine.Success
            Dim line As String = mLine.Value

            'フィールドが"で囲まれていて、
            'かつ最後が"で終わっていない時（複数行の時）は次の行と結合
            While CountString(line, """") Mod 2 = 1
                mLine = mLine.NextMatch()
                If Not mLine.Success Then
                    Return Nothing '引用符が閉じていないまま終わっている
                End If
                line = line & mLine.Value
            End While

            '行の末尾の改行コードを削除
            line = line.TrimEnd(ControlChars.Cr, ControlChars.Lf)
            '行の終りに「,」を追加（すべての項目を同じ正規表現にするため)
            line = line & ","

            'ArrayListの作成.1行分のデータが入る
            Dim csvRow As New System.Collections.ArrayList()

            'CSVの項目を取り出す
            Dim mData As System.Text.RegularExpressions.Match = regData.Match(line)
            ' With the comma appended, a, "b,c" becomes a, "b,c", and yields the two fields a and
            ' b,c.
            While mData.Success
                'データを取り出す
                Dim data As String = mData.Groups(1).Value

                '文字列の前後のスペースは削除する
                data = data.Trim()

                'データが"で囲まれているときは、"を外す
                If data.StartsWith("""") And data.EndsWith("""") Then
                    data = data.Substring(1, data.Length - 2)
                    '""を"にする
                    data = data.Replace("""""", """")
                End If

                'ArrayListに追加
                csvRow.Add(data)

                'カンマに一致する次の項目を検索する
                mData = mData.NextMatch()
            End While

            '配列が大きければ小さくする
            csvRow.TrimToSize()
            'ArrayListに追加
            csvArray.Add(csvRow)

            'CSVの次の行を検索する
            mLine = mLine.NextMatch()
        End While

        '配列が大きければ小さくする
        csvArray.TrimToSize()

        Return csvArray
    End Function

    ''' <summary>
    ''' Counts matches by moving one character past each hit, so overlapping matches are also
    ''' counted.
    ''' </summary>
    Public Function CountString(ByVal strInput As String, ByVal strFind As String) As Integer
        Dim count As Integer = 0
        Dim pos As Integer = strInput.IndexOf(strFind)
        Do Until pos < 0
            count += 1
            pos = strInput.IndexOf(strFind, pos + 1)
        Loop
        Return count
    End Function

    Public Function CheckFile(ByVal sFile As String) As Boolean
        Try
            ' Blank, relative or nonexistent paths, and any exception while checking, all give
            ' False.
            If Trim(sFile) = "" Then
                Return False
            End If
            If IO.Path.IsPathRooted(sFile) = False Then
                Return False 'フルパスでない場合False
            End If
            If Not IO.File.Exists(sFile) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

End Module

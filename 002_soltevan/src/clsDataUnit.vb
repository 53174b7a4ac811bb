Option Explicit On

''' <summary>
''' 字幕データユニット１単位。パケットをまたいで集めたバイトと、各バイトを読んだファイル上の位置を持つ。
''' DRCS のユニット (&amp;H30) は、そのパターンを外字に登録して文字符号ごとの外字番号を返す。
''' </summary>
Public Class clsDataUnit
    Public data_unit_parameter As Byte
    Public data_unit_size_max As Integer
    ''' <summary>
    ''' Count of bytes appended so far; AddByte writes the next byte at this index.
    ''' </summary>
    Public data_unit_size As Integer
    Public ByteArray(-1) As Byte
    Public AddressArray(-1) As Integer

    Private uDRCS As DRCS
    Private nGaijiNo() As Integer

    ''' <summary>
    ''' Appends count bytes from buffer, starting at start, and records address + i as the file
    ''' position of each one. A count of zero or less changes nothing, and both arrays grow by ReDim
    ''' Preserve on every call.
    ''' </summary>
    Public Sub AddByte(ByVal buffer() As Byte, ByVal start As Integer, ByVal count As Integer, ByVal address As Long)
        If count <= 0 Then Exit Sub
        ReDim Preserve ByteArray(data_unit_size + count - 1)
        ReDim Preserve AddressArray(data_unit_size + count - 1)
        For i As Integer = 0 To count - 1
            ByteArray(data_unit_size + i) = buffer(start + i)
            AddressArray(data_unit_size + i) = CInt(address + i)
        Next
        data_unit_size += count
    End Sub

    Public ReadOnly Property NumberOfCode() As Integer
        Get
            DecodeDRCS()
            Return uDRCS.NumberOfCode
        End Get
    End Property

    ' DRCS-n の文字符号 &H4n21 などを、GL に呼び出したときの検索キー &HCn21 (終端符号.DRCS_n) にして返す
    Public ReadOnly Property CharacterCode(ByVal j As Integer) As Integer
        Get
            DecodeDRCS()
            Return uDRCS.Pattern(j).CharacterCode Or &H8000
        End Get
    End Property

    Public ReadOnly Property GaijiNo(ByVal j As Integer) As Integer
        Get
            DecodeDRCS()
            Return nGaijiNo(j)
        End Get
    End Property

    Private Sub DecodeDRCS()
        ' nGaijiNo stays Nothing until the first decode, so the pattern is parsed and registered
        ' only once; bytes added after that are not decoded again.
        If nGaijiNo IsNot Nothing Then Exit Sub
        uDRCS = GetDRCS(ByteArray, data_unit_size)
        ' ReDim with NumberOfCode gives one extra slot, so even zero codes leave a non-Nothing
        ' array and the cache check above holds.
        ReDim nGaijiNo(uDRCS.NumberOfCode)
        For j As Integer = 0 To uDRCS.NumberOfCode - 1
            nGaijiNo(j) = CheckPattern(uDRCS.Pattern(j))
        Next
    End Sub
End Class

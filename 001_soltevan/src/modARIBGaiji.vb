' Keeps substitute text and an output flag for each ARIB gaiji code from 9000 to 9494 in uARIB,
' indexed by code minus 9000. ReplaceARIBGaiji uses them to swap [外NNNN] markers in text for the
' substitute. LoadARIBGaiji creates oIniGaiji and fills the table, so it must run before
' SaveARIBGaiji, which writes both sections back through that object.
Option Strict Off
Option Explicit On 
Module modARIBGaiji
    Public Const ARIB_MAX As Integer = 494
    Public Structure ARIB
        Dim Text As String
        Dim Output As Boolean
        Dim Used As Boolean
    End Structure
    Public uARIB(ARIB_MAX) As ARIB

    Public Const WIN_DVD_FONT As String = "DFPGothicP-W5-AribTrB14"
    Public Const WIN_DVD_GAIJI_INI As String = "WinDVD_cc_gaiji.ini"
    Public Const UNICODE_GAIJI_INI As String = "UNICODE_cc_gaiji.ini"
    Public Sub LoadARIBGaijiPLLib()
        If sFontPLLib = WIN_DVD_FONT Then
            LoadARIBGaiji(WIN_DVD_GAIJI_INI)
        Else
            LoadARIBGaiji()
        End If
    End Sub

    Public Sub LoadARIBGaiji(Optional ByVal sFile As String = "cc_gaiji.ini")
        Dim i As Integer, nNo As Integer, nMax As Integer
        Dim aKey() As String, aKey1() As String

        Try
            ' All slots are reset first, so a code absent from the INI keeps empty text with
            ' output on.
            For i = 0 To ARIB_MAX
                uARIB(i).Text = ""
                uARIB(i).Output = True
            Next

            oIniGaiji = New cIni(GetAppPath() & "\Gaiji\" & sFile)
            oIniGaiji.Section = "ARIB外字代用字"

            aKey = oIniGaiji.GetKeys
            If aKey Is Nothing Then Exit Sub

            nMax = UBound(aKey)
            oIniGaiji.Section = "ARIB外字出力"

            For i = 0 To nMax

                aKey1 = Split(aKey(i), "=")

                ' Codes outside 9000 to 9494 are skipped; an entry 9012 with text ★ puts ★ in slot
                ' 12.
                If Val(aKey1(0)) >= 9000 And Val(aKey1(0)) <= 9494 Then
                    nNo = Val(aKey1(0)) - 9000

                    uARIB(nNo).Text = aKey1(1)

                    uARIB(nNo).Output = Not (Val(oIniGaiji.GetIniString(aKey1(0))) = 0)

                End If

            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub SaveARIBGaiji()
        Dim i As Integer, sKey As String

        Try
            For i = 0 To ARIB_MAX

                sKey = i + 9000

                oIniGaiji.SetIniString("ARIB外字代用字", sKey, uARIB(i).Text)
                ' CInt(True) is -1, which the loader reads back as output on, since only 0 turns
                ' it off.
                oIniGaiji.SetIniString("ARIB外字出力", sKey, CInt(uARIB(i).Output))

            Next
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Function ReplaceARIBGaiji(ByVal sText As String) As String
        Dim i As Integer
        ReplaceARIBGaiji = sText
        For i = 0 To ARIB_MAX
            With uARIB(i)
                ' Only slots with Used and Output set and non-empty text are replaced, so slot 12
                ' turns [外9012] into its text.
                If .Used And .Output = True Then
                    If Not .Text = "" Then
                        ReplaceARIBGaiji = Replace(ReplaceARIBGaiji, "[外" & i + 9000 & "]", .Text)
                    End If
                End If
            End With
        Next
    End Function

End Module

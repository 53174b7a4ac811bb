' Shows a file or URL in an embedded web browser as a subtitle window and manages its frame,
' transparency and position. Reload and the browser's Enter event navigate to sFile, then
' SetWinState applies the display state in nWinState and calls SetWinPos, which docks and sizes
' the form against the primary screen using the page's scroll height. SetWinState writes the two
' view flags back, so Reload can rebuild the same state. Load and Closing restore and save the
' bounds.
Option Strict Off
Option Explicit On 

Imports System.ComponentModel
Imports AxSHDocVw
Imports mshtml
Imports SHDocVw

Public Class frmJimaku

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Public sFile As String
    Public oFgColor As System.Drawing.Color
    ''' <summary>
    ''' Set from the document's bgColor in states 2 and 3 and used as the form's TransparencyKey.
    ''' </summary>
    Public oBgColor As System.Drawing.Color
    ''' <summary>
    ''' Display state 0 to 3: 0 framed, 1 frameless, 2 transparent frameless, 3 transparent framed;
    ''' btnMenu cycles through them.
    ''' </summary>
    Public nWinState As Integer
    Public bWinState As Boolean

    Public Sub Reload()
        Try
            If CheckFile(sFile) OrElse InStr(sFile, "://") <> 0 Then
                AxWebBrowser1.Navigate(sFile)
            Else
                bWinState = True
                AxWebBrowser1.Navigate("about:blank")
            End If

            ' Flags map back to states: transparent and frameless gives 2, transparent with frame
            ' gives 3, mirroring what SetWinState stores.
            If b字幕ビュー背景透明化 Then
                If b字幕ビューフレーム非表示 Then
                    nWinState = 2
                Else
                    nWinState = 3
                End If
            Else
                If b字幕ビューフレーム非表示 Then
                    nWinState = 1
                Else
                    nWinState = 0
                End If

            End If

            SetWinState()

        Catch ex As Exception

        End Try
    End Sub

#Region "Events"
    ''' <summary>
    ''' Navigates again each time the browser control gains focus, then reapplies the current state.
    ''' </summary>
    Private Sub AxWebBrowser1_Enter( _
                    ByVal sender As Object, _
                    ByVal e As System.EventArgs) _
                    Handles AxWebBrowser1.Enter

        Try
            If CheckFile(sFile) OrElse InStr(sFile, "://") <> 0 Then
                bWinState = True
                AxWebBrowser1.Navigate(sFile)
            Else
                bWinState = True
                AxWebBrowser1.Navigate("about:blank")
            End If

            SetWinState()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' In 実況モード the body is scrolled to the bottom after each download by setting scrollTop to
    ''' scrollHeight; errors such as a missing body are ignored.
    ''' </summary>
    Private Sub AxWebBrowser1_DownloadComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxWebBrowser1.DownloadComplete
        Try
            Me.AxWebBrowser1.Refresh()
            Dim doc As IHTMLDocument = AxWebBrowser1.Document
            Dim EL As IHTMLElement2 = CType(doc.body, IHTMLElement2)

            If b実況モード Then
                EL.scrollTop = EL.scrollHeight
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The fourth ExecWB argument receives the current zoom level, which is returned; -1 is
    ''' returned if the call or conversion fails.
    ''' </summary>
    Public Function GetFontSize(ByVal ctrl As AxSHDocVw.AxWebBrowser) As Integer
        Dim pOut, pIn As Object
        pOut = New Object
        pIn = New Object
        Try
            ctrl.ExecWB(OLECMDID.OLECMDID_ZOOM, OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, _
                        pOut, pIn)
            GetFontSize = CInt(pIn)
        Catch ex As Exception
            GetFontSize = -1
        End Try
    End Function

    Public Sub SetFontSize(ByVal ctrl As AxSHDocVw.AxWebBrowser, ByVal fontSize As Integer)
        Dim pIn, pOut As Object
        pIn = fontSize
        pOut = New Object
        ctrl.ExecWB(OLECMDID.OLECMDID_ZOOM, OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, pIn, pOut)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        ' Cycles 0, 1, 2, 3 and back to 0.
        nWinState += 1
        If nWinState > 3 Then
            nWinState = 0
        End If
        SetWinState()
    End Sub

    Public Sub SetWinState()
        ' Pending messages are processed before the document is read, because the state cases read
        ' its bgColor and SetWinPos reads its scroll height.
        System.Windows.Forms.Application.DoEvents()
        Dim doc As IHTMLDocument = AxWebBrowser1.Document
        ' Nonzero only when the transparency flag, read before the cases change it, is on and
        ' bHTML and bカラー are not both on; e.g. bHTML on, bカラー off, transparency on gives
        ' CInt(True) = -1, which If treats as true.
        Dim BlackText As Integer = CInt(Not (bHTML And bカラー) And b字幕ビュー背景透明化)
        Select Case nWinState
            Case 0 '通常ビュー
                ' The style is switched only when it differs, with the form hidden during the
                ' change and shown again.
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
                    Me.Visible = False
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                    Me.Visible = True
                End If
                If BlackText Then
                    doc.fgColor = "BLACK"
                End If
                ' Casting Nothing gives an empty Color, which clears any transparency key set by
                ' states 2 and 3.
                Me.TransparencyKey = CType(Nothing, System.Drawing.Color)
                b字幕ビュー背景透明化 = False
                b字幕ビューフレーム非表示 = False
            Case 1 'フレーム非表示ビュー
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow Then
                    Me.Visible = False
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    Me.Visible = True
                End If
                If BlackText Then
                    doc.fgColor = "BLACK"
                End If
                Me.TransparencyKey = CType(Nothing, System.Drawing.Color)
                b字幕ビュー背景透明化 = False
                b字幕ビューフレーム非表示 = True
            Case 2 '背景透明ビュー
                ' Pixels in the page background color become transparent through TransparencyKey;
                ' text turns yellow instead of black in these states.
                oBgColor = System.Drawing.ColorTranslator.FromHtml(CStr(doc.bgColor))
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow Then
                    Me.Visible = False
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    Me.Visible = True
                End If
                If BlackText Then
                    doc.fgColor = "YELLOW"
                End If
                Me.TransparencyKey = oBgColor
                b字幕ビュー背景透明化 = True
                b字幕ビューフレーム非表示 = True
            Case 3 '背景透明＆フレームありビュー
                oBgColor = System.Drawing.ColorTranslator.FromHtml(CStr(doc.bgColor))
                If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
                    Me.Visible = False
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                    Me.Visible = True
                End If
                If BlackText Then
                    doc.fgColor = "YELLOW"
                End If
                Me.TransparencyKey = CType(oBgColor, System.Drawing.Color)
                b字幕ビュー背景透明化 = True
                b字幕ビューフレーム非表示 = False
        End Select
        ' Runs after the border change because SetWinPos measures the non-client height from
        ' Height minus ClientSize.Height.
        SetWinPos()
    End Sub

    Public Sub SetWinPos()
        Dim yDesktop As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Dim xDesktop As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width

        Dim m_document As IHTMLDocument = AxWebBrowser1.Document
        Dim doc As IHTMLElement2 = CType(m_document.body, IHTMLElement2)

        Dim xHtml As Integer
        Dim yTop As Integer
        Dim yHei As Integer
        Dim xLeft As Integer
        Dim xWid As Integer
        Dim dif As Integer

        ' Height taken by title bar and borders, e.g. Height 200 with client height 180 gives 20.
        dif = Me.Height - Me.ClientSize.Height

        xHtml = doc.scrollHeight
        If xHtml > yDesktop Then
            xHtml = yDesktop
        End If

        If b字幕ビュードッキング上 Then
            yTop = 0
            If b字幕ビュー高さ自動調整 Then
                yHei = xHtml + dif
            Else
                yHei = Me.Height
            End If
        Else
            yTop = Me.Top
            yHei = Me.Height
        End If
        ' This block decides the final height in every case. Top and bottom docking together fill
        ' the screen height; bottom only with automatic height gives, e.g., screen 1080, page 100,
        ' dif 20: top 960, height 120.
        If b字幕ビュードッキング下 Then
            If b字幕ビュードッキング上 Then
                yTop = 0
                yHei = yDesktop
            Else
                If b字幕ビュー高さ自動調整 Then
                    yTop = yDesktop - xHtml - dif
                    yHei = xHtml + dif
                Else
                    yHei = Me.Height
                    yTop = yDesktop - yHei
                End If
            End If
        Else
            If b字幕ビュー高さ自動調整 Then
                yHei = xHtml + dif
            Else
                yHei = Me.Height
            End If
        End If

        If b字幕ビュードッキング左 Then
            xLeft = 0
        Else
            xLeft = Me.Left
        End If

        ' Left and right docking together span the screen width; right only keeps the width and
        ' right-aligns the form, clamping a negative left to 0 when the form is wider than the
        ' screen.
        If b字幕ビュードッキング右 Then
            If b字幕ビュードッキング左 Then
                xWid = xDesktop
            Else
                xWid = Me.Width
                xLeft = xDesktop - xWid
                If xLeft < 0 Then
                    xLeft = 0
                End If
            End If
        Else
            xWid = Me.Width
        End If

        Me.SetBounds(xLeft, yTop, xWid, yHei)
        ' The browser is made wider than the client area, by a larger amount when this flag is on,
        ' so its right edge lies outside the visible client region.
        If b字幕ビュースクロールバー非教示 Then
            AxWebBrowser1.Width = ClientSize.Width + 21
        Else
            AxWebBrowser1.Width = ClientSize.Width + 4
        End If
        Me.TopMost = b字幕ビュー常に最前面
    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so the saved top is restored unless top docking, or bottom
    ''' docking with automatic height, is on; a saved top past the screen height is moved to screen
    ''' height minus the saved height.
    ''' </summary>
    Private Sub frmJimaku_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not (b字幕ビュードッキング上 Or b字幕ビュードッキング下 And b字幕ビュー高さ自動調整) Then
            Dim yDesktop As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            If n字幕ビューTop > yDesktop Then
                n字幕ビューTop = yDesktop - n字幕ビューHei
            End If
            Me.Top = n字幕ビューTop
        End If

        If Not (b字幕ビュードッキング上 And b字幕ビュードッキング下 Or b字幕ビュー高さ自動調整) And n字幕ビューHei > 0 Then
            Me.Height = n字幕ビューHei
        End If

        If Not b字幕ビュードッキング左 Then
            Dim xDesktop As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            If n字幕ビューLeft > xDesktop Then n字幕ビューLeft = xDesktop - n字幕ビューWid
            Me.Left = n字幕ビューLeft
        End If

        If Not (b字幕ビュードッキング左 And b字幕ビュードッキング右) And n字幕ビューWid > 0 Then
            Me.Width = n字幕ビューWid
        End If

    End Sub

    ''' <summary>
    ''' Saves bounds under the same conditions Load uses to restore them, but without Load's
    ''' positive-size check.
    ''' </summary>
    Private Sub frmJimaku_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If Not (b字幕ビュードッキング上 Or b字幕ビュードッキング下 And b字幕ビュー高さ自動調整) Then
            n字幕ビューTop = Me.Top
        End If

        If Not (b字幕ビュードッキング上 And b字幕ビュードッキング下 Or b字幕ビュー高さ自動調整) Then
            n字幕ビューHei = Me.Height
        End If

        If Not b字幕ビュードッキング左 Then
            n字幕ビューLeft = Me.Left
        End If

        If Not (b字幕ビュードッキング左 And b字幕ビュードッキング右) Then
            n字幕ビューWid = Me.Width
        End If

    End Sub

End Class

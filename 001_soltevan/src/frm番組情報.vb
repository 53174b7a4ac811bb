''' <summary>
''' Shows program information text in one reusable form whose opacity and font come from shared
''' settings variables. Load and SetFont repair out-of-range or empty settings before applying them.
''' Ctrl+wheel over the text box changes the font size, Ctrl+Shift+wheel changes the opacity, and
''' both write the new values back to those shared variables.
''' </summary>
Public Class frm番組情報

    Private Shared _instance As frm番組情報
    ''' <summary>
    ''' Creates a new form whenever none exists or the previous one was closed and disposed.
    ''' </summary>
    Public Shared ReadOnly Property Instance() As frm番組情報
        Get
            If _instance Is Nothing OrElse _instance.IsDisposed Then
                _instance = New frm番組情報
            End If
            Return _instance
        End Get
    End Property

    Private Sub frm番組情報_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFont()

        If n番組情報画面透過度 < 10 Or n番組情報画面透過度 > 100 Then
            n番組情報画面透過度 = 90
        End If
        Me.Opacity = n番組情報画面透過度 / 100
    End Sub

    Public Sub SetFont()
        Dim scFont As Font

        If Trim(sFontPLLib) = "" Then
            sFontPLLib = "MS UI Gothic"
        End If

        Try
            If n番組情報画面FontSize <= 0 Or n番組情報画面FontSize > 100 Then
                n番組情報画面FontSize = 12
            End If
            scFont = New Font(sFontPLLib, n番組情報画面FontSize)
            txt番組情報.Font = scFont
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
            ' Clearing the name makes the next call fall back to MS UI Gothic.
            sFontPLLib = ""
        End Try
    End Sub

    Private Sub txt番組情報_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txt番組情報.MouseWheel
        If (Control.ModifierKeys And Keys.Control) > 0 Then
            If (Control.ModifierKeys And Keys.Shift) > 0 Then
                ' One wheel notch up (Delta 120) lowers opacity by 2 percent, and one notch down
                ' raises it by 2.
                n番組情報画面透過度 = CInt(n番組情報画面透過度 - e.Delta / 60)
                If n番組情報画面透過度 < 10 Then
                    n番組情報画面透過度 = 10
                ElseIf n番組情報画面透過度 > 100 Then
                    n番組情報画面透過度 = 100
                End If
                Me.Opacity = n番組情報画面透過度 / 100
            Else
                ' One notch up shrinks the font by one point, and one notch down enlarges it.
                n番組情報画面FontSize = CInt(n番組情報画面FontSize - e.Delta / 120)
                If n番組情報画面FontSize < 5 Then
                    n番組情報画面FontSize = 5
                ElseIf n番組情報画面FontSize > 50 Then
                    n番組情報画面FontSize = 50
                End If
                SetFont()
            End If
        End If
    End Sub

End Class

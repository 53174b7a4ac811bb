' テスト中に開くモーダルのダイアログ (MsgBox, InputBox) に順に答える。
' 答えはボタンの文字 ("Yes", "No", "Cancel", "OK", "保存") か、ダイアログを受け取って操作する Sub。
' ボタンに無い文字は InputBox に入力して OK を押す。
Public Class Dialogs
    Implements IDisposable

    Private ReadOnly qAnswer As Queue(Of Object)
    Private WithEvents tmr As New Timer With {.Interval = 100}

    Public Sub New(ByVal ParamArray answers As Object())
        qAnswer = New Queue(Of Object)(answers)
        tmr.Start()
    End Sub

    ' 答えていない残りの数
    Public ReadOnly Property Left As Integer
        Get
            Return qAnswer.Count
        End Get
    End Property

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Modal OrElse qAnswer.Count = 0 Then Continue For
            Dim oAnswer = qAnswer.Dequeue()
            If TypeOf oAnswer Is [Delegate] Then CType(oAnswer, [Delegate]).DynamicInvoke(f) : Exit For
            Dim sAnswer As String = oAnswer
            Dim btn = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = sAnswer)
            If btn Is Nothing Then
                f.Controls.OfType(Of TextBox)().First().Text = sAnswer
                btn = f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK")
            End If
            btn.PerformClick()
            Exit For
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class

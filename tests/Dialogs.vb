' テスト中に開くモーダルのダイアログ (MsgBox, InputBox) に順に答える。
' 答えはボタンの文字 ("Yes", "No", "Cancel", "OK", "保存") か、ダイアログを受け取って操作する Sub。
' ボタンに無い文字は InputBox やファイルダイアログに入力して OK (Open, Save) を押す。
Public Class Dialogs
    Implements IDisposable

    ''' <summary>
    ''' Answers are used front to back: a Delegate entry is invoked with the dialog form, and any
    ''' other entry is used as a String.
    ''' </summary>
    Private ReadOnly qAnswer As Queue(Of Object)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so polling continues while a modal dialog's
    ''' message loop runs.
    ''' </summary>
    Private WithEvents tmr As New Timer With {.Interval = 100}
    ''' <summary>
    ''' Holds the time the current unanswerable dialog was first seen; Nothing means no wait is
    ''' under way.
    ''' </summary>
    Private dtWait As Date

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

    ''' <summary>
    ''' Answers at most one modal form per tick, and does nothing once the queue is empty.
    ''' </summary>
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms
            If Not f.Modal OrElse qAnswer.Count = 0 Then Continue For
            Dim oAnswer = qAnswer.Peek()
            If TypeOf oAnswer Is [Delegate] Then
                qAnswer.Dequeue()
                CType(oAnswer, [Delegate]).DynamicInvoke(f)
                Exit For
            End If
            Dim sAnswer As String = oAnswer
            Dim btn = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = sAnswer)
            If btn Is Nothing Then
                ' InputBox の入力欄か、ファイルダイアログのファイル名欄
                Dim box As Control = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                ' Only editable combo boxes qualify, because a DropDownList cannot take typed
                ' text.
                If box Is Nothing Then box = f.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
                ' ボタンがまだ並んでいなければ次の Tick で答える。5 秒たっても答えられないダイアログは閉じる (Left が残る)
                If box Is Nothing Then
                    If dtWait = Nothing Then dtWait = Now
                    ' Closing does not dequeue, so the same answer is tried on the next modal
                    ' dialog.
                    If Now > dtWait.AddSeconds(5) Then f.Close() : dtWait = Nothing
                    Exit For
                End If
                box.Text = sAnswer
                ' First throws if there is no OK, Open or Save button, and the answer stays queued
                ' because Dequeue comes later.
                btn = f.Controls.OfType(Of Button)().First(Function(b) {"OK", "Open", "Save"}.Contains(b.Text))
            End If
            qAnswer.Dequeue()
            ' Reset so that the next dialog gets its own five-second window.
            dtWait = Nothing
            btn.PerformClick()
            Exit For
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
    End Sub
End Class

' コントロールのイベントを、そのコントロールの On… メソッドから起こす (マウスやドロップの操作の代わり)
Public Module Gui
    Public Sub Raise(ByVal ctl As Control, ByVal sOn As String, ByVal e As EventArgs)
        ' If sOn names no non-public instance method of Control, GetMethod returns Nothing and the
        ' call throws.
        GetType(Control).GetMethod(sOn, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, New Object() {e})
    End Sub

    Public Sub Drop(ByVal ctl As Control, ByVal ParamArray files As String())
        Raise(ctl, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ' README の起動と同じく PATH に置く stubs/ (opener)
    Public ReadOnly StubsDir As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "stubs"))

    ' このテストのプログラム: 渡された引数を sDir/<名前>.txt に書き残す。PATH に sDir を置けばその名前のコマンドになる
    Public Function Recorder(ByVal sDir As String, ByVal sName As String) As String
        Dim sFile = Path.Combine(sDir, sName)
        ' The script appends all of its arguments as one line to <sFile>.txt, and it needs sh and
        ' chmod.
        File.WriteAllText(sFile, "#!/bin/sh" & vbLf & "echo ""$*"" >> """ & sFile & ".txt""" & vbLf)
        Process.Start("chmod", "+x """ & sFile & """").WaitForExit()
        Return sFile
    End Function
End Module

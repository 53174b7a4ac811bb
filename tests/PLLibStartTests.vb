' Loads PLLib.exe from beside the test assembly, builds its main form through the non-public
' startup method, then checks the form's type, visibility, a flag field and menu count; tests in
' this assembly run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class PLLibStartTests
    ' PLLib 本体の起動 (My.Application の OnCreateMainForm) が作るメインフォームを表示する
    <Fact>
    Public Sub StartShowsPLLibWindow()
        Dim asm = Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PLLib.exe"))
        Dim appType = asm.GetType("soltevan.My.MyApplication")
        ' True allows the non-public constructor.
        Dim app = Activator.CreateInstance(appType, True)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim frm As Form = appType.GetProperty("MainForm", flags).GetValue(app, Nothing)
        Assert.Equal("frmPLLIB", frm.GetType().Name)
        frm.Show()
        Assert.True(frm.Visible)
        Assert.False(frm.GetType().GetField("b子画面").GetValue(frm))
        Assert.Equal(4, frm.Menu.MenuItems.Count)
        frm.Dispose()
    End Sub
End Class

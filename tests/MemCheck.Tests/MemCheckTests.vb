''' <summary>
''' One test for each of MemCheck's jobs, driving the form as the program starts it, and the error
''' paths those jobs rest on.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
''' <summary>
''' Tests run one at a time because each FormDriver changes the process-wide current directory,
''' where the form keeps config.xml.
''' </summary>
Public Class MemCheckTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets a fresh driver and folder, removed
    ''' again in Dispose.
    ''' </summary>
    Private ReadOnly drv As New FormDriver()

    Public Sub Dispose() Implements IDisposable.Dispose
        drv.Dispose()
    End Sub

    ''' <summary>
    ''' The button reads 詳細設定 while the panel is closed, so it is clicked only when the panel's
    ''' state differs from open, and a second call with the same value does nothing.
    ''' </summary>
    Private Function Setting(ByVal f As Form, ByVal open As Boolean) As Button
        Dim btnSetting As Button = FormDriver.Find(Of Button)(f, "btnSetting")
        If (btnSetting.Text = "詳細設定") = open Then btnSetting.PerformClick()
        Return btnSetting
    End Function

    <Fact>
    Public Sub StartShowsTheMemoryFigures()
        Dim f As Form = drv.Start()
        Assert.Equal("メモリチェッカー.Net", f.Text)
        Assert.Equal(250, f.Height)
        ' The figures are filled in by the form's timers, so the test waits for txtPc to hold more
        ' than one character before parsing any.
        Assert.True(drv.WaitFor(Function() FormDriver.Find(Of TextBox)(f, "txtPc").Text.Length > 1))
        ' Figure accepts thousands separators, so the used figure must equal total minus free as
        ' displayed.
        Assert.Equal(FormDriver.Figure(f, "txtPc") - FormDriver.Figure(f, "txtFree"), FormDriver.Figure(f, "txtUse"))
        ' A working set of 0 from the runtime would fail here.
        Assert.True(FormDriver.Figure(f, "txtMyUse") > 1000000)
        Assert.Equal("-", FormDriver.Find(Of TextBox)(f, "txtUse2").Text)
    End Sub

    <Fact>
    Public Sub SettingsPanelOpensWithTheCurrentSettingsAndClosesDroppingEdits()
        Dim f As Form = drv.Start()
        Dim btnSetting As Button = Setting(f, True)
        ' Opening the panel grows the form from 250 to 454.
        Assert.Equal(454, f.Height)
        Assert.Equal("閉じる", btnSetting.Text)
        Dim chkWatchP As CheckBox = FormDriver.Find(Of CheckBox)(f, "chkWatchP")
        Dim txtWatchP As TextBox = FormDriver.Find(Of TextBox)(f, "txtWatchP")
        Assert.False(chkWatchP.Checked)
        Assert.False(txtWatchP.Enabled)
        chkWatchP.Checked = True
        txtWatchP.Text = "42"
        Assert.True(txtWatchP.Enabled)

        ' Reopening must show the settings as they were, not the checked box and typed ID.
        Setting(f, False)
        Assert.Equal(250, f.Height)
        Assert.Equal("詳細設定", btnSetting.Text)
        Setting(f, True)
        Assert.False(chkWatchP.Checked)
        Assert.False(txtWatchP.Enabled)
        Assert.Equal("", txtWatchP.Text)
    End Sub

    <Fact>
    Public Sub WatchedProcessShowsItsWorkingSet()
        Dim f As Form = drv.Start()
        Setting(f, True)
        FormDriver.Find(Of CheckBox)(f, "chkWatchP").Checked = True
        Dim txtWatchP As TextBox = FormDriver.Find(Of TextBox)(f, "txtWatchP")
        Dim txtUse2 As TextBox = FormDriver.Find(Of TextBox)(f, "txtUse2")
        Dim btnSet As Button = FormDriver.Find(Of Button)(f, "btnSet")
        ' Each character goes through WndProc as a key-down and a character message. "x" and "a"
        ' are refused, the ID's digits and "9" are taken, and Back removes the "9", leaving only
        ' the ID.
        FormDriver.Type(txtWatchP, "x" & Process.GetCurrentProcess().Id & "a9" & ControlChars.Back)
        Assert.Equal(CStr(Process.GetCurrentProcess().Id), txtWatchP.Text)
        btnSet.PerformClick()
        ' The driver answers the single message box with OK and keeps its text.
        Assert.Equal({"設定を反映しました。"}, drv.Messages)
        Assert.True(drv.WaitFor(Function() txtUse2.Text.Length > 1))
        Assert.True(FormDriver.Figure(f, "txtUse2") > 1000000)

        ' The ID of no running process shows "-"; an empty ID warns.
        txtWatchP.Text = "2147483647"
        ' 2147483647 is the largest Integer, used as an ID no running process has.
        btnSet.PerformClick()
        Assert.True(drv.WaitFor(Function() txtUse2.Text = "-"))
        drv.Messages.Clear()
        txtWatchP.Text = ""
        btnSet.PerformClick()
        ' The warning comes before the confirmation, so applying still goes on with an empty ID.
        Assert.Equal({"プロセスIDが設定されていないため監視できません。", "設定を反映しました。"}, drv.Messages)
    End Sub

    <Fact>
    Public Sub LoggingAppendsOneLineEachCycleToTheDailyFile()
        Dim f As Form = drv.Start()
        Setting(f, True)
        FormDriver.Find(Of CheckBox)(f, "chkLog").Checked = True
        Dim cmbLoopCnt As ComboBox = FormDriver.Find(Of ComboBox)(f, "cmbLoopCnt")
        Assert.True(cmbLoopCnt.Enabled)
        ' With the folder picker answered OK, txtLog takes the test folder with a trailing
        ' backslash.
        FormDriver.Find(Of Button)(f, "btnFol").PerformClick()
        Dim txtLog As TextBox = FormDriver.Find(Of TextBox)(f, "txtLog")
        Assert.Equal(drv.Folder & "\", txtLog.Text)
        ' Index 0 is the 5000 ms cycle.
        cmbLoopCnt.SelectedIndex = 0
        Dim btnSet As Button = FormDriver.Find(Of Button)(f, "btnSet")
        btnSet.PerformClick()
        Assert.Equal({"設定を反映しました。"}, drv.Messages)
        Dim log As String = IO.Path.Combine(drv.Folder, DateTime.Now.ToString("yyyyMMdd") & ".log")
        ' At 5000 ms the second line arrives about ten seconds after applying, so the wait is 12
        ' seconds, not the default 10.
        Assert.True(drv.WaitFor(Function() IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Length = 2, 12))
        For Each line As String In IO.File.ReadAllLines(log)
            ' Every line is a timestamp followed by positive figures, with "-" in the column for
            ' the unwatched process.
            Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2},[1-9]\d*,[1-9]\d*,[1-9]\d*,-,[1-9]\d*$", line)
        Next

        ' A folder that does not exist warns.
        drv.Messages.Clear()
        txtLog.Text = IO.Path.Combine(drv.Folder, "missing")
        btnSet.PerformClick()
        Assert.Equal({"ログ出力フォルダが存在しないためログ出力できません。", "設定を反映しました。"}, drv.Messages)
    End Sub

    <Fact>
    Public Sub AppliedSettingsAreSavedAndReadAtTheNextStart()
        Dim f As Form = drv.Start()
        Dim saved As New ClassSetting With {.LogLoopCnt = 2}
        ' LogLoopCnt is preset to 2, so reading 0 shows that MyRead replaced the object with the
        ' config.xml present right after start.
        ClassSetting.MyRead("config.xml", saved)
        Assert.Equal(0, saved.LogLoopCnt)
        Setting(f, True)
        FormDriver.Find(Of CheckBox)(f, "chkLog").Checked = True
        ' The folder is given without a backslash, and it comes back with one after the restart.
        FormDriver.Find(Of TextBox)(f, "txtLog").Text = drv.Folder
        FormDriver.Find(Of ComboBox)(f, "cmbLoopCnt").SelectedIndex = 2
        FormDriver.Find(Of CheckBox)(f, "chkWatchP").Checked = True
        FormDriver.Find(Of TextBox)(f, "txtWatchP").Text = "42"
        FormDriver.Find(Of Button)(f, "btnSet").PerformClick()
        Assert.Equal({"設定を反映しました。"}, drv.Messages)
        f.Close()

        ' A second form built the same way must read back what btnSet saved.
        Dim g As Form = drv.Start()
        Setting(g, True)
        Assert.True(FormDriver.Find(Of CheckBox)(g, "chkLog").Checked)
        Assert.Equal(drv.Folder & "\", FormDriver.Find(Of TextBox)(g, "txtLog").Text)
        Assert.Equal(2, FormDriver.Find(Of ComboBox)(g, "cmbLoopCnt").SelectedIndex)
        Assert.True(FormDriver.Find(Of CheckBox)(g, "chkWatchP").Checked)
        Assert.Equal("42", FormDriver.Find(Of TextBox)(g, "txtWatchP").Text)
    End Sub

    <Fact>
    Public Sub UnreadableSettingsWarnAndTheStartGoesOn()
        ' Truncated XML makes MyRead throw at start.
        IO.File.WriteAllText("config.xml", "<ClassSetting>")
        Dim f As Form = drv.Start()
        Assert.Equal({"設定ファイルの読み込みに失敗しました。。"}, drv.Messages)
        Assert.True(drv.WaitFor(Function() FormDriver.Find(Of TextBox)(f, "txtPc").Text.Length > 1))
    End Sub

    <Fact>
    Public Sub ClosingAsksAndOnlyYesClosesAndStopsTheTimers()
        Dim f As Form = drv.Start()
        ' Answers are queued before Close because the confirmation is modal and the driver's timer
        ' answers it during Close.
        drv.Answers.Enqueue(DialogResult.No)
        f.Close()
        Assert.Equal({"終了してもいいですか？"}, drv.Messages)
        ' No leaves the form open.
        Assert.True(f.Visible)
        drv.Answers.Enqueue(DialogResult.Yes)
        f.Close()
        Assert.True(f.IsDisposed)
        For Each timer As String In {"timCount", "timDisp", "timLog"}
            ' The timers are reached through non-public instance properties, and all three must be
            ' disabled after the form closes.
            Assert.False(CType(f.GetType().GetProperty(timer, FormDriver.Hidden).GetValue(f), Timer).Enabled)
        Next
    End Sub
End Class

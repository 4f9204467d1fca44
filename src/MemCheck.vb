''' <summary>
''' Samples memory figures on timers, shows them on this form and can append them to a daily
''' CSV-style log file. Load reads or creates config.xml into clsSetting and starts three timers:
''' timCount fills the cached fields every 2 seconds, timDisp renders them every second, and timLog
''' writes them at the configured cycle. The timers share nothing but those cached fields and
''' clsSetting. The settings panel is revealed by btnSetting, which copies clsSetting into the
''' controls through SetSettingData. btnSet copies the controls back through GetSettingData, resets
''' the log interval and saves the file.
''' </summary>
Public Class MemCheck
    ''' <summary>
    ''' Working directory at startup, always ending in a backslash after Load, so file names can be
    ''' appended directly to it.
    ''' </summary>
    Private currentPath As String                            'カレントパス

    ''' <summary>
    ''' Set to the Memory category's Available Bytes counter in Load and disposed in Closed.
    ''' </summary>
    Private pfcCounterFree As Diagnostics.PerformanceCounter '空き容量カウンタ
    ''' <summary>
    ''' Created in Load and shared by the timers and the settings panel; set to Nothing in Closed
    ''' only after all timers are stopped.
    ''' </summary>
    Private clsSetting As ClassSetting                       'クラスモジュール

    '------------------------------------------------------------------------------------------------------------------ 
    ' 定数 
    '------------------------------------------------------------------------------------------------------------------ 
    Public Shared ReadOnly RET_OK  As Long = 0  '戻り値 
    ''' <summary>
    ''' Return codes of the helper functions below.
    ''' </summary>
    Public Shared ReadOnly RET_ERR As Long = 1  '戻り値 

    Public Shared ReadOnly INIT_DATA   As Long   = 0  '初期データ 
    ''' <summary>
    ''' Zero doubles as "no reading": timDisp shows "-" for any cached field equal to these, and the
    ''' ULong twin exists for the unsigned fields.
    ''' </summary>
    Public Shared ReadOnly INIT_DATA_U As ULong  = 0  '初期データ 

    ''' <summary>
    ''' Cached readings, in bytes. myUseMemory is this program's working set and watchPUseMemory is
    ''' the watched process's.
    ''' </summary>
    Dim myUseMemory As Long
    Dim freeMemory As ULong
    Dim totalMemory As ULong
    ''' <summary>
    ''' Derived in timCount as total minus available, e.g. 16,000,000,000 - 6,000,000,000 =
    ''' 10,000,000,000.
    ''' </summary>
    Dim usedMemory As ULong
    Dim watchPUseMemory As Long
    '------------------------------------------------------------------------------------------------------------------ 
    ' 関数名     : GetMyUseMemoryData() 
    ' 機能概要   : メモリ使用容量取得 
    '------------------------------------------------------------------------------------------------------------------ 
    Private Function GetMyUseMemoryData(ByRef UseMemory As Long) As Long
        Try
            ' Working set of this process in bytes, written back through the ByRef argument into
            ' the caller's field.
            UseMemory = My.Application.Info.WorkingSet
            GetMyUseMemoryData = RET_OK
        Catch ex As Security.SecurityException
            ' End terminates the whole application at once, so a permission failure never returns
            ' to the timer.
            MessageBox.Show("メモリ容量確認のアクセス権限がないためソフトを終了します。","エラー",MessageBoxButtons.OK,MessageBoxIcon.Error)
            End
            GetMyUseMemoryData = RET_ERR
        Catch ex As Exception
            ' Any other error goes up to timCount_Tick, which rethrows it in turn.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Copies clsSetting into the panel controls when it is opened. The enable states are set here
    ''' as well because assigning Checked its current value raises no CheckedChanged event.
    ''' </summary>
    Private Function SetSettingData() As Long
        Try
            chkLog.Checked = clsSetting.LogOnOff
            txtLog.Text = clsSetting.LogPath

            chkWatchP.Checked = clsSetting.WatchPOnOff
            txtWatchP.Text = clsSetting.WatchPName

            btnSet.Enabled = True
            If chkLog.Checked = True Then
                btnFol.Enabled = True
                cmbLoopCnt.Enabled = True
            Else
                btnFol.Enabled = False
                cmbLoopCnt.Enabled = False
            End If

            If chkWatchP.Checked = True Then
                txtWatchP.Enabled = True
            Else
                txtWatchP.Enabled = False
            End If

            ' LogLoopCnt must be 0 to 2, matching the three items added in Load; any other index
            ' throws and is rethrown.
            cmbLoopCnt.SelectedIndex = clsSetting.LogLoopCnt

            SetSettingData = RET_OK
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies the panel controls into clsSetting and normalizes them. Invalid values only raise
    ''' warnings; they are still stored and saved by btnSet.
    ''' </summary>
    Private Function GetSettingData() As Long
        Try
            clsSetting.LogOnOff = chkLog.Checked
            If clsSetting.LogOnOff = True Then
                ' A trailing backslash is added so timLog can concatenate the file name, e.g.
                ' "C:\Logs" becomes "C:\Logs\" and the log is "C:\Logs\yyyyMMdd.log". An empty
                ' path is left empty, fails Directory.Exists and so blocks logging.
                If txtLog.Text.EndsWith("\") = True Or txtLog.Text = "" Then
                    clsSetting.LogPath  = txtLog.Text
                Else
                    clsSetting.LogPath = txtLog.Text + "\"
                    txtLog.Text = txtLog.Text + "\"
                End If
                clsSetting.LogLoopCnt = cmbLoopCnt.SelectedIndex

                ' Only a warning: the missing folder is still kept, and timLog silently skips each
                ' tick until it exists.
                If System.IO.Directory.Exists(clsSetting.LogPath) = False Then
                    MessageBox.Show("ログ出力フォルダが存在しないためログ出力できません。","警告" _
                        ,MessageBoxButtons.OK,MessageBoxIcon.Exclamation)
                End If
            Else
                ' Turning logging off clears the path and resets the cycle index to its first
                ' entry.
                clsSetting.LogPath = ""
                txtLog.Text = ""
                clsSetting.LogLoopCnt = 0
            End If

            clsSetting.WatchPOnOff = chkWatchP.Checked
            If clsSetting.WatchPOnOff = True Then
                clsSetting.WatchPName = txtWatchP.Text
                ' An empty ID is saved anyway. CInt in timCount then fails, so the watched reading
                ' stays zero and shows "-".
                If clsSetting.WatchPName = "" Then
                    MessageBox.Show("プロセスIDが設定されていないため監視できません。","警告" _
                        ,MessageBoxButtons.OK,MessageBoxIcon.Exclamation)
                End If
            Else
                clsSetting.WatchPName = ""
                txtWatchP.Text = ""
            End If

            GetSettingData = RET_OK
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub MemCheck_Load(sender As System.Object,e As System.EventArgs) Handles MyBase.Load
        Try
            ' config.xml and the folder dialog fallback are therefore relative to the working
            ' directory, not necessarily the executable's folder.
            currentPath = System.IO.Directory.GetCurrentDirectory()
            If Not (currentPath.EndsWith("\")) Then
                currentPath = currentPath & "\"
            End If

            pfcCounterFree = New Diagnostics.PerformanceCounter
            pfcCounterFree.CategoryName = "Memory"
            pfcCounterFree.CounterName = "Available Bytes"

            clsSetting = New ClassSetting

            Dim strPathF As String = currentPath & "config.xml"
            Try
                If My.Computer.FileSystem.FileExists(strPathF) = True Then
                    ' An existing file is loaded; otherwise the defaults are written so the file
                    ' exists next time. A failure leaves the defaults in clsSetting.
                    ClassSetting.MyRead(strPathF,clsSetting)
                Else
                    ClassSetting.MyWrite(strPathF,clsSetting)
                End If
            Catch ex As Exception
                MessageBox.Show("設定ファイルの読み込みに失敗しました。。","確認",MessageBoxButtons.OK,MessageBoxIcon.Exclamation)
            End Try

            ' Item order defines the stored LogLoopCnt index: 0 is the first entry, 2 the last.
            cmbLoopCnt.Items.Clear()
            cmbLoopCnt.Items.Add("5秒周期")
            cmbLoopCnt.Items.Add("10秒周期")
            cmbLoopCnt.Items.Add("60秒周期")

            '変数初期化 
            myUseMemory = INIT_DATA
            freeMemory = INIT_DATA_U
            totalMemory = INIT_DATA_U
            usedMemory = INIT_DATA_U
            watchPUseMemory = INIT_DATA


            ' Sampling runs every 2 seconds and display every second, so each reading is normally
            ' shown on two display ticks.
            timCount.Enabled = True
            timCount.Interval = 2000

            timDisp.Enabled = True
            timDisp.Interval = 1000

            timLog.Enabled = True
            ' The log cycle comes from the loaded settings; btnSet resets it when they change.
            timLog.Interval = clsSetting.GetCycleTime()

            ' 250 is the collapsed height; btnSetting switches between it and 454.
            Me.Height = 250


        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub MemCheck_Closed(sender As Object,e As System.EventArgs) Handles MyBase.Closed
        ' The timers are stopped first so no pending tick can use the counter or clsSetting after
        ' they are released.
        timCount.Enabled = False
        timDisp.Enabled = False
        timLog.Enabled = False

        If IsNothing(pfcCounterFree) = False Then
            pfcCounterFree.Dispose()
            pfcCounterFree = Nothing
        End If

        clsSetting = Nothing
    End Sub

    Private Sub timCount_Tick(sender As Object,e As EventArgs) Handles timCount.Tick
        Try
            ' The timer is paused while sampling and restarted at the end so ticks cannot overlap.
            ' If an exception is rethrown, it stays paused.
            timCount.Enabled = False

            '使用容量取得 
            myUseMemory = INIT_DATA
            GetMyUseMemoryData(myUseMemory)

            '空き容量取得 
            freeMemory = My.Computer.Info.AvailablePhysicalMemory

            'マシン搭載容量 
            totalMemory = My.Computer.Info.TotalPhysicalMemory

            '実使用容量 
            usedMemory = totalMemory - freeMemory

            'プロセス使用容量取得 
            If clsSetting.WatchPOnOff = True Then
                Try
                    Dim clsProc As Process
                    ' WatchPName holds a process ID typed as digits. An empty or too large value,
                    ' or an ID with no running process, throws, and the catch records zero.
                    clsProc = System.Diagnostics.Process.GetProcessById(CInt(clsSetting.WatchPName))
                    watchPUseMemory = clsProc.WorkingSet64
                    ' The Process object is disposed on every sample, since a new one is fetched
                    ' each tick.
                    clsProc.Dispose()
                    clsProc = Nothing
                Catch ex As Exception
                    watchPUseMemory = INIT_DATA
                End Try
            Else
                watchPUseMemory = INIT_DATA
            End If

            timCount.Enabled = True
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Renders the cached readings with N0 grouping, e.g. 8589934592 becomes "8,589,934,592" in a
    ''' culture using commas. Zero is shown as "-".
    ''' </summary>
    Private Sub timDisp_Tick(sender As Object,e As EventArgs) Handles timDisp.Tick
        Try
            '使用容量表示 
            If myUseMemory = INIT_DATA Then
                txtMyUse.Text = "-"
            Else
                txtMyUse.Text = String.Format("{0:N0}",myUseMemory)
            End If
            If freeMemory = INIT_DATA_U Then
                txtFree.Text = "-"
            Else
                txtFree.Text = String.Format("{0:N0}",freeMemory)
            End If
            If totalMemory = INIT_DATA_U Then
                txtPc.Text = "-"
            Else
                txtPc.Text = String.Format("{0:N0}",totalMemory)
            End If
            If usedMemory = INIT_DATA_U Then
                txtUse.Text = "-"
            Else
                txtUse.Text = String.Format("{0:N0}",usedMemory)
            End If
            If watchPUseMemory = INIT_DATA Then
                txtUse2.Text = "-"
            Else
                txtUse2.Text = String.Format("{0:N0}",watchPUseMemory)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Appends one line of the latest cached readings per tick, but only when logging is on and the
    ''' folder exists.
    ''' </summary>
    Private Sub timLog_Tick(sender As Object,e As EventArgs) Handles timLog.Tick
        Try
            'ログ出力なしの場合は処理しない 
            If clsSetting.LogOnOff = False Then
                Exit Sub
            End If

            '出力先が存在しない場合は処理しない 
            If System.IO.Directory.Exists(clsSetting.LogPath) = False Then
                Exit Sub
            End If

            Dim dtNow As DateTime = DateTime.Now
            ' The date-only file name gives one file per day, with each tick appending to it.
            Dim strFileName As String = dtNow.ToString("yyyyMMdd")
            Dim strDate As String = dtNow.ToString("yyyy/MM/dd HH:mm:ss")
            Dim strPath As String = clsSetting.LogPath & strFileName & ".log"

            Dim strMsg As String
            If clsSetting.WatchPOnOff = False Then
                ' Field order is timestamp, total, used, own working set, watched process, then
                ' available memory. Zero readings are written as 0, and "-" is written when
                ' watching is off.
                strMsg = strDate & "," & totalMemory & "," & usedMemory & "," & myUseMemory & ",-," & freeMemory & vbCrLf
            Else
                strMsg = strDate & "," & totalMemory & "," & usedMemory & "," & myUseMemory & "," & watchPUseMemory & "," & freeMemory & vbCrLf
            End If
            ' Append mode creates the file if needed; the writer is opened and closed on each
            ' tick, so nothing stays locked between writes.
            Using sw As New IO.StreamWriter(strPath,True,System.Text.Encoding.UTF8)
                sw.Write(strMsg)
            End Using
        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Applies the panel values, saves them to config.xml and restarts the log timer with the new
    ''' cycle.
    ''' </summary>
    Private Sub btnSet_Click(sender As Object,e As EventArgs) Handles btnSet.Click
        Try
            GetSettingData()

            ' Logging pauses while the interval changes and the modal message boxes are open.
            ' Re-enabling afterwards restarts the countdown from zero.
            timLog.Enabled = False
            timLog.Interval = clsSetting.GetCycleTime()

            Dim strPathF As String = currentPath & "config.xml"
            Try
                ClassSetting.MyWrite(strPathF,clsSetting)
            Catch ex As Exception
                MessageBox.Show("設定ファイルの書き込みに失敗しました。。","確認",MessageBoxButtons.OK,MessageBoxIcon.Exclamation)
            End Try

            MessageBox.Show("設定を反映しました。","確認",MessageBoxButtons.OK,MessageBoxIcon.Information)

            timLog.Enabled = True
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Opens the folder picker at the current log folder, or at the working directory when that
    ''' folder does not exist.
    ''' </summary>
    Private Sub btnFol_Click(sender As Object,e As EventArgs) Handles btnFol.Click
        Try
            fbdLog.Description = "フォルダを指定してください。"
            fbdLog.RootFolder = System.Environment.SpecialFolder.Desktop
            If System.IO.Directory.Exists(clsSetting.LogPath) = False Then
                fbdLog.SelectedPath = currentPath
            Else
                fbdLog.SelectedPath = clsSetting.LogPath
            End If
            fbdLog.ShowNewFolderButton = True

            ' The choice only goes into the text box; it reaches clsSetting when btnSet runs
            ' GetSettingData.
            If fbdLog.ShowDialog(Me) = DialogResult.OK Then
                '選択されたフォルダを表示する 
                txtLog.Text = fbdLog.SelectedPath
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Folder selection and the cycle choice are usable only while logging is checked.
    ''' </summary>
    Private Sub chkLog_CheckedChanged(sender As Object,e As EventArgs) Handles chkLog.CheckedChanged
        Try
            If chkLog.Checked = True Then
                btnFol.Enabled = True
                cmbLoopCnt.Enabled = True
            Else

                btnFol.Enabled = False
                cmbLoopCnt.Enabled = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The process ID box is editable only while watching is checked.
    ''' </summary>
    Private Sub chkWatchP_CheckedChanged(sender As Object,e As EventArgs) Handles chkWatchP.CheckedChanged
        Try
            If chkWatchP.Checked = True Then
                txtWatchP.Enabled = True
            Else
                txtWatchP.Enabled = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The caption doubles as the panel state; opening it reloads the controls from clsSetting,
    ''' discarding unsaved edits.
    ''' </summary>
    Private Sub btnSetting_Click(sender As Object,e As EventArgs) Handles btnSetting.Click
        Try
            If btnSetting.Text = "詳細設定" Then
                btnSetting.Text = "閉じる"
                Me.Height = 454
                SetSettingData()
            Else
                btnSetting.Text = "詳細設定"
                Me.Height = 250
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    '------------------------------------------------------------------------------------------------------------------ 
    ' ソフト終了時の処理 
    '------------------------------------------------------------------------------------------------------------------ 
    Private Sub MemCheck_Closing(sender As System.Object,e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Answering No cancels the close, so Closed does not run and the timers keep going.
            Dim msg As DialogResult =  MessageBox.Show("終了してもいいですか？","確認",MessageBoxButtons.YesNo,MessageBoxIcon.Question)
            If msg = DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub txtWatchP_KeyPress(sender As Object,e As KeyPressEventArgs) Handles txtWatchP.KeyPress
        Try
            ' Typed characters other than 0 to 9 and Backspace are swallowed, so the box normally
            ' holds only digits for CInt in timCount.
            If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                Not e.KeyChar = ControlChars.Back Then
                e.Handled = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class

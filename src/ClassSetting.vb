''' <summary>
''' Settings that MemCheck shows in its panel and keeps in config.xml: logging on or off, the log
''' folder, the log cycle (the index of cmbLoopCnt's items) and the watched process ID.
''' </summary>
Public Class ClassSetting
    Public LogOnOff    As Boolean = False  'ログ出力有無 
    Public LogPath     As String  = ""     'ログ出力フォルダ 
    Public LogLoopCnt  As Integer = 0      'ログ出力周期（0:5秒 1:10秒 2:60秒） 
    Public WatchPOnOff As Boolean = False  'プロセス監視有無 
    Public WatchPName  As String  = ""     '監視プロセスID 

    '------------------------------------------------------------------------------------------------------------------ 
    ' 関数名     : GetCycleTime() 
    ' 機能概要   : ログ出力周期（ミリ秒）取得 
    '------------------------------------------------------------------------------------------------------------------ 
    Public Function GetCycleTime() As Integer
        ' Any index other than 1 or 2 gets 5秒周期, so the timer always gets a valid interval.
        Select Case LogLoopCnt
            Case 1
                GetCycleTime = 10000
            Case 2
                GetCycleTime = 60000
            Case Else
                GetCycleTime = 5000
        End Select
    End Function

    '------------------------------------------------------------------------------------------------------------------ 
    ' 関数名     : MyRead() 
    ' 機能概要   : 設定ファイル読み込み（ファイルがない、読めない場合は例外） 
    '------------------------------------------------------------------------------------------------------------------ 
    Public Shared Sub MyRead(ByVal strPath As String,ByRef clsSetting As ClassSetting)
        Dim xs As New Xml.Serialization.XmlSerializer(GetType(ClassSetting))
        Using sr As New IO.StreamReader(strPath,System.Text.Encoding.UTF8)
            clsSetting = CType(xs.Deserialize(sr),ClassSetting)
        End Using
    End Sub

    '------------------------------------------------------------------------------------------------------------------ 
    ' 関数名     : MyWrite() 
    ' 機能概要   : 設定ファイル書き込み 
    '------------------------------------------------------------------------------------------------------------------ 
    Public Shared Sub MyWrite(ByVal strPath As String,ByVal clsSetting As ClassSetting)
        Dim xs As New Xml.Serialization.XmlSerializer(GetType(ClassSetting))
        Using sw As New IO.StreamWriter(strPath,False,System.Text.Encoding.UTF8)
            xs.Serialize(sw,clsSetting)
        End Using
    End Sub
End Class

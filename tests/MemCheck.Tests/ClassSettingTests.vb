''' <summary>
''' Checks that GetCycleTime maps indexes 1 and 2 and sends any other index to 5000, and that MyRead
''' throws, not returning defaults, for a non-integer LogLoopCnt and for a missing file.
''' </summary>
Public Class ClassSettingTests
    <Fact>
    Public Sub CycleTimeFollowsTheListAndFallsBackToFiveSeconds()
        Assert.Equal(10000, New ClassSetting With {.LogLoopCnt = 1}.GetCycleTime())
        Assert.Equal(60000, New ClassSetting With {.LogLoopCnt = 2}.GetCycleTime())
        Assert.Equal(5000, New ClassSetting With {.LogLoopCnt = -1}.GetCycleTime())
    End Sub

    <Fact>
    Public Sub ReadingAMissingOrBrokenFileThrows()
        Dim setting As New ClassSetting
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(path, "<ClassSetting><LogLoopCnt>x</LogLoopCnt></ClassSetting>")
        Assert.ThrowsAny(Of Exception)(Sub() ClassSetting.MyRead(path, setting))
        ' Deleting the temporary file reuses its path for the missing-file case.
        IO.File.Delete(path)
        Assert.ThrowsAny(Of Exception)(Sub() ClassSetting.MyRead(path, setting))
    End Sub
End Class

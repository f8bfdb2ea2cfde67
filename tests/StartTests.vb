''' <summary>
''' Checks that showing the main window loads the port settings and the depth table from the INI
''' file, and makes the window an MDI container.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartReadsTheSettingsFromTheIni()
        Dim main = ShownMain()
        Assert.Equal(20, gCOMPortSetting.COMPort)
        Assert.Equal("N", gCOMPortSetting.ParityBit)
        Assert.Equal(10, gCOMPortSetting.TimeOut)
        ' 26 rows are counted while the array holds 27 slots.
        Assert.Equal(26, gDepthDataCnt)
        Assert.Equal(27, gDepthData.Length)
        Assert.Equal("D51", gDepthData(25).Diameter)
        Assert.Equal(2, gDepthData(25).Mode)
        Assert.True(main.IsMdiContainer)
    End Sub

End Class

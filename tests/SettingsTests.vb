''' <summary>
''' Checks that the settings dialog shows the current global settings, and that INI values are
''' written and read back within their sections. Each test restores or deletes what it changes.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsDialogShowsTheSettings()
        ' The globals are saved here and restored in Finally, so later tests see the settings as
        ' they were loaded.
        Dim saved = gMeasurementInformation, savedFlg = gJpegSaveSetting
        gMeasurementInformation.Measurer = "田中"
        gMeasurementInformation.MeasurementPlace = "橋梁A"
        gMeasurementInformation.SettingAllowancePuttingOnThickness = 45
        gJpegSaveSetting.CSVSaveOnOffFlg = 1
        Try
            Using dlg As New mdiInitialization
                dlg.Show()
                Assert.Equal("田中", dlg.txt測定者名.Text)
                Assert.Equal("橋梁A", dlg.txt測定場所名.Text)
                Assert.Equal("45", dlg.txt許容かぶり厚.Text)
                ' CSVSaveOnOffFlg 1 shows しない, the choice that writes no CSV.
                Assert.Equal("しない", dlg.cb_CSVSaveOnOffFlg.Text)
            End Using
        Finally
            gMeasurementInformation = saved
            gJpegSaveSetting = savedFlg
        End Try
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenAndReadBack()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "initest" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Dim ini = dir & "\" & INI_FILE
        Try
            ' A key in a file that does not exist yet yields the default passed in.
            Assert.Equal("none", IniFileRead("Common", "Measurer", "none", ini))
            IniFileWrite("Common", "Measurer", "田中", ini)
            IniFileWrite("Common", "CSVSaveOnOffFlg", "1", ini)
            IniFileWrite("COMPortSetting", "COMPort", "21", ini)
            ' Writing Measurer a second time replaces the first value.
            IniFileWrite("Common", "Measurer", "佐藤", ini)
            Assert.Equal("佐藤", IniFileRead("Common", "Measurer", "", ini))
            Assert.Equal("1", IniFileRead("Common", "CSVSaveOnOffFlg", "0", ini))
            Assert.Equal("21", IniFileRead("COMPortSetting", "COMPort", "20", ini))
            ' Keys are found only within their own section: COMPort under Common is absent, so the
            ' default 20 comes back.
            Assert.Equal("20", IniFileRead("Common", "COMPort", "20", ini))
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class

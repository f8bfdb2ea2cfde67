''' <summary>
''' Checks finding the scanner's port, receiving a transfer through it, and parsing cover and
''' diameter records into gReceptionData. A file named COM57 in the program's folder stands for the
''' port.
''' </summary>
Public Class TransferTests

    <Fact>
    Public Sub PortIsFoundAndOneTransferIsReceivedAndParsed()
        Dim port = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "COM57")
        ShownMain()
        Dim saved = gCOMPortSetting
        ' The file exists before Load, so Load finds COM57 and takes its number over the INI port.
        IO.File.WriteAllBytes(port, {})
        Try
            Using link As New mdiDataLink
                CallPrivate(link, "mdiDataLink_Load", Nothing, EventArgs.Empty)
                Assert.Equal("COM57", link.lbCOM.Text)
                Assert.Equal(57, gCOMPortSetting.COMPort)

                Assert.True(CallPrivate(link, "fCOMPortOpenProc"))
                ' The scanner sends after the port is open, as the user starts it after OK.
                IO.File.WriteAllBytes(port, Transfer(ScannerRecord(1, 1, 30, 50, 40, 21), ScannerRecord(1, 2, 10, 15)))
                Assert.True(CallPrivate(link, "fReceptionProc"))
                Assert.True(CallPrivate(link, "fMakeKaburiDataProc"))
                ec.COMnClose = 0
            End Using
        Finally
            IO.File.Delete(port)
            gCOMPortSetting = saved
        End Try

        ' Two records were parsed, so the first sits one below the last slot.
        With gReceptionData(gMeasurementDataCnt - 1)
            Assert.Equal("001", .DataNo)
            Assert.Equal("2026/12/01", .MeasurementDate)
            Assert.Equal("10:20:30", .MeasurementTime)
            Assert.Equal(4, .DataCnt)
            ' Reading 1's AD1 is 1000 × 2.
            Assert.Equal(2000, .Data(1).ADData1)
            Assert.Equal(50, .MaxValue)
            Assert.Equal(21, .MinValue)
            Assert.Equal(35, .AverageValue)
            ' The average 141 / 4 = 35.25 rounds to 35; deviations from 35 give 25 + 225 + 25 +
            ' 196 = 471, and 471 / 4 = 117.75, root ≈ 10.85, shown as 10.9.
            Assert.Equal(10.9!, .StandardDeviation)
        End With
        ' The average rounds half away from zero and the deviation is taken from it: 12.5 gives 13.
        With gReceptionData(gMeasurementDataCnt)
            Assert.Equal("002", .DataNo)
            Assert.Equal(13, .AverageValue)
            Assert.Equal(2.5!, .StandardDeviation)
        End With
    End Sub

    <Fact>
    Public Sub WithNoPortPresentTheIniPortStays()
        Dim saved = gCOMPortSetting
        gCOMPortSetting.COMPort = 31
        Try
            Using link As New mdiDataLink
                CallPrivate(link, "mdiDataLink_Load", Nothing, EventArgs.Empty)
                ' With no COM file present, the label keeps the INI port, 31.
                Assert.Equal("COM31", link.lbCOM.Text)
            End Using
        Finally
            gCOMPortSetting = saved
        End Try
    End Sub

    <Fact>
    Public Sub DiameterRecordsAreParsed()
        Dim n = Receive(Transfer(ScannerRecord(2, 3, 3, 13), ScannerRecord(2, 4, 0)))
        Assert.Equal("FF02", gReceptionData(n).DataDiscernment)
        Assert.Equal(2, gReceptionData(n).DataCnt)
        Assert.Equal(13, gReceptionData(n).DiameterData(1).Diameter)
        ' Records of one transfer take consecutive slots, so the second is at n + 1 with its one
        ' reading.
        Assert.Equal("004", gReceptionData(n + 1).DataNo)
        Assert.Equal(1, gReceptionData(n + 1).DataCnt)
    End Sub

End Class

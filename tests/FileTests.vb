''' <summary>
''' Checks saving records to .tdl files and opening them again, refusing files that are not whole
''' .tdl files, the JPEG and CSV export, and closing every window. Each test works in its own
''' temporary directory, which the constructor makes and Finally deletes. Each test writes through
''' the shown main window's fTDLFileWrite and fJpegWrite. An opened file becomes the record at
''' gMeasurementDataCnt and gets a window titled with the file name.
''' </summary>
Public Class FileTests

    ''' <summary>
    ''' The GUID suffix gives each test its own directory, since xUnit builds a new instance for
    ''' every test, so tests never share files.
    ''' </summary>
    Private ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "tdltest" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(Dir)
    End Sub

    <Fact>
    Public Sub CoverRecordSavedAndOpenedAgainIsTheSame()
        Dim n = Receive(Transfer(ScannerRecord(1, 7, 30, 50, 40, 20)))
        Dim child As mdiChild = ShowRecords(n)
        Dim path = IO.Path.Combine(Dir, "cover.tdl")
        Try
            ' Reading 1 is switched off first, so the active flag and the figures it changes are
            ' checked across the round trip.
            CallPrivate(child, "DataActiveProc", 1)
            ShownMain().fTDLFileWrite(n, path)
            Assert.True(ShownMain().OpenOneTDLFile(path))
            ' The opened file sits at gMeasurementDataCnt, apart from the saved record at n, so
            ' the two can be compared field by field.
            Dim opened = gReceptionData(gMeasurementDataCnt)
            Dim saved = gReceptionData(n)
            Assert.Equal("cover.tdl", ShownMain().mdiChildInstance.Text)
            Assert.Equal(gMeasurementDataCnt, opened.MeasurementNo)
            ' A record read from a file starts marked saved.
            Assert.True(opened.SaveFlg)
            ' Fields are looked up by name through reflection on sReceptionData, so a renamed
            ' field fails here with a null reference instead of passing.
            For Each field In {"Measurer", "MeasurementPlace", "MakeDate", "MeasurementDate", "MeasurementTime", "DataNo", "SettingAllowancePuttingOnThickness", "DataCnt", "DataActiveCnt", "MaxValue", "MinValue", "AverageValue", "MaxValue_MinValue", "StandardDeviation"}
                Assert.Equal(GetType(sReceptionData).GetField(field).GetValue(saved), GetType(sReceptionData).GetField(field).GetValue(opened))
            Next
            For i = 0 To 3
                Assert.Equal(saved.Data(i).DataValue, opened.Data(i).DataValue)
                Assert.Equal(saved.Data(i).ADData2, opened.Data(i).ADData2)
                Assert.Equal(saved.Data(i).DataActiveFlg, opened.Data(i).DataActiveFlg)
            Next
            Assert.Equal("田中", opened.Measurer)
        Finally
            CloseAll()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub DiameterRecordSavedAndOpenedAgainIsTheSame()
        Dim n = Receive(Transfer(ScannerRecord(2, 8, 3, 13, 7)))
        Dim path = IO.Path.Combine(Dir, "diameter.tdl")
        Try
            ShownMain().fTDLFileWrite(n, path)
            Assert.True(ShownMain().OpenOneTDLFile(path))
            With gReceptionData(gMeasurementDataCnt)
                ' FF02 marks a diameter record, and DataNo keeps three digits: record 8 reads back
                ' as "008".
                Assert.Equal("FF02", .DataDiscernment)
                Assert.Equal("008", .DataNo)
                Assert.Equal(3, .DataCnt)
                Assert.Equal(13, .DiameterData(1).Diameter)
            End With
            Assert.Equal("diameter.tdl", ShownMain().mdiChildDiameterInstance.Text)
        Finally
            CloseAll()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ASecondStartOpensItsFileAndBringsTheProgramForward()
        Dim n = Receive(Transfer(ScannerRecord(2, 6, 3)))
        Dim path = IO.Path.Combine(Dir, "second.tdl")
        Try
            ShownMain().fTDLFileWrite(n, path)
            ' The arguments carry the file as the second start's command line, with
            ' BringToForeground True; the handler must leave it True.
            Dim e As New ApplicationServices.StartupNextInstanceEventArgs(New ObjectModel.ReadOnlyCollection(Of String)({path}), True)
            ' The handler is called on the application object directly, with no sender.
            CallPrivate(鉄測データリンカ.My.MyProject.Application, "MyApplication_StartupNextInstance", Nothing, e)
            Assert.Equal("second.tdl", ShownMain().mdiChildDiameterInstance.Text)
            Assert.True(e.BringToForeground)
        Finally
            CloseAll()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub FilesThatAreNotTdlAreRefused()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50)))
        Dim data As sReceptionData
        Try
            IO.File.WriteAllText(IO.Path.Combine(Dir, "text.tdl"), "No.,かぶり")
            ' A plain text file with a .tdl name is refused.
            Assert.False(ShownMain().fTDLFileRead(IO.Path.Combine(Dir, "text.tdl"), data))
            ShownMain().fTDLFileWrite(n, IO.Path.Combine(Dir, "whole.tdl"))
            Dim bytes = IO.File.ReadAllBytes(IO.Path.Combine(Dir, "whole.tdl"))
            ' Dropping the last byte of a valid file makes the read fail, so a truncated file is
            ' refused rather than read in part.
            IO.File.WriteAllBytes(IO.Path.Combine(Dir, "cut.tdl"), bytes.Take(bytes.Length - 1).ToArray())
            Assert.False(ShownMain().fTDLFileRead(IO.Path.Combine(Dir, "cut.tdl"), data))
            ' A file that does not exist gives False rather than an exception.
            Assert.False(ShownMain().fTDLFileRead(IO.Path.Combine(Dir, "missing.tdl"), data))
        Finally
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub JpegHoldsTheChartAndCsvTheReadingsWhenTheSettingSaysSo()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50)))
        ' Reading 1 is put in mode 3, so the CSV must write 自動 and - for it.
        gReceptionData(n).Data(1).Mode = 3
        Dim child As mdiChild = ShowRecords(n)
        Dim savedFlg = gJpegSaveSetting
        Try
            ' CSVSaveOnOffFlg 0 writes a Shift_JIS CSV beside the JPEG with the same base name; 1
            ' writes the JPEG alone.
            gJpegSaveSetting.CSVSaveOnOffFlg = 0
            ShownMain().fJpegWrite(n, IO.Path.Combine(Dir, "with.jpg"))
            Using jpeg = Image.FromFile(IO.Path.Combine(Dir, "with.jpg"))
                Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, jpeg.RawFormat.Guid)
                ' The JPEG holds the chart image at its on-screen size.
                Assert.Equal(child.pbJpeg.Image.Size, jpeg.Size)
            End Using
            Assert.Equal({"No.,かぶり,鉄筋径,モード", "1,30,D13,浅", "2,50,自動,-"},
                         IO.File.ReadAllLines(IO.Path.Combine(Dir, "with.csv"), Text.Encoding.GetEncoding("shift_jis")))

            gJpegSaveSetting.CSVSaveOnOffFlg = 1
            ShownMain().fJpegWrite(n, IO.Path.Combine(Dir, "without.jpg"))
            Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "without.jpg")))
            Assert.False(IO.File.Exists(IO.Path.Combine(Dir, "without.csv")))
        Finally
            gJpegSaveSetting = savedFlg
            CloseAll()
            IO.Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub CloseAllClosesEveryWindow()
        ' One transfer of two cover records and one transfer of a diameter record open three child
        ' windows.
        ShowRecords(Receive(Transfer(ScannerRecord(1, 1, 30), ScannerRecord(1, 2, 40))))
        ShowRecords(Receive(Transfer(ScannerRecord(2, 3, 3))))
        Dim last = gMeasurementDataCnt
        Assert.Equal(3, ShownMain().MdiChildren.Length)
        CloseAll()
        Assert.Empty(ShownMain().MdiChildren)
        ' Closing also clears MeasurementNoFlg on the last record.
        Assert.False(gReceptionData(last).MeasurementNoFlg)
    End Sub

End Class

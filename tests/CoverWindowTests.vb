''' <summary>
''' Checks the cover reading window built from a parsed scanner record: its title, its grid and its
''' chart size, and how switching readings off, editing a diameter and deleting a reading change the
''' record's figures. Each test parses a transfer into gReceptionData with Receive and opens the
''' window with ShowRecords. It then drives the window's private handlers through CallPrivate and
''' reads the shared record back. CloseAll in Finally marks every record saved first, so no
''' unsaved-data question holds up the close.
''' </summary>
Public Class CoverWindowTests

    <Fact>
    Public Sub CoverWindowShowsTitleGridAndChart()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50, 40)))
        gReceptionData(n).Data(2).Mode = 3
        Dim child As mdiChild = ShowRecords(n)
        Try
            ' The title joins K, the record's date and time as 20261201102030, its DataNo 001 and
            ' the measurement place that Receive supplies.
            Assert.Equal("K20261201102030_001_橋梁A", child.Text)
            ' Row 1 is the second reading: its number, its cover value 50, diameter code 3 shown
            ' as D13, and mode 1 shown as 浅.
            Assert.Equal("2", child.dgvMark.Item(0, 1).Value)
            Assert.Equal(50, child.dgvMark.Item(1, 1).Value)
            Assert.Equal("D13", child.dgvMark.Item(2, 1).Value)
            Assert.Equal("浅", child.dgvMark.Item(3, 1).Value)
            ' One row a reading, the last too; mode 3 shows 自動 and -.
            Assert.Equal(3, child.dgvMark.Rows.Count)
            Assert.Equal(40, child.dgvMark.Item(1, 2).Value)
            Assert.Equal("自動", child.dgvMark.Item(2, 2).Value)
            Assert.Equal("-", child.dgvMark.Item(3, 2).Value)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ManyReadingsWidenTheChart()
        Dim child As mdiChild = ShowRecords(Receive(Transfer(ScannerRecord(1, 1, New Integer(39) {}))))
        Try
            ' Forty readings give 65 + 15 × 42 + 10 = 705 px, so the chart's width follows the
            ' reading count.
            Assert.Equal(65 + 15 * 42 + 10, child.pbJpeg.Image.Width)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub SwitchingReadingsOffAndOnRecomputesTheFigures()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50, 40, 20)))
        Dim child As mdiChild = ShowRecords(n)
        Try
            ' DataActiveProc on reading 1 switches the 50 off, so the figures cover 30, 40 and 20
            ' only: mean 30, squared deviations 0 + 100 + 100 = 200, 200 / 3 ≈ 66.7, root ≈ 8.16,
            ' shown as 8.2, so the deviation divides by the active count.
            CallPrivate(child, "DataActiveProc", 1)
            With gReceptionData(n)
                Assert.Equal(0, .Data(1).DataActiveFlg)
                Assert.Equal(3, .DataActiveCnt)
                Assert.Equal(40, .MaxValue)
                Assert.Equal(20, .MinValue)
                Assert.Equal(30, .AverageValue)
                Assert.Equal(8.2!, .StandardDeviation)
            End With
            ' A second call on the same reading switches it back on, restoring four active
            ' readings and the maximum of 50.
            CallPrivate(child, "DataActiveProc", 1)
            Assert.Equal(4, gReceptionData(n).DataActiveCnt)
            Assert.Equal(50, gReceptionData(n).MaxValue)
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub ChangingADiameterInTheGridRecomputesOverActiveReadingsAndMarksTheSetUnsaved()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50, 40, 20)))
        Dim child As mdiChild = ShowRecords(n)
        ' mdiMarkEdit, shown modally by the grid click, is answered as a user would: D51, then OK.
        Dim answer As New Timer With {.Interval = 100}
        ' The grid click shows the edit dialog modally, so the test cannot go on until it closes;
        ' the timer ticks on the dialog's message loop, waits until the dialog exists, then stops
        ' itself so that it answers only once.
        AddHandler answer.Tick, Sub()
                                    Dim edit = Application.OpenForms.OfType(Of mdiMarkEdit)().FirstOrDefault()
                                    If edit Is Nothing Then Return
                                    answer.Stop()
                                    ' Index 12 selects D51, which the dialog stores as diameter
                                    ' code 13.
                                    edit.cbDiameter.SelectedIndex = 12
                                    edit.btOK.PerformClick()
                                End Sub
        Try
            ' Reading 1 (value 50) is switched off first, so the recomputed average covers the
            ' edited reading, 40 and 20.
            CallPrivate(child, "DataActiveProc", 1)
            ' SaveFlg is set True here so that the assertion below shows the edit cleared it.
            gReceptionData(n).SaveFlg = True
            child.dgvMark.CurrentCell = child.dgvMark.Item(0, 0)
            answer.Start()
            CallPrivate(child, "dgvMark_Click", Nothing, EventArgs.Empty)
            ' Reading 0 carries AD1 and AD2 of 1000, so its new depth is DepthCal for mode 1 and
            ' D51 on those values.
            Dim depth = CInt(DepthCal(1, "D51", 1000, 1000, 0))
            With gReceptionData(n)
                Assert.Equal(13, .Data(0).Diameter)
                Assert.Equal(depth, .Data(0).DataValue)
                ' The expected average rounds half away from zero over the three active readings.
                Assert.Equal(CInt(Math.Round((depth + 40 + 20) / 3, MidpointRounding.AwayFromZero)), .AverageValue)
                Assert.False(.SaveFlg)
            End With
            Assert.Equal("D51", child.dgvMark.Item(2, 0).Value)
        Finally
            answer.Dispose()
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAnEndReadingRemovesItAndRecomputesTheFigures()
        Dim n = Receive(Transfer(ScannerRecord(1, 1, 30, 50, 40, 20)))
        Dim child As mdiChild = ShowRecords(n)
        Try
            ' Reading 2 (value 40) is switched off before reading 0 (30) is deleted; the deletion
            ' moves 50, 40 and 20 down one place, and the off flag moves with 40 to index 1.
            CallPrivate(child, "DataActiveProc", 2)
            CallPrivate(child, "DeleteData", 0)
            With gReceptionData(n)
                Assert.Equal(3, .DataCnt)
                Assert.Equal(2, .DataActiveCnt)
                Assert.Equal(50, .Data(0).DataValue)
                Assert.Equal(0, .Data(1).DataActiveFlg)
                Assert.Equal(50, .MaxValue)
                Assert.Equal(20, .MinValue)
                ' The active readings are 50 and 20: mean 35, deviations of ±15, so the deviation
                ' is exactly 15.
                Assert.Equal(35, .AverageValue)
                Assert.Equal(15.0!, .StandardDeviation)
            End With
        Finally
            CloseAll()
        End Try
    End Sub

End Class

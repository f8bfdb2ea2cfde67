''' <summary>
''' Checks a diameter record's window: a title of D plus date, time, DataNo and place, and a chart
''' image widened by its ten readings.
''' </summary>
Public Class DiameterWindowTests

    <Fact>
    Public Sub DiameterWindowShowsItsTable()
        Dim child As mdiChildDiameter = ShowRecords(Receive(Transfer(ScannerRecord(2, 5, 3, 4, 7, 13, 0, 2, 5, 6, 8, 9))))
        Try
            Assert.Equal("D20261201102030_005_橋梁A", child.Text)
            ' Ten readings need 120 + 50 × 10 + 10 px, wider than the window's picture.
            Assert.Equal(630, child.pbJpeg.Image.Width)
        Finally
            CloseAll()
        End Try
    End Sub

End Class

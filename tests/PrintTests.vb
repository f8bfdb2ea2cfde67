Imports System.Drawing.Printing

Public Class PrintTests

    ''' <summary>
    ''' Prints pages 1 and 2 through the window's PrintPage handler and returns, for each, whether
    ''' more pages follow and the first and number of readings the page took.
    ''' </summary>
    Private Function PrintTwoPages(ByVal child As Form) As String
        Dim result = ""
        SetPrivate(child, "iPage", 1)
        SetPrivate(child, "iEndPage", 2)
        SetPrivate(child, "iMaxPage", 2)
        Using page As New Bitmap(1100, 800), g = Graphics.FromImage(page)
            For i = 1 To 2
                Dim e As New PrintPageEventArgs(g, New Rectangle(50, 50, 1000, 700), New Rectangle(0, 0, 1100, 800), Nothing)
                CallPrivate(child, "pd_PrintPage", Nothing, e)
                result &= e.HasMorePages & " " & GetPrivate(child, "iStartCnt") & " " & GetPrivate(child, "iDataCnt") & ";"
            Next
        End Using
        Return result
    End Function

    <Fact>
    Public Sub CoverPagesHold25ReadingsAndDiameterPages24()
        Dim cover = ShowRecords(Receive(Transfer(ScannerRecord(1, 1, New Integer(29) {}))))
        Dim diameter = ShowRecords(Receive(Transfer(ScannerRecord(2, 2, New Integer(29) {}))))
        Try
            Assert.Equal("True 1 25;False 26 5;", PrintTwoPages(cover))
            Assert.Equal("True 1 24;False 25 6;", PrintTwoPages(diameter))
        Finally
            CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub AWindowWithNoReadingsPrintsOnePageOnly()
        Dim diameter = ShowRecords(Receive(Transfer(ScannerRecord(2, 2))))
        Try
            ' No readings give a page count, and so an end page, of 0.
            SetPrivate(diameter, "iPage", 1)
            SetPrivate(diameter, "iEndPage", 0)
            Using page As New Bitmap(1100, 800), g = Graphics.FromImage(page)
                Dim e As New PrintPageEventArgs(g, New Rectangle(50, 50, 1000, 700), New Rectangle(0, 0, 1100, 800), Nothing)
                CallPrivate(diameter, "pd_PrintPage", Nothing, e)
                Assert.False(e.HasMorePages)
            End Using
        Finally
            CloseAll()
        End Try
    End Sub

End Class

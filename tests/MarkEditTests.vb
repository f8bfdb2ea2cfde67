''' <summary>
''' Checks the diameter edit dialog, which recomputes a reading's depth from its AD values when a
''' diameter is chosen. Also checks DepthCal, which picks a coefficient row by mode and diameter,
''' then a coefficient set by the AD1 threshold.
''' </summary>
Public Class MarkEditTests

    <Fact>
    Public Sub ChosenDiameterGivesANewDepth()
        ' The dialog needs the main window shown first, since showing it loads the depth table
        ' that DepthCal reads.
        ShownMain()
        Using edit As New mdiMarkEdit
            edit.pDataNo = 1
            edit.pMode = 1
            edit.pDiameter = 3
            edit.pData1 = 10000
            edit.pData2 = 10000
            edit.pExtensionMode = 0
            edit.Show()
            Assert.Equal("D13", Trim(edit.cbDiameter.Text))
            Assert.Equal(CStr(DepthCal(1, "D13", 10000, 10000, 0)), edit.lbDepth.Text)
            Dim before = edit.lbDepth.Text
            ' Index 12 is D51; the depth label follows the selection at once, and OK stores code
            ' 13 in pDiameter.
            edit.cbDiameter.SelectedIndex = 12
            Assert.Equal(CStr(DepthCal(1, "D51", 10000, 10000, 0)), edit.lbDepth.Text)
            Assert.NotEqual(before, edit.lbDepth.Text)
            edit.btOK.PerformClick()
            Assert.Equal(13, edit.pDiameter)
        End Using
    End Sub

    <Fact>
    Public Sub DepthCalPicksItsRowAndCoefficientSet()
        Dim savedData = gDepthData, savedThreshold = M1S1toS2
        Try
            ' Two slots with only the first filled, so no row matches mode 2.
            ReDim gDepthData(1)
            gDepthData(0) = New sDepthData With {.Mode = 1, .Diameter = "D13", .c1 = -10, .d1 = 100, .c2 = -20, .d2 = 150}
            M1S1toS2 = 1000
            ' The expected values fit c × log10(AD) + d: -10 × 4 + 100 = 60 on AD1, and -20 × 2 +
            ' 150 = 110 on AD2 once AD1 is not above M1S1toS2.
            Assert.Equal(60, DepthCal(1, "D13", 10000, 100, 0))     ' AD1 above the threshold: first set
            Assert.Equal(110, DepthCal(1, "D13", 1000, 100, 0))      ' AD1 at the threshold: second set on AD2
            Assert.Equal(57, DepthCal(1, "D13", 10000, 100, 1))     ' extension mode takes 3 off
            Assert.Equal(0, DepthCal(3, "D13", 10000, 100, 0))      ' mode 3 is not computed
            Assert.Equal(0, DepthCal(2, "D13", 10000, 100, 0))      ' no row for the mode
            Assert.Equal(0, DepthCal(1, "D13", 0, 0, 0))            ' a zero AD value gives 0
        Finally
            gDepthData = savedData
            M1S1toS2 = savedThreshold
        End Try
    End Sub

End Class

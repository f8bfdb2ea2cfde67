' Pens and fonts created once when the module is first used and shared by drawing code, so they
' are not rebuilt on each paint. modPaintDispose releases them all together.
Imports System.Drawing

Module modPaint

    Public BlackPen1 As New Pen(Color.Black, 1)
    Public BlackPen2 As New Pen(Color.Black, 2)
    Public LightGrayPen As New Pen(Color.LightGray, 1)
    Public RedPen As New Pen(Color.Red, 1)
    Public BluePen As New Pen(Color.Blue, 1)
    Public GoldPen As New Pen(Color.Gold, 1)
    Public GreenPen As New Pen(Color.Green, 1)

    Public MSUIGothic6RFnt As New Font("MS UI Gothic", 6, FontStyle.Regular)
    Public MSUIGothic8RFnt As New Font("MS UI Gothic", 8, FontStyle.Regular)
    Public MSUIGothic9BFnt As New Font("MS UI Gothic", 9, FontStyle.Bold)
    Public MSUIGothic9RFnt As New Font("MS UI Gothic", 9, FontStyle.Regular)
    Public MSUIGothic12RFnt As New Font("MS UI Gothic", 12, FontStyle.Regular)

    ''' <summary>
    ''' The fields keep referring to the disposed objects afterwards, so call this only once drawing
    ''' is finished for good.
    ''' </summary>
    Sub modPaintDispose()

        BlackPen1.Dispose()
        BlackPen2.Dispose()
        LightGrayPen.Dispose()
        RedPen.Dispose()
        BluePen.Dispose()
        GoldPen.Dispose()
        GreenPen.Dispose()
        
		MSUIGothic6RFnt.Dispose()
		MSUIGothic8RFnt.Dispose()
        MSUIGothic9BFnt.Dispose()
        MSUIGothic9RFnt.Dispose()
		MSUIGothic12RFnt.Dispose()

    End Sub

End Module

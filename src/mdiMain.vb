''' <summary>
''' The program's main window. It reads 鉄測DataLinker.ini at start, opens the transfer and settings
''' dialogs, and reads and writes the records of the child windows as TDL, JPEG and CSV files.
''' </summary>
Public Class mdiMain

    ''' <summary>
    ''' The child window opened last; mdiDataLink's fmdiChildShow fills these.
    ''' </summary>
    Public mdiChildInstance As mdiChild
    Public mdiChildDiameterInstance As mdiChildDiameter

    ''' <summary>
    ''' TDL header lengths in bytes, then the bytes of one reading. DataCnt lies at byte 74 of a
    ''' cover record (FF01), which has eleven bytes a reading, and at byte 73 of a diameter record
    ''' (FF02), which has one.
    ''' </summary>
    Private Const TDL_COVER_HEADER = 85
    Private Const TDL_COVER_READING = 11
    Private Const TDL_DIAMETER_HEADER = 76

    ''' <summary>
    ''' Startup order: settings go into the globals, then the splash is shown, then any .tdl files
    ''' from the command line are opened. Settings are read first, so a window opened from the
    ''' command line already sees the port, measurement and depth-table settings.
    ''' </summary>
    Private Sub mdiMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim IniPath As String = Application.StartupPath & "\" & INI_FILE
        Dim i As Long
        Dim No As String

        ' One Try covers every key. The first failure skips all later keys, but fields already
        ' read keep their values. The window still loads after the message.
        Try
            With gCOMPortSetting
                .COMPort = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COM, "COMPort", "20", IniPath))
                .BaudRate = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COM, "BaudRate", "9600", IniPath))
                .ParityBit = IniFileRead(INI_FILE_DAIKOUMOKU_COM, "ParityBit", "N", IniPath)
                .DataBit = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COM, "DataBit", "8", IniPath))
                .StopBit = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COM, "StopBit", "1", IniPath))
                .Handshake = IniFileRead(INI_FILE_DAIKOUMOKU_COM, "Handshake", "None", IniPath)
                .TimeOut = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COM, "TimeOut", "10", IniPath))
            End With

            With gMeasurementInformation
                .Measurer = IniFileRead(INI_FILE_DAIKOUMOKU_COMMON, "Measurer", "", IniPath)
                .MeasurementPlace = IniFileRead(INI_FILE_DAIKOUMOKU_COMMON, "MeasurementPlace", "", IniPath)
                .SettingAllowancePuttingOnThickness = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COMMON, "SettingAllowancePuttingOnThickness", "0", IniPath))
            End With
            ' fJpegWrite writes the CSV only while this flag is 0, so a missing key (default "0")
            ' means CSV files are written.
            gJpegSaveSetting.CSVSaveOnOffFlg = Val(IniFileRead(INI_FILE_DAIKOUMOKU_COMMON, "CSVSaveOnOffFlg", "0", IniPath))

            ' Rows are keyed by the structure's field names with the row number after "_", from 1.
            ' DepthCal reads indexes 0 to UBound - 1, so the array gets one slot more than its rows.
            M1S1toS2 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "M1S1toS2", "0", IniPath))
            ' With DepthDataCnt 0 the ReDim below still makes one slot, and the loop does not run.
            gDepthDataCnt = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "DepthDataCnt", "0", IniPath))
            ReDim gDepthData(gDepthDataCnt)
            For i = 0 To gDepthDataCnt - 1
                ' Row index i maps to key suffix i + 1; for example, i = 2 reads "Mode_3",
                ' "Diameter_3" and so on.
                No = "_" & (i + 1)
                With gDepthData(i)
                    .Mode = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "Mode" & No, "0", IniPath))
                    .Diameter = IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "Diameter" & No, "", IniPath)
                    .a1 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "a1" & No, "0", IniPath))
                    .b1 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "b1" & No, "0", IniPath))
                    .c1 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "c1" & No, "0", IniPath))
                    .d1 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "d1" & No, "0", IniPath))
                    .a2 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "a2" & No, "0", IniPath))
                    .b2 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "b2" & No, "0", IniPath))
                    .c2 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "c2" & No, "0", IniPath))
                    .d2 = Val(IniFileRead(INI_FILE_DAIKOUMOKU_DEPTHTABLE, "d2" & No, "0", IniPath))
                End With
            Next
        Catch ex As Exception
            MsgBox("設定ファイルの読み込みでエラーが発生しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        End Try

        ' The splash is shown without waiting, so the command-line files below open behind or
        ' beside it.
        mdiSplashScreen.Show()

        ' A .tdl given at the first start opens here; later starts hand theirs to StartupNextInstance.
        For Each foundFile As String In My.Application.CommandLineArgs
            ' UCase makes the extension test case-insensitive, so "a.tdl" and "A.TDL" both open.
            ' Arguments with any other extension are ignored without a message.
            If UCase(IO.Path.GetExtension(foundFile)) = ".TDL" Then
                Call OpenOneTDLFile(foundFile)
            End If
        Next
    End Sub

    Private Sub mdiMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This runs once, when the main window has closed and its child windows are already gone.
        modPaintDispose()
    End Sub

    Private Sub tmFileMenu開く_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu開く.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "TDLファイル (*.tdl)|*.tdl"
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' A cancelled dialog opens nothing; a failed read gives its message inside
            ' OpenOneTDLFile.
            Call OpenOneTDLFile(dlg.FileName)
        End If
    End Sub

    Private Sub tmFileMenuデータ転送_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenuデータ転送.Click
        Dim dlg As New mdiDataLink
        dlg.ShowDialog(Me)
        ' ShowDialog does not dispose the form, so it is disposed here after the dialog closes.
        dlg.Dispose()
    End Sub

    Private Sub tmFileMenu設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu設定.Click
        Dim dlg As New mdiInitialization
        ' Same pattern as the transfer dialog: modal, then disposed.
        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    Private Sub tmFileMenu終了_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu終了.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads one TDL file into a new gReceptionData entry and opens its window. A file that can't
    ''' be read or isn't a TDL file gives an error message, adds nothing and returns False.
    ''' </summary>
    Public Function OpenOneTDLFile(ByVal pFileName As String) As Boolean
        ' On a failed read, whatever fTDLFileRead put into Data is dropped, and the global count
        ' is not touched.
        Dim Data As sReceptionData

        If fTDLFileRead(pFileName, Data) = False Then
            MsgBox("TDLファイルを読み込めませんでした。" & vbCrLf & pFileName, MsgBoxStyle.Critical)
            Return False
        End If

        ' Entries start at index 1 and index 0 stays unused, so gMeasurementDataCnt is both the
        ' count and the highest index. With two records loaded, the next file goes into
        ' gReceptionData(3) with MeasurementNo 3.
        gMeasurementDataCnt = gMeasurementDataCnt + 1
        ReDim Preserve gReceptionData(gMeasurementDataCnt)
        Data.MeasurementNo = gMeasurementDataCnt
        gReceptionData(gMeasurementDataCnt) = Data

        ' The start number is set equal to the new index, so the range from start number to count
        ' holds only this record.
        gMeasurementDataStartNo = gMeasurementDataCnt
        mdiDataLink.fmdiChildShow()
        Return True
    End Function

    ''' <summary>
    ''' Asks for a file name, proposing TDLFileName or the name the record's window shows on load,
    ''' and writes record n there. Cancel and a write error give False.
    ''' </summary>
    Public Function TDLfileSave(ByVal n As Integer) As Boolean
        ' The proposed name comes from fDefaultFileName: the stored name without extension, or one
        ' built from the record.
        Dim FileName As String = fAskSaveFile(n, "TDLファイル (*.tdl)|*.tdl", ".tdl")
        If FileName = "" Then
            Return False
        End If
        ' On success fTDLSaveAs stores the new file name and sets SaveFlg; a cancelled dialog
        ' changes neither.
        Return fTDLSaveAs(n, FileName)
    End Function

    ''' <summary>
    ''' Asks once for a folder and writes the record of every open child window there.
    ''' </summary>
    Public Function AllTDLSave() As Boolean
        ' A cancelled folder dialog saves nothing and returns False.
        Dim Folder As String = fAskFolder()
        If Folder = "" Then
            Return False
        End If
        ' frm is an Object so that pMeasurementDataCnt and Text bind late. The same code then
        ' serves both mdiChild and mdiChildDiameter windows.
        For Each frm As Object In Me.MdiChildren
            ' WriteAllBytes replaces a file of the same name without asking. The loop stops at the
            ' first failure, and files already written stay written.
            If fTDLSaveAs(frm.pMeasurementDataCnt, IO.Path.Combine(Folder, fDefaultFileName(frm.pMeasurementDataCnt) & ".tdl")) = False Then
                Return False
            End If
            ' The title becomes the stored name with its extension, and only after that record's
            ' save succeeded.
            frm.Text = gReceptionData(frm.pMeasurementDataCnt).TDLFileName
        Next
        Return True
    End Function

    ''' <summary>
    ''' Saves the chart of record n's window as JPEG, and its readings as CSV when the setting says so.
    ''' </summary>
    Public Function JpegSave(ByVal n As Integer) As Boolean
        Dim FileName As String = fAskSaveFile(n, "JPEGファイル (*.jpg)|*.jpg", ".jpg")
        If FileName = "" Then
            Return False
        End If
        Return fJpegSaveAs(n, FileName)
    End Function

    ''' <summary>
    ''' Asks once for a folder and saves JPEG (and CSV) there for each record in gJpegSelectData,
    ''' whose last slot is unused.
    ''' </summary>
    Public Function AllJpegSave() As Boolean
        Dim Folder As String = fAskFolder()
        Dim i As Integer
        If Folder = "" Then
            Return False
        End If
        ' For example, with UBound 3 the records in slots 0, 1 and 2 are saved. A failure stops
        ' the loop, and earlier JPEG and CSV files remain.
        For i = 0 To UBound(gJpegSelectData) - 1
            If fJpegSaveAs(gJpegSelectData(i), IO.Path.Combine(Folder, fDefaultFileName(gJpegSelectData(i)) & ".jpg")) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Closes every child window; each one's FormClosing asks about unsaved data.
    ''' </summary>
    Public Sub AllFormClose()
        ' MdiChildren returns an array, so closing windows does not disturb the loop. A window
        ' whose FormClosing cancels stays open, and the loop goes on.
        For Each frm As Form In Me.MdiChildren
            frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' TDLFileName without its extension, or for a record without one the title its window gets on
    ''' load: K (FF01) or D, yyyyMMdd, HHmmss, then _DataNo_MeasurementPlace.
    ''' </summary>
    Private Function fDefaultFileName(ByVal n As Integer) As String
        With gReceptionData(n)
            If .TDLFileName <> "" Then
                ' The extension is dropped so that callers can append ".tdl" or ".jpg" themselves.
                Return IO.Path.GetFileNameWithoutExtension(.TDLFileName)
            End If
            ' For example, a diameter record with DataNo "12" and place "A" gives "D", 8 date
            ' digits and 6 time digits, then "_12_A". CDate uses the current culture and raises an
            ' error if the stored text is not a date.
            Return IIf(.DataDiscernment = "FF01", "K", "D") & Format(CDate(.MeasurementDate), "yyyyMMdd") & Format(CDate(.MeasurementTime), "HHmmss") & "_" & .DataNo & "_" & .MeasurementPlace
        End With
    End Function

    ''' <summary>
    ''' A SaveFileDialog proposing record n's default name; "" when cancelled.
    ''' </summary>
    Private Function fAskSaveFile(ByVal n As Integer, ByVal pFilter As String, ByVal pExtension As String) As String
        Dim dlg As New SaveFileDialog
        dlg.Filter = pFilter
        dlg.FileName = fDefaultFileName(n) & pExtension
        ' Any result other than OK, including Cancel, gives "", which callers treat as "do
        ' nothing".
        If dlg.ShowDialog(Me) <> DialogResult.OK Then
            Return ""
        End If
        Return dlg.FileName
    End Function

    Private Function fAskFolder() As String
        Dim dlg As New FolderBrowserDialog
        ' "" again means cancelled; callers check for it before writing anything.
        If dlg.ShowDialog(Me) <> DialogResult.OK Then
            Return ""
        End If
        Return dlg.SelectedPath
    End Function

    Private Function fJpegSaveAs(ByVal n As Integer, ByVal pFileName As String) As Boolean
        Try
            ' Any exception from fJpegWrite, such as a missing image or a locked file, becomes a
            ' message and False.
            fJpegWrite(n, pFileName)
        Catch ex As Exception
            MsgBox("JPEG保存に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
        Return True
    End Function

    Private Function fTDLSaveAs(ByVal n As Integer, ByVal pFileName As String) As Boolean
        Try
            ' On failure the record keeps its old name and SaveFlg, so it still counts as unsaved
            ' where SaveFlg is checked.
            fTDLFileWrite(n, pFileName)
        Catch ex As Exception
            MsgBox("ファイル保存に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try
        ' Only the file name is kept, without its folder; a later TDLfileSave proposes it in the
        ' dialog.
        gReceptionData(n).TDLFileName = IO.Path.GetFileName(pFileName)
        gReceptionData(n).SaveFlg = True
        Return True
    End Function

    ''' <summary>
    ''' Writes record n as a TDL file: the fields of sTDLFiles (cover) or sTDLDiameterFiles
    ''' (diameter) in order, text in Shift_JIS padded with spaces, numbers unsigned big-endian.
    ''' </summary>
    Friend Sub fTDLFileWrite(ByVal n As Integer, ByVal pFileName As String)
        Dim Bytes As New List(Of Byte)
        Dim i As Integer

        With gReceptionData(n)
            ' Every DataDiscernment other than "FF01" is written as a diameter record with
            ' identifier FF 02.
            If .DataDiscernment = "FF01" Then
                Dim f As sTDLFiles
                f.DataDiscernment = New Byte() {&HFF, &H1}
                ' Each text field is cut or space-padded to its fixed width, so the header length
                ' stays constant whatever the text.
                f.Measurer = fTextBytes(.Measurer, 20)
                f.MeasurementPlace = fTextBytes(.MeasurementPlace, 20)
                f.MakeDate = fTextBytes(.MakeDate, 10)
                f.MeasurementDate = fTextBytes(.MeasurementDate, 10)
                f.MeasurementTime = fTextBytes(.MeasurementTime, 8)
                ' This field and the five value fields below take one byte each in the file.
                f.SettingAllowancePuttingOnThickness = .SettingAllowancePuttingOnThickness
                f.DataNo = fTextBytes(.DataNo, 3)
                ' DataCnt takes three bytes; for example, 300 becomes 00 01 2C. fTDLFileRead
                ' decodes it from bytes 74 to 76.
                f.DataCnt = fNumberBytes(.DataCnt, 3)
                f.MaxValue = .MaxValue
                f.MinValue = .MinValue
                f.AverageValue = .AverageValue
                f.MaxValue_MinValue = .MaxValue_MinValue
                ' These four bytes are in the machine's byte order, not big-endian;
                ' BitConverter.ToSingle reverses them on reading.
                f.StandardDeviation = BitConverter.GetBytes(.StandardDeviation)
                ' With DataCnt 0 each array is sized -1, which is an empty array, and both loops
                ' below are skipped.
                ReDim f.DataValue(.DataCnt - 1), f.ADData1(.DataCnt - 1), f.ADData2(.DataCnt - 1), f.Diameter(.DataCnt - 1), f.Mode(.DataCnt - 1), f.ExtensionMode(.DataCnt - 1), f.DataActiveFlg(.DataCnt - 1)
                For i = 0 To .DataCnt - 1
                    f.DataValue(i) = .Data(i).DataValue
                    f.ADData1(i).ADData = fNumberBytes(.Data(i).ADData1, 3)
                    f.ADData2(i).ADData = fNumberBytes(.Data(i).ADData2, 3)
                    f.Diameter(i) = .Data(i).Diameter
                    f.Mode(i) = .Data(i).Mode
                    f.ExtensionMode(i) = .Data(i).ExtensionMode
                    f.DataActiveFlg(i) = .Data(i).DataActiveFlg
                Next

                ' The order of these appends is the file layout. It must match the fTake order in
                ' fTDLFileRead and sum to TDL_COVER_HEADER before the readings.
                Bytes.AddRange(f.DataDiscernment)
                Bytes.AddRange(f.Measurer)
                Bytes.AddRange(f.MeasurementPlace)
                Bytes.AddRange(f.MakeDate)
                Bytes.AddRange(f.MeasurementDate)
                Bytes.AddRange(f.MeasurementTime)
                Bytes.Add(f.SettingAllowancePuttingOnThickness)
                Bytes.AddRange(f.DataNo)
                Bytes.AddRange(f.DataCnt)
                Bytes.Add(f.MaxValue)
                Bytes.Add(f.MinValue)
                Bytes.Add(f.AverageValue)
                Bytes.Add(f.MaxValue_MinValue)
                Bytes.AddRange(f.StandardDeviation)
                ' Each pass appends 1 + 3 + 3 + 1 + 1 + 1 + 1 = 11 bytes, so a file with 10
                ' readings is 85 + 110 = 195 bytes.
                For i = 0 To .DataCnt - 1
                    Bytes.Add(f.DataValue(i))
                    Bytes.AddRange(f.ADData1(i).ADData)
                    Bytes.AddRange(f.ADData2(i).ADData)
                    Bytes.Add(f.Diameter(i))
                    Bytes.Add(f.Mode(i))
                    Bytes.Add(f.ExtensionMode(i))
                    Bytes.Add(f.DataActiveFlg(i))
                Next
            Else
                Dim f As sTDLDiameterFiles
                f.DataDiscernment = New Byte() {&HFF, &H2}
                f.Measurer = fTextBytes(.Measurer, 20)
                f.MeasurementPlace = fTextBytes(.MeasurementPlace, 20)
                f.MakeDate = fTextBytes(.MakeDate, 10)
                f.MeasurementDate = fTextBytes(.MeasurementDate, 10)
                f.MeasurementTime = fTextBytes(.MeasurementTime, 8)
                f.DataNo = fTextBytes(.DataNo, 3)
                f.DataCnt = fNumberBytes(.DataCnt, 3)
                ' One byte per reading: a 5-reading diameter file is 76 + 5 = 81 bytes.
                ReDim f.DiameterData(.DataCnt - 1)
                For i = 0 To .DataCnt - 1
                    f.DiameterData(i) = .DiameterData(i).Diameter
                Next

                Bytes.AddRange(f.DataDiscernment)
                Bytes.AddRange(f.Measurer)
                Bytes.AddRange(f.MeasurementPlace)
                Bytes.AddRange(f.MakeDate)
                Bytes.AddRange(f.MeasurementDate)
                Bytes.AddRange(f.MeasurementTime)
                Bytes.AddRange(f.DataNo)
                Bytes.AddRange(f.DataCnt)
                Bytes.AddRange(f.DiameterData)
            End If
        End With

        ' The file is written only once the whole byte list is built, so an error while building
        ' leaves any existing file unchanged.
        IO.File.WriteAllBytes(pFileName, Bytes.ToArray())
    End Sub

    ''' <summary>
    ''' Reads a TDL file into pData, field by field through sTDLFiles or sTDLDiameterFiles. False
    ''' when the file can't be read or its identifier or length isn't that of a TDL file.
    ''' </summary>
    Friend Function fTDLFileRead(ByVal pFileName As String, ByRef pData As sReceptionData) As Boolean
        Dim Bytes() As Byte
        Dim p As Integer
        Dim i As Integer

        Try
            ' A read failure returns False without a message; OpenOneTDLFile shows the message.
            Bytes = IO.File.ReadAllBytes(pFileName)
        Catch ex As Exception
            Return False
        End Try
        ' Only FF 01 and FF 02 are accepted as identifiers, and every other file is rejected here.
        If Bytes.Length < 2 OrElse Bytes(0) <> &HFF OrElse (Bytes(1) <> &H1 And Bytes(1) <> &H2) Then
            Return False
        End If

        With pData
            If Bytes(1) = &H1 Then
                ' OrElse checks the 85-byte minimum before bytes 74 to 76 are read. The length
                ' must then be exact: a count of 00 00 0A needs exactly 195 bytes, so extra or
                ' missing bytes reject the file.
                If Bytes.Length < TDL_COVER_HEADER OrElse Bytes.Length <> TDL_COVER_HEADER + TDL_COVER_READING * fBytesNumber(Bytes, 74, 3) Then
                    Return False
                End If
                Dim f As sTDLFiles
                ' p moves forward through fTake. After the header it stands at 85, where the
                ' readings start.
                p = 0
                f.DataDiscernment = fTake(Bytes, p, 2)
                f.Measurer = fTake(Bytes, p, 20)
                f.MeasurementPlace = fTake(Bytes, p, 20)
                f.MakeDate = fTake(Bytes, p, 10)
                f.MeasurementDate = fTake(Bytes, p, 10)
                f.MeasurementTime = fTake(Bytes, p, 8)
                ' A one-byte take is indexed at 0 to get the byte itself.
                f.SettingAllowancePuttingOnThickness = fTake(Bytes, p, 1)(0)
                f.DataNo = fTake(Bytes, p, 3)
                f.DataCnt = fTake(Bytes, p, 3)
                f.MaxValue = fTake(Bytes, p, 1)(0)
                f.MinValue = fTake(Bytes, p, 1)(0)
                f.AverageValue = fTake(Bytes, p, 1)(0)
                f.MaxValue_MinValue = fTake(Bytes, p, 1)(0)
                f.StandardDeviation = fTake(Bytes, p, 4)

                .DataDiscernment = "FF01"
                .Measurer = fBytesText(f.Measurer)
                .MeasurementPlace = fBytesText(f.MeasurementPlace)
                .MakeDate = fBytesText(f.MakeDate)
                .MeasurementDate = fBytesText(f.MeasurementDate)
                .MeasurementTime = fBytesText(f.MeasurementTime)
                .DataNo = fBytesText(f.DataNo)
                .SettingAllowancePuttingOnThickness = f.SettingAllowancePuttingOnThickness
                .DataCnt = fBytesNumber(f.DataCnt, 0, 3)
                .MaxValue = f.MaxValue
                .MinValue = f.MinValue
                .AverageValue = f.AverageValue
                .MaxValue_MinValue = f.MaxValue_MinValue
                .StandardDeviation = BitConverter.ToSingle(f.StandardDeviation, 0)
                .DataActiveCnt = 0
                ' Sized DataCnt, not DataCnt - 1, so one trailing slot beyond the readings stays
                ' at its default.
                ReDim .Data(.DataCnt)
                For i = 0 To .DataCnt - 1
                    .Data(i).DataValue = fTake(Bytes, p, 1)(0)
                    .Data(i).ADData1 = fBytesNumber(fTake(Bytes, p, 3), 0, 3)
                    .Data(i).ADData2 = fBytesNumber(fTake(Bytes, p, 3), 0, 3)
                    .Data(i).Diameter = fTake(Bytes, p, 1)(0)
                    .Data(i).Mode = fTake(Bytes, p, 1)(0)
                    .Data(i).ExtensionMode = fTake(Bytes, p, 1)(0)
                    .Data(i).DataActiveFlg = fTake(Bytes, p, 1)(0)
                    ' Only the exact value 1 counts as active; any other flag byte counts as
                    ' inactive.
                    If .Data(i).DataActiveFlg = 1 Then .DataActiveCnt = .DataActiveCnt + 1
                Next
            Else
                ' The count lies one byte earlier than in a cover record, because the diameter
                ' header has no allowance byte. A count of 5 needs exactly 81 bytes.
                If Bytes.Length < TDL_DIAMETER_HEADER OrElse Bytes.Length <> TDL_DIAMETER_HEADER + fBytesNumber(Bytes, 73, 3) Then
                    Return False
                End If
                Dim f As sTDLDiameterFiles
                p = 0
                f.DataDiscernment = fTake(Bytes, p, 2)
                f.Measurer = fTake(Bytes, p, 20)
                f.MeasurementPlace = fTake(Bytes, p, 20)
                f.MakeDate = fTake(Bytes, p, 10)
                f.MeasurementDate = fTake(Bytes, p, 10)
                f.MeasurementTime = fTake(Bytes, p, 8)
                f.DataNo = fTake(Bytes, p, 3)
                f.DataCnt = fTake(Bytes, p, 3)
                ' The length check has already made the rest exactly DataCnt bytes; with DataCnt 0
                ' this takes an empty array.
                f.DiameterData = fTake(Bytes, p, Bytes.Length - p)

                .DataDiscernment = "FF02"
                .Measurer = fBytesText(f.Measurer)
                .MeasurementPlace = fBytesText(f.MeasurementPlace)
                .MakeDate = fBytesText(f.MakeDate)
                .MeasurementDate = fBytesText(f.MeasurementDate)
                .MeasurementTime = fBytesText(f.MeasurementTime)
                .DataNo = fBytesText(f.DataNo)
                .DataCnt = fBytesNumber(f.DataCnt, 0, 3)
                ' Diameter readings have no active flag, so every reading counts as active.
                .DataActiveCnt = .DataCnt
                ReDim .DiameterData(.DataCnt)
                For i = 0 To .DataCnt - 1
                    .DiameterData(i).Diameter = f.DiameterData(i)
                Next
            End If
            .TDLFileName = IO.Path.GetFileName(pFileName)
            ' The record now matches a file on disk, so it starts out as saved.
            .SaveFlg = True
            .MeasurementNoFlg = True
        End With
        Return True
    End Function

    ''' <summary>
    ''' Saves the chart of record n's open window as JPEG and, when CSVSaveOnOffFlg is 0 (する), its
    ''' readings as a Shift_JIS CSV of the same name, as the window's grid shows them.
    ''' </summary>
    Friend Sub fJpegWrite(ByVal n As Integer, ByVal pFileName As String)
        Dim Csv As New System.Text.StringBuilder
        Dim i As Integer

        ' Every open window showing record n saves its chart. If no window shows it, no JPEG is
        ' written, but the CSV below still is. A window without an image raises an error, which
        ' fJpegSaveAs reports.
        For Each frm As Object In Me.MdiChildren
            If frm.pMeasurementDataCnt = n Then
                ' Any child that is not an mdiChild is treated as an mdiChildDiameter.
                If TypeOf frm Is mdiChild Then
                    CType(frm, mdiChild).pbJpeg.Image.Save(pFileName, Imaging.ImageFormat.Jpeg)
                Else
                    CType(frm, mdiChildDiameter).pbJpeg.Image.Save(pFileName, Imaging.ImageFormat.Jpeg)
                End If
            End If
        Next
        ' A nonzero flag stops here, after the JPEG, so no CSV is written.
        If gJpegSaveSetting.CSVSaveOnOffFlg <> 0 Then
            Exit Sub
        End If

        With gReceptionData(n)
            If .DataDiscernment = "FF01" Then
                Csv.Append("No.,かぶり,鉄筋径,モード" & vbCrLf)
                For i = 0 To .DataCnt - 1
                    ' Rows are numbered from 1. When fIndextoMode gives "-" for the mode, the
                    ' diameter column reads 自動 instead of the expected diameter.
                    Csv.Append((i + 1) & "," & .Data(i).DataValue & "," & _
                               IIf(fIndextoMode(.Data(i).Mode) = "-", "自動", fsExpectationReinforcedConcreteDiameter(.Data(i).Diameter)) & "," & _
                               fIndextoMode(.Data(i).Mode) & vbCrLf)
                Next
            Else
                Csv.Append("No.,鉄筋径" & vbCrLf)
                For i = 0 To .DataCnt - 1
                    Csv.Append((i + 1) & "," & fsExpectationReinforcedConcreteDiameter(.DiameterData(i).Diameter) & vbCrLf)
                Next
            End If
        End With
        ' The CSV takes the JPEG's path with ".csv", so "a.jpg" writes "a.csv" beside it and
        ' replaces any file of that name.
        IO.File.WriteAllText(IO.Path.ChangeExtension(pFileName, ".csv"), Csv.ToString(), System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Private Function fTextBytes(ByVal pText As String, ByVal pLength As Integer) As Byte()
        ' pLength spaces are appended before encoding, so the bytes always reach pLength; the
        ' ReDim then cuts them. For example, "AB" with length 3 gives 41 42 20. Text longer than
        ' pLength bytes is cut, and the cut can fall inside a two-byte Shift_JIS character.
        Dim Bytes() As Byte = System.Text.Encoding.GetEncoding("shift_jis").GetBytes(pText & Space(pLength))
        ReDim Preserve Bytes(pLength - 1)
        Return Bytes
    End Function

    Private Function fBytesText(ByVal pBytes() As Byte) As String
        ' Trim removes the padding, and with it any spaces the original text had at either end.
        Return Trim(System.Text.Encoding.GetEncoding("shift_jis").GetString(pBytes))
    End Function

    ''' <summary>
    ''' Writes the lowest byte last, giving big-endian: 70000 with length 3 gives 01 11 70. Bits
    ''' above pLength bytes are dropped.
    ''' </summary>
    Private Function fNumberBytes(ByVal pValue As Long, ByVal pLength As Integer) As Byte()
        Dim Bytes(pLength - 1) As Byte
        Dim i As Integer
        For i = pLength - 1 To 0 Step -1
            Bytes(i) = pValue And &HFF
            pValue = pValue >> 8
        Next
        Return Bytes
    End Function

    ''' <summary>
    ''' The function name is the accumulator and starts at 0. For 00 01 2C it goes 0, then 1, then 1
    ''' * 256 + 44 = 300.
    ''' </summary>
    Private Function fBytesNumber(ByVal pBytes() As Byte, ByVal pStart As Integer, ByVal pLength As Integer) As Long
        Dim i As Integer
        For i = pStart To pStart + pLength - 1
            fBytesNumber = fBytesNumber * 256 + pBytes(i)
        Next
    End Function

    ''' <summary>
    ''' Copies pLength bytes starting at pPosition and moves pPosition past them. Array.Copy raises
    ''' an error past the end, which the length checks in fTDLFileRead prevent. A length of 0 gives
    ''' an empty array.
    ''' </summary>
    Private Function fTake(ByVal pBytes() As Byte, ByRef pPosition As Integer, ByVal pLength As Integer) As Byte()
        Dim Part(pLength - 1) As Byte
        Array.Copy(pBytes, pPosition, Part, 0, pLength)
        pPosition = pPosition + pLength
        Return Part
    End Function

End Class

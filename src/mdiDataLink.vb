' Receives a measurement transfer from the instrument over a serial port and turns it into records
' appended to the shared gReceptionData array. The Load handler and the receive button look up the
' port among the Windows serial devices through GetUseComNo. MainProc then opens the port, polls
' it in fReceptionProc until FF FF or a timeout, and asks for the measurer and place, plus the
' allowed cover for FF 01 data. It then dispatches on the first two bytes to one of two parsers,
' which note gMeasurementDataStartNo so that fmdiChildShow can open one child window per new
' record. Every exit path of MainProc sets ec.COMnClose to 0, and closing the form stores the port
' number from the label in the INI file.
Option Strict Off
Option Explicit On

Public Class mdiDataLink
#Region "定数定義"

#End Region

#Region "変数定義"
    ''' <summary>
    ''' Raw bytes of one transfer, filled by fReceptionProc from index 0; its upper bound equals
    ''' fReceptionCnt, so one spare element always sits past the last received byte.
    ''' </summary>
    Private fReceptionData() As Byte
    ''' <summary>
    ''' Number of bytes actually received into fReceptionData.
    ''' </summary>
    Private fReceptionCnt As Integer
    ''' <summary>
    ''' Measurer, place and allowed cover are chosen in MainProc after reception and copied into
    ''' every record the parsers create in that transfer.
    ''' </summary>
    Private fMeasurer As String
    Private fMeasurementPlace As String
    Private fMakeDate As String
    Private fMeasurementDate As String
    Private fSettingAllowancePuttingOnThickness As Integer
#End Region

    Private Sub mdiDataLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The label first shows the configured port, so it stays on screen when no matching
            ' device is found below.
            lbCOM.Text = "COM" & gCOMPortSetting.COMPort

            Dim RtnString As String
            ' 有効なUSEポートの取得　（DJ-XXで使えるポート設定無効の場合はコメント化）
            Dim strUseComNo As String      '有効なUSEポートの通番("COM20" , “COM22”...)
            Dim Str検索文字列 As String    ' ex) "Silicon Labs CP210"

            ' GetUseComNo returns the names of all serial devices, one per line; the search string
            ' picks the device's line among them.
            strUseComNo = GetUseComNo()
            Str検索文字列 = "Silicon Labs CP210" ' EU-10pで使用しているポートの検索文字列

            Dim Pos As Integer
            Pos = InStr(strUseComNo, Str検索文字列)  ' 有効なポートり検索
            If Pos = 0 Then Exit Sub

            ' Taking the text from 40 characters past the match start, the part before the next
            ' ')' becomes the label, for example "COM20". From its fourth character, "20" becomes
            ' the configured port number.
            RtnString = clsString.Mid(strUseComNo, Pos + 40)
            Pos = InStr(RtnString, ")")
            RtnString = clsString.Mid(RtnString, 1, Pos - 1)
            lbCOM.Text = RtnString
            gCOMPortSetting.COMPort = clsString.Mid(RtnString, 4)
            Exit Sub

        Catch ex As Exception
            ' Any failure while looking up the port shows an error and closes the form.
            MsgBox("エラーが発生しました。", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    Private Sub mdiDataLink_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Writing Mid(lbCOM.Text, 4) stores only the number, so "COM20" saves "20" and the next
        ' start shows the last port used.
        ec.COMnClose = 0
        IniFileWrite(INI_FILE_DAIKOUMOKU_COM, "COMPort", Mid(lbCOM.Text, 4), Application.StartupPath & "\" & INI_FILE)
    End Sub

    Private Sub bt受信処理開始_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt受信処理開始.Click
        Dim strUseComNo As String      '有効なUSEポートの通番("COM20" , “COM22”...)
        Dim Str検索文字列 As String    ' ex) "Silicon Labs CP210"
        Dim RtnString As String

        strUseComNo = GetUseComNo()
        Str検索文字列 = "Silicon Labs CP210" ' EU-10pで使用しているポートの検索文字列

        Dim Pos As Integer
        Pos = InStr(strUseComNo, Str検索文字列)  ' 有効なポートり検索
        ' With no matching device, the port read from the settings, which the label shows, is used.
        If Pos <> 0 Then
            RtnString = clsString.Mid(strUseComNo, Pos + 40)
            Pos = InStr(RtnString, ")")
            RtnString = clsString.Mid(RtnString, 1, Pos - 1)
            lbCOM.Text = RtnString
            gCOMPortSetting.COMPort = clsString.Mid(RtnString, 4)
        End If

        ' The form stays disabled while MainProc runs, because the reception loop calls DoEvents
        ' and a second click would otherwise start a nested transfer.
        Me.Enabled = False
        Call MainProc()
        Me.Enabled = True
    End Sub

    Private Sub btキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btキャンセル.Click
        Me.Close()
    End Sub

    Private Sub MainProc()
        Try
            Dim Rtn As Boolean

            ' Opening clears the input buffer, so the user is asked to start sending only after
            ' the port is ready; only bytes arriving after that count.
            Rtn = fCOMPortOpenProc()
            If Rtn = False Then
                ec.COMnClose = 0
                Exit Sub
            End If

            If MsgBox("データ転送処理を開始します。" & vbCrLf & "OKボタン押下後に本体のデータ転送を" & _
                    "開始して下さい。", MsgBoxStyle.Question Or MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                ec.COMnClose = 0
                Exit Sub
            End If

            Rtn = fReceptionProc()
            If Rtn = False Then
                ec.COMnClose = 0
                Exit Sub
            End If

            ' The prompts come after reception, so one measurer, place and allowed cover apply to
            ' every record of this transfer. Empty or blank input falls back to the defaults in
            ' gMeasurementInformation, and longer input is cut to 10 characters.
            fMeasurer = InputBox("測定者名を10文字以内で入力してください。" & vbCrLf & "未入力の場合は初期設定値が設定されます。", "測定者名入力")
            If Trim(fMeasurer) = "" Then
                fMeasurer = gMeasurementInformation.Measurer
            Else
                fMeasurer = Mid(fMeasurer, 1, 10)
            End If

            fMeasurementPlace = InputBox("測定場所名を10文字以内で入力してください。" & vbCrLf & "未入力の場合は初期設定値が設定されます。", "測定場所名入力")
            If Trim(fMeasurementPlace) = "" Then
                fMeasurementPlace = gMeasurementInformation.MeasurementPlace
            Else
                fMeasurementPlace = Mid(fMeasurementPlace, 1, 10)
            End If

            ' The first two received bytes select the parser: FF 01 for cover data, FF 02 for
            ' estimate data; any other header ends the transfer without adding records.
            If fReceptionData(0) = &HFF And fReceptionData(1) = &H1 Then
                Dim AllowancePuttingOnThickness As String

                AllowancePuttingOnThickness = InputBox("許容かぶり厚を0～180の半角数字で" & vbCrLf & _
                                                        "入力してください。" & vbCrLf & "未入力の場合や入力値が不正" & _
                                                        "の場合は" & vbCrLf & "初期設定値が設定されます。", "許容かぶり厚入力")
                If Trim(AllowancePuttingOnThickness) = "" Then
                    fSettingAllowancePuttingOnThickness = gMeasurementInformation.SettingAllowancePuttingOnThickness
                ElseIf IsNumeric(AllowancePuttingOnThickness) Then
                    ' The range test rounds and CInt rounds the same way, half to even, so "180.5"
                    ' passes as 180 and is stored as 180, while "-1" or "181" fall back to the
                    ' default.
                    If 0 <= Math.Round(CDbl(AllowancePuttingOnThickness)) And Math.Round(CDbl(AllowancePuttingOnThickness)) <= 180 Then
                        fSettingAllowancePuttingOnThickness = CInt(AllowancePuttingOnThickness)
                    Else
                        fSettingAllowancePuttingOnThickness = gMeasurementInformation.SettingAllowancePuttingOnThickness
                    End If
                Else
                    fSettingAllowancePuttingOnThickness = gMeasurementInformation.SettingAllowancePuttingOnThickness
                End If

                Rtn = fMakeKaburiDataProc()    ' かぶり測定コマンドの場合データ作成

            ElseIf fReceptionData(0) = &HFF And fReceptionData(1) = &H2 Then
                Rtn = fMakeSuiteiDataProc()    ' 推定測定コマンドの場合データ作成

            Else
                Rtn = False
            End If
            If Rtn = False Then
                ec.COMnClose = 0
                Exit Sub
            End If

            ' The port is released before the child windows open, so a failure while showing them
            ' no longer holds it.
            ec.COMnClose = 0

            Rtn = fmdiChildShow()

            MsgBox("データ転送処理が正常終了しました。" & vbCrLf & "各測定データを確認して下さい。", MsgBoxStyle.Information)

            ' The form is disabled while this runs, and Mono ignores Close on a disabled form; the
            ' dialog result ends the dialog all the same.
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。" & vbCrLf & _
                    Err.Description, MsgBoxStyle.Critical)
            ec.COMnClose = 0
            Err.Clear()
            Exit Sub
        End Try
    End Sub

    Private Function fCOMPortOpenProc() As Boolean
        ' The result starts as True and only the failure paths set it to False.
        fCOMPortOpenProc = True

        ' Xerror is 1 during setup and reset to 0 at the end, after both success and the caught
        ' error; the early exit on port -1 returns before the reset.
        ec.Xerror = 1

        Try
            ec.COMn = gCOMPortSetting.COMPort
            ' A port value that ec turns into -1 is rejected before any setting is applied.
            If ec.COMn = -1 Then
                fCOMPortOpenProc = False
                MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。" & vbCrLf & _
                        Err.Description, MsgBoxStyle.Critical)
                Err.Clear()
                Exit Function
            End If

            ' The line settings are passed as one comma-joined string in the order rate, parity,
            ' data bits, stop bits.
            ec.Setting = gCOMPortSetting.BaudRate & "," & gCOMPortSetting.ParityBit & "," & gCOMPortSetting.DataBit & "," & gCOMPortSetting.StopBit
            ec.HandShaking = gCOMPortSetting.Handshake

            ec.InBufferClear()
            ec.BinaryBytes = 0

        Catch ex2 As Exception
            fCOMPortOpenProc = False
            ' Error number 10011 gets the invalid-port message; every other error shows its
            ' description.
            If Err.Number = 10011 Then
                MsgBox("無効なCOMポートが指定されました。" & vbCrLf & "COMポート番号を確認して下さい。" & vbCrLf & "データ転送処理を中止します。", MsgBoxStyle.Critical)
            Else
                MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。" & vbCrLf & Err.Description, MsgBoxStyle.Critical)
            End If
            Err.Clear()
        End Try

        ec.Xerror = 0
    End Function

    Private Function fReceptionProc() As Boolean
        fReceptionProc = True

        Dim CC() As Byte
        Dim InBuffer As Integer
        Dim i As Integer
        Dim T As Integer
        Try
            ' Each call starts from an empty buffer, so a failed earlier transfer leaves nothing
            ' behind.
            fReceptionCnt = 0
            ReDim fReceptionData(0)
            T = 1
            Do
                InBuffer = ec.InBuffer

                If InBuffer = 0 Then
                    ' Every idle pass counts toward the timeout, also after data has arrived; the
                    ' loop ends early when the last two bytes received are FF FF.
                    If fReceptionCnt > 1 Then
                        If fReceptionData(fReceptionCnt - 1) = &HFF And fReceptionData(fReceptionCnt - 2) = &HFF Then Exit Do
                    End If
                    T = T + 1
                End If

                ' Any nonzero count is true; the bytes are appended after the ones already held
                ' and the idle counter restarts at 1.
                If InBuffer Then
                    T = 1
                    CC = ec.Binary
                    ' The bound fReceptionCnt + InBuffer keeps the spare element at the end after
                    ' every append.
                    ReDim Preserve fReceptionData(fReceptionCnt + InBuffer)
                    For i = 0 To InBuffer - 1
                        fReceptionData(fReceptionCnt + i) = CC(i)
                    Next i
                    fReceptionCnt = fReceptionCnt + InBuffer
                End If

                ' Each pass waits through the 100 set on WAITmS, giving ten passes per unit of
                ' TimeOut in the check below.
                ec.WAITmS = 100

                System.Windows.Forms.Application.DoEvents()
                ' With TimeOut 3, T must reach 30; since it restarts at 1 on each chunk, the
                ' transfer fails after 29 idle passes in a row without data or FF FF.
                If T >= (gCOMPortSetting.TimeOut * 10) Then
                    MsgBox("データ転送処理がタイムアウトしました。" & vbCrLf & "データ転送処理を中止します。", MsgBoxStyle.Exclamation)
                    fReceptionProc = False
                    Exit Do
                End If

            Loop

        Catch ex As Exception
            fReceptionProc = False
            MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。" & vbCrLf & Err.Description, MsgBoxStyle.Critical)
            Err.Clear()
            Exit Function
        End Try
    End Function

    Private Function fMakeKaburiDataProc() As Boolean
        fMakeKaburiDataProc = True

        Dim w As Double
        Dim Total As Integer
        Dim i As Integer
        Dim j As Integer
        Dim MaxValue As Integer
        Dim MinValue As Integer
        Dim NxtCmd As Boolean

        Try
            j = 0
            ' The index of the first new record is kept so that fmdiChildShow and the error path
            ' know which records this transfer added.
            gMeasurementDataStartNo = gMeasurementDataCnt + 1

            Do
                MaxValue = -1
                MinValue = -1
                Total = 0


                gMeasurementDataCnt = gMeasurementDataCnt + 1
                ReDim Preserve gReceptionData(gMeasurementDataCnt)

                With gReceptionData(gMeasurementDataCnt)

                    .DataDiscernment = "FF01"

                    ' Bytes are shown as hex digits, so 01 02 03 give "1.23"; the last two are not
                    ' padded, so 01 00 05 give "1.05".
                    .Version = Hex(fReceptionData(j + 2)) & "." & Hex(fReceptionData(j + 3)) & Hex(fReceptionData(j + 4))
                    ' Only the last three digits survive: bytes 01 23 give "000123", then "123".
                    .DataNo = clsString.Right("000" & Hex(fReceptionData(j + 5)) & clsString.Right("0" & Hex(fReceptionData(j + 6)), 2), 3)
                    ' The date and time bytes hold decimal digits in hex form, so 09 30 05 read as
                    ' "09:30:05"; the year gets "20" in front.
                    .MeasurementDate = "20" & clsString.Right("0" & Hex(fReceptionData(j + 7)), 2) & "/" & _
                                        clsString.Right("0" & Hex(fReceptionData(j + 8)), 2) & "/" & clsString.Right("0" & Hex(fReceptionData(j + 9)), 2)
                    .MeasurementTime = clsString.Right("0" & Hex(fReceptionData(j + 10)), 2) & ":" & clsString.Right("0" & Hex(fReceptionData(j + 11)), 2) & ":" & _
                                        clsString.Right("0" & Hex(fReceptionData(j + 12)), 2)
                    ' The count is built the same way, so bytes 00 01 23 give "00123", used as 123
                    ' points.
                    .DataCnt = Hex(fReceptionData(j + 13)) & clsString.Right("0" & Hex(fReceptionData(j + 14)), 2) & clsString.Right("0" & Hex(fReceptionData(j + 15)), 2)

                    ' The array gets one element more than DataCnt; only indices 0 to DataCnt - 1
                    ' are filled.
                    ReDim .Data(.DataCnt)

                    ' j now points at the header's last byte, and each point's bytes are read at j
                    ' + 1 onward.
                    j = j + 15
                    For i = 0 To .DataCnt - 1

                        .Data(i).DataActiveFlg = 1
                        ' The three A/D bytes are kept as an "&H" hex string, so 01 02 03 give
                        ' "&H10203".
                        .Data(i).ADData1 = "&H" & Hex(fReceptionData(j + 1)) & clsString.Right("0" & Hex(fReceptionData(j + 2)), 2) & clsString.Right("0" & Hex(fReceptionData(j + 3)), 2)
                        .Data(i).ADData2 = "&H" & Hex(fReceptionData(j + 4)) & clsString.Right("0" & Hex(fReceptionData(j + 5)), 2) & clsString.Right("0" & Hex(fReceptionData(j + 6)), 2)
                        .Data(i).DataValue = fReceptionData(j + 7)

                        ' -1 marks "no value yet"; DataValue comes from a single byte, so real
                        ' values lie from 0 to 255.
                        If MaxValue = -1 Or MaxValue < .Data(i).DataValue Then MaxValue = .Data(i).DataValue
                        If MinValue = -1 Or MinValue > .Data(i).DataValue Then MinValue = .Data(i).DataValue
                        Total = Total + .Data(i).DataValue

                        .Data(i).Mode = fReceptionData(j + 8)
                        .Data(i).Diameter = fReceptionData(j + 9)
                        .Data(i).ExtensionMode = fReceptionData(j + 10)
                        ' Each point takes 17 bytes, of which the first 10 are read.
                        j = j + 7 + 10
                    Next i

                    .DataActiveCnt = .DataCnt
                    .MeasurementNo = gMeasurementDataCnt
                    .MeasurementNoFlg = True
                    .SaveFlg = False
                    .Measurer = fMeasurer
                    .MeasurementPlace = fMeasurementPlace
                    .MakeDate = Format(Now, "yyyy/MM/dd")
                    .SettingAllowancePuttingOnThickness = fSettingAllowancePuttingOnThickness

                    .MaxValue = MaxValue
                    .MinValue = MinValue
                    ' The average rounds half away from zero, so values 10 and 11 give 21 / 2 =
                    ' 10.5, stored as 11.
                    .AverageValue = Math.Round((Total / .DataCnt), MidpointRounding.AwayFromZero)
                    .MaxValue_MinValue = .MaxValue - .MinValue

                    w = 0
                    For i = 1 To .DataCnt
                        w = w + ((.Data(i - 1).DataValue - .AverageValue) ^ 2)
                    Next i
                    ' A population deviation about the rounded average, kept to one decimal:
                    ' values 10 and 11 with average 11 give sqrt(1 / 2) = 0.707, so 0.7.
                    .StandardDeviation = Math.Round(Math.Sqrt(w / .DataCnt) * 10, MidpointRounding.AwayFromZero) / 10

                    .TDLFileName = ""
                End With

                ' FF FF ends the transfer; FF 01 means another cover record follows, parsed from
                ' the updated j. Each pass looks one byte further, as j moves on.
                For i = 0 To fReceptionCnt - j
                    ' On FF 01, j moves to the FF, so the next pass reads the new header at the
                    ' same offsets as the first.
                    If fReceptionData(j + 1) = &HFF And fReceptionData(j + 2) = &HFF Then
                        NxtCmd = True
                        Exit For
                    ElseIf fReceptionData(j + 1) = &HFF And fReceptionData(j + 2) = &H1 Then
                        NxtCmd = False
                        j = j + 1
                        Exit For
                    Else
                        j = j + 1
                    End If
                Next i
                If NxtCmd Then Exit Do
            Loop

        Catch ex As Exception
            fMakeKaburiDataProc = False
            ' The records of this transfer are dropped, so a later transfer starts where this one did.
            gMeasurementDataCnt = gMeasurementDataStartNo - 1
            ReDim Preserve gReceptionData(gMeasurementDataCnt)
            MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。", MsgBoxStyle.Critical)
            Err.Clear()
            Exit Function
        End Try
    End Function

    Private Function fMakeSuiteiDataProc() As Boolean
        fMakeSuiteiDataProc = True

        Dim i As Integer
        Dim j As Integer
        Dim NxtCmd As Boolean

        Try
            j = 0
            ' As with the cover parser, the first new index is kept for fmdiChildShow and for
            ' rolling back on error.
            gMeasurementDataStartNo = gMeasurementDataCnt + 1

            Do

                gMeasurementDataCnt = gMeasurementDataCnt + 1
                ReDim Preserve gReceptionData(gMeasurementDataCnt)

                With gReceptionData(gMeasurementDataCnt)

                    .DataDiscernment = "FF02"

                    .Version = Hex(fReceptionData(j + 2)) & "." & Hex(fReceptionData(j + 3)) & Hex(fReceptionData(j + 4))
                    .DataNo = clsString.Right("000" & Hex(fReceptionData(j + 5)) & clsString.Right("0" & Hex(fReceptionData(j + 6)), 2), 3)
                    .MeasurementDate = "20" & clsString.Right("0" & Hex(fReceptionData(j + 7)), 2) & "/" & _
                                        clsString.Right("0" & Hex(fReceptionData(j + 8)), 2) & "/" & clsString.Right("0" & Hex(fReceptionData(j + 9)), 2)
                    .MeasurementTime = clsString.Right("0" & Hex(fReceptionData(j + 10)), 2) & ":" & _
                                        clsString.Right("0" & Hex(fReceptionData(j + 11)), 2) & ":" & clsString.Right("0" & Hex(fReceptionData(j + 12)), 2)
                    .DataCnt = Hex(fReceptionData(j + 13)) & clsString.Right("0" & Hex(fReceptionData(j + 14)), 2) & clsString.Right("0" & Hex(fReceptionData(j + 15)), 2)

                    ' One element more than DataCnt, with only 0 to DataCnt - 1 filled.
                    ReDim .DiameterData(.DataCnt)

                    j = j + 15
                    For i = 0 To .DataCnt - 1
                        ' Each point takes 12 bytes after the header, and only its first byte, the
                        ' diameter, is read.
                        .DiameterData(i).Diameter = fReceptionData(j + 1)

                        j = j + 8 + 4
                    Next i

                    .DataActiveCnt = .DataCnt
                    .MeasurementNo = gMeasurementDataCnt
                    .MeasurementNoFlg = True
                    .SaveFlg = False
                    .Measurer = fMeasurer
                    .MeasurementPlace = fMeasurementPlace
                    .MakeDate = Format(Now, "yyyy/MM/dd")

                    .TDLFileName = ""
                End With

                ' FF FF ends the transfer; FF 02 starts another estimate record, with j moved onto
                ' its FF.
                For i = 0 To fReceptionCnt - j
                    If fReceptionData(j + 1) = &HFF And fReceptionData(j + 2) = &HFF Then
                        NxtCmd = True
                        Exit For
                    ElseIf fReceptionData(j + 1) = &HFF And fReceptionData(j + 2) = &H2 Then
                        NxtCmd = False
                        j = j + 1
                        Exit For
                    Else
                        j = j + 1
                    End If
                Next i
                If NxtCmd Then Exit Do
            Loop

        Catch ex As Exception
            fMakeSuiteiDataProc = False
            ' The records of this transfer are dropped, so a later transfer starts where this one did.
            gMeasurementDataCnt = gMeasurementDataStartNo - 1
            ReDim Preserve gReceptionData(gMeasurementDataCnt)
            MsgBox("エラーが発生しました。" & vbCrLf & "データ転送処理を中止します。", MsgBoxStyle.Critical)
            Err.Clear()
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Opens one MDI child for each record from gMeasurementDataStartNo to gMeasurementDataCnt: a
    ''' cover window for "FF01" and a diameter window for all others. The record index goes to
    ''' pMeasurementDataCnt and Tag, and each new window replaces the reference held on mdiMain,
    ''' which ends up pointing at the last one shown.
    ''' </summary>
    Friend Shared Function fmdiChildShow() As Boolean
        Dim i As Integer

        For i = gMeasurementDataStartNo To gMeasurementDataCnt
            If gReceptionData(i).DataDiscernment = "FF01" Then
                mdiMain.mdiChildInstance = New mdiChild
                mdiMain.mdiChildInstance.MdiParent = mdiMain
                mdiMain.mdiChildInstance.pMeasurementDataCnt = i
                mdiMain.mdiChildInstance.Tag = i
                mdiMain.mdiChildInstance.Show()
            Else
                mdiMain.mdiChildDiameterInstance = New mdiChildDiameter
                mdiMain.mdiChildDiameterInstance.MdiParent = mdiMain
                mdiMain.mdiChildDiameterInstance.pMeasurementDataCnt = i
                mdiMain.mdiChildDiameterInstance.Tag = i
                mdiMain.mdiChildDiameterInstance.Show()
            End If
        Next i
    End Function

    Private Function GetUseComNo() As String

        Dim Obj As Object
        Dim Col As Object

        '(localhostを指定)
        Obj = GetObject("winmgmts:\\" & "." & "\root\cimv2")
        ' Asks WMI on the local machine for Plug and Play devices of the given class GUID whose
        ' names contain "(COM".
        Col = Obj.ExecQuery("Select * from Win32_PNPEntity Where (ClassGuid = '{4D36E978-E325-11CE-BFC1-08002BE10318}') and (Name like '%(COM%)')")

        Dim Item As Object
        Dim strRtn As String
        strRtn = ""
        ' Device names are joined with line breaks; with no match the result is an empty string,
        ' so the caller's InStr returns 0.
        For Each Item In Col
            If strRtn <> "" Then strRtn = strRtn & vbCrLf
            strRtn = strRtn & Item.Name
        Next

        GetUseComNo = strRtn

    End Function

End Class

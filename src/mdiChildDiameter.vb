' Shows one measurement record from the shared gReceptionData array as a table of numbered
' readings, lets the user edit its header fields, and saves or prints it. Every handler reaches
' the record through fMeasurementDataCnt, so pMeasurementDataCnt must be set before the form
' loads, or index 0 is used. Load and each edit handler call DrawPicture, which rebuilds the
' pbJpeg bitmap from the record, and the form closes when drawing fails. Edits set SaveFlg to
' False; FormClosing checks that flag and offers mdiMain.TDLfileSave before the window goes away.
' Printing splits the readings into pages of 24, laid out as up to four rows of six. The print
' click sets iPage, iEndPage and iMaxPage, and pd_PrintPage draws one page per call and advances
' iPage.
Imports System.Drawing.Printing

Public Class mdiChildDiameter

    ''' <summary>
    ''' Paging state written by the print click and pd_PrintPage. iStartCnt and iEndCnt are the
    ''' 1-based numbers of the first and last readings on the page being drawn.
    ''' </summary>
    Private iStartCnt As Integer
    Private iEndCnt As Integer
    ''' <summary>
    ''' Number of readings on the current print page, from 1 to 24 when the record has data; the row
    ''' blocks in pd_PrintPage compare iCnt against it.
    ''' </summary>
    Private iDataCnt As Integer
    ''' <summary>
    ''' iPage is the next page to draw (1-based) and iEndPage is the last page the print dialog
    ''' asked for. pd_PrintPage increments iPage after each page, so it ends one past iEndPage, and
    ''' the next print click resets it to 1.
    ''' </summary>
    Private iPage As Integer
    Private iEndPage As Integer
    ''' <summary>
    ''' Total page count, the ceiling of DataCnt / 24; it is shown in each page footer and pre-fills
    ''' the dialog's ToPage.
    ''' </summary>
    Private iMaxPage As Integer

#Region "定義宣言"

    ''' <summary>
    ''' Index of this window's record in gReceptionData. Reads and writes to that record, including
    ''' SaveFlg and MeasurementNoFlg, go through this value.
    ''' </summary>
    Private fMeasurementDataCnt As Integer
    ''' <summary>
    ''' gReceptionDataのカウント
    ''' </summary>
    ''' <value>数値</value>
    ''' <returns>数値</returns>
    ''' <remarks></remarks>
    Public Property pMeasurementDataCnt() As Integer
        Get
            Return fMeasurementDataCnt
        End Get
        Set(ByVal Value As Integer)
            fMeasurementDataCnt = Value
        End Set
    End Property

#End Region

#Region "初期処理"

#Region "mdiChildDiameter_Load"

    ''' <summary>
    ''' mdiChildDiameterフォームのロード処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mdiChildDiameter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Result As Boolean
        ' DrawPicture reports its own error, so on False the form only requests its close.
        Result = DrawPicture()
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            ' An empty TDLFileName means the record has not been saved to or loaded from a file
            ' yet, so the title is built from the record fields.
            If .TDLFileName = "" Then
                '鉄測データの場合
                If .DataDiscernment = "FF01" Then
                    ' The prefix is K for data discernment FF01 and D for anything else. For
                    ' example, date 2009/01/02, time 01:02:03, DataNo 005 and place A give
                    ' "K20090102010203_005_A". CDate must be able to parse the stored date and
                    ' time strings.
                    Me.Text = "K" & Format(CDate(.MeasurementDate), "yyyyMMdd") & Format(CDate(.MeasurementTime), "HHmmss") & "_" & .DataNo & "_" & .MeasurementPlace
                Else
                    Me.Text = "D" & Format(CDate(.MeasurementDate), "yyyyMMdd") & Format(CDate(.MeasurementTime), "HHmmss") & "_" & .DataNo & "_" & .MeasurementPlace
                End If
            Else
                '新規作成以外の場合
                Me.Text = .TDLFileName
            End If
        End With
    End Sub

#End Region

#End Region

#Region "画面が変わった時の処理"

#Region "mdiChildDiameter_Resize"

    ''' <summary>
    ''' mdiChildDiameterフォームのリサイズ処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mdiChildDiameter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Caps the window height at 240 pixels while leaving the width free, since DrawPicture may
        ' widen pbJpeg for long records. Setting Height raises Resize again, but the second pass
        ' finds 240 and stops.
        If Me.Height > 240 Then
            Me.Height = 240
        End If
    End Sub

#End Region

#End Region

#Region "形状処理"

#Region "mdiChildDiameter_FormClosing"

    ''' <summary>
    ''' mdiChildDiameterフォームのクローズ時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mdiChildDiameter_FormClosing(ByVal sender As Object, _
         ByVal e As System.Windows.Forms.FormClosingEventArgs) _
         Handles Me.FormClosing

        ' The default button is the third one, Cancel. Answering No closes without saving. A save
        ' that returns False keeps the window open.
        If gReceptionData(fMeasurementDataCnt).SaveFlg = False Then
            ' Only an unsaved record (SaveFlg False, as every edit handler leaves it) prompts;
            ' otherwise the close goes ahead with no dialog.
            Dim Answer As MsgBoxResult
            Dim Result As Boolean
            Answer = MsgBox("閉じようとしている測定データはまだファイル保存されていません。" & vbCrLf & _
                          "保存してから閉じますか？", _
                          vbQuestion + vbYesNoCancel + vbDefaultButton3, Nothing)
            '取り消しなら終了せず戻る
            If Answer = MsgBoxResult.Cancel Then
                ' Cancelling the FormClosing event keeps the window open, so FormClosed does not
                ' run and MeasurementNoFlg stays set.
                e.Cancel = True
                Exit Sub
            End If

            '保存してから閉じますかの場合
            If Answer = MsgBoxResult.Yes Then
                'tdlファイル保存
                Result = mdiMain.TDLfileSave(fMeasurementDataCnt)
                ' On a successful save the close continues; the confirmation appears before the
                ' window disappears.
                If Result = True Then
                    MsgBox("ファイル保存が正常終了しました。" & vbCrLf & _
                           "TDLファイルを確認して下さい。", _
                           vbInformation, Nothing)
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

#End Region

#Region "mdiChildDiameter_FormClosed"

    ''' <summary>
    ''' mdiChildDiameterフォームの閉じた時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mdiChildDiameter_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only once a close has gone through, clearing the shared record's MeasurementNoFlg
        ' while the record itself stays in gReceptionData.
        gReceptionData(fMeasurementDataCnt).MeasurementNoFlg = False
    End Sub

#End Region

#Region "DrawPicture"

    ''' <summary>
    ''' 鉄筋径計描画処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DrawPicture() As Boolean
        ' Set before the Try so that the normal path returns True; only the Catch changes it.
        DrawPicture = True '正常終了

        Try
            Dim g As Graphics

            Dim iCnt As Integer
            Dim Dr_X As Integer
            Dim Dr_Y As Integer

            ' Layout in pixels: the label column spans x 10 to 120, and reading i fills a 50-wide
            ' cell starting at x 120 + 50 * i. The two table rows are 25 high each and begin at y
            ' Dr_Y - 4 = 79.
            Dr_X = 120
            Dr_Y = 83

            With gReceptionData(fMeasurementDataCnt)
                ' The previous bitmap is disposed before a new one is made, because each edit
                ' redraws the whole image.
                If pbJpeg.Image IsNot Nothing Then pbJpeg.Image.Dispose()
                pbJpeg.Image = Nothing
                ' Needed width is 120 + 50 * DataCnt + 10 of margin. For example, 8 readings need
                ' 530; if the client area is narrower, the PictureBox is widened and the bitmap is
                ' 530 wide. Otherwise the bitmap matches the client area, and its height always
                ' matches the client height.
                If Dr_X + 50 * .DataCnt + 10 > pbJpeg.ClientRectangle.Width Then
                    pbJpeg.Width = Dr_X + 50 * .DataCnt + 10
                    pbJpeg.Image = New Bitmap(Dr_X + 50 * .DataCnt + 10, pbJpeg.ClientRectangle.Height)
                Else
                    pbJpeg.Image = New Bitmap(pbJpeg.ClientRectangle.Width, pbJpeg.ClientRectangle.Height)
                End If
                ' This Graphics is released by the Dispose after the With block.
                g = Graphics.FromImage(pbJpeg.Image)

                ' A new Bitmap starts fully transparent, so the whole image is painted white
                ' before anything is drawn.
                g.FillRectangle(Brushes.White, 0, 0, pbJpeg.Image.Width, pbJpeg.Image.Height)
                g.DrawString("OBSANIX 鉄測", MSUIGothic9BFnt, Brushes.Black, 10.0!, 10.0!)
                ' The header rules at y 22 and y 49 always span x 10 to 465, whatever the bitmap
                ' width.
                g.DrawLine(BlackPen1, 10, 22, 465, 22)
                g.DrawString("ファイル番号", MSUIGothic9BFnt, Brushes.Black, 10.0!, 25.0!)
                ' Each header value sits 12 pixels below its bold label in the same column (x 10,
                ' 80, 160, 240 and 360).
                g.DrawString(.DataNo, MSUIGothic9RFnt, Brushes.Black, 10.0!, 37.0!)
                g.DrawString("測定日付", MSUIGothic9BFnt, Brushes.Black, 80.0!, 25.0!)
                g.DrawString(.MeasurementDate, MSUIGothic9RFnt, Brushes.Black, 80.0!, 37.0!)
                g.DrawString("作成日付", MSUIGothic9BFnt, Brushes.Black, 160.0!, 25.0!)
                g.DrawString(.MakeDate, MSUIGothic9RFnt, Brushes.Black, 160.0!, 37.0!)
                g.DrawString("測定場所", MSUIGothic9BFnt, Brushes.Black, 240.0!, 25.0!)
                g.DrawString(.MeasurementPlace, MSUIGothic9RFnt, Brushes.Black, 240.0!, 37.0!)
                g.DrawString("測定者", MSUIGothic9BFnt, Brushes.Black, 360.0!, 25.0!)
                g.DrawString(.Measurer, MSUIGothic9RFnt, Brushes.Black, 360.0!, 37.0!)
                g.DrawLine(BlackPen1, 10, 49, 465, 49)

                '数値
                g.FillRectangle(Brushes.LightGray, 10, Dr_Y - 4, 110, 50)

                ' The label cells name the two table rows: reading number on top and the formatted
                ' diameter below.
                g.DrawString("Ｎｏ．", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y)
                g.DrawString("鉄筋径（規格）", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y + 25)

                ' Three horizontal rules at y 79, 104 and 129 plus the verticals at x 10 and 120
                ' close the label block.
                g.DrawLine(BlackPen1, 10, Dr_Y - 4, 120, Dr_Y - 4)
                g.DrawLine(BlackPen1, 10, Dr_Y + 25 - 4, 120, Dr_Y + 25 - 4)
                g.DrawLine(BlackPen1, 10, Dr_Y + 50 - 4, 120, Dr_Y + 50 - 4)

                g.DrawLine(BlackPen1, 10, Dr_Y - 4, 10, Dr_Y + 50 - 4)
                g.DrawLine(BlackPen1, 120, Dr_Y - 4, 120, Dr_Y + 50 - 4)

                '各計測データ
                For iCnt = 0 To .DataCnt - 1

                    ' With DataCnt 0 this loop draws nothing and only the label column remains.
                    ' Otherwise only the number row of each cell gets the gray fill.
                    g.FillRectangle(Brushes.LightGray, Dr_X + 50 * iCnt, Dr_Y - 4, 50, 25)

                    ' Numbers are 1-based and zero-padded to five digits, so iCnt 2 prints "00003"
                    ' in the cell spanning x 220 to 270.
                    g.DrawString(Format(iCnt + 1, "00000"), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 50 * iCnt, Dr_Y)
                    ' DiameterData is 0-based, indexed by iCnt, and its Diameter is passed through
                    ' fsExpectationReinforcedConcreteDiameter to get the text. That text starts 6
                    ' pixels further right than the number.
                    g.DrawString(fsExpectationReinforcedConcreteDiameter(.DiameterData(iCnt).Diameter), _
                    MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 6 + 50 * iCnt, Dr_Y + 25)

                    ' Each cell draws its own three horizontals and two verticals, so borders
                    ' shared by neighboring cells are drawn twice.
                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y - 4, Dr_X + 50 * (iCnt + 1), Dr_Y - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y + 25 - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 25 - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y + 50 - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 50 - 4)

                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y - 4, Dr_X + 50 * iCnt, Dr_Y + 50 - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt + 1), Dr_Y - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 50 - 4)
                Next iCnt

            End With

            g.Dispose()

        Catch ex As Exception
            ' Any drawing exception ends here with False and a message; every caller then closes
            ' the form.
            DrawPicture = False
            MsgBox("エラーが発生しました。" & vbCrLf & _
                   "描画処理を中止します。", vbCritical, Nothing)
            ' Err.Clear resets the VB Err object that the Catch also fills.
            Err.Clear()
            Exit Function
        End Try
    End Function

#End Region

#End Region

#Region "メインメニュー呼び出し処理"

#Region "tmEditMenuファイル番号_Click"

    '編集-ファイル番号クリック時
    Private Sub tmEditMenuファイル番号_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenuファイル番号.Click

        Dim Result As Boolean
        Dim InputValue As String

        ' InputBox returns an empty string on Cancel, so Cancel and blank input both leave the
        ' record unchanged by the trim test.
        InputValue = InputBox("ファイル番号を0～999の半角数字で" & vbCrLf & _
        "入力してください。", "ファイル番号入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        ' IsNumeric accepts decimals, so the range test uses the rounded value. Math.Round rounds
        ' halves to even, so "999.5" becomes 1000 and is rejected, while "12.6" becomes 13 and
        ' passes.
        If IsNumeric(InputValue) Then
            If 0 <= Math.Round(CDbl(InputValue)) And Math.Round(CDbl(InputValue)) <= 999 Then
                ' CInt also rounds halves to even, matching the range check. "12.6" is stored as
                ' "013" and "7" as "007".
                gReceptionData(fMeasurementDataCnt).DataNo = Format(CInt(InputValue), "000")
            Else
                MsgBox("ファイル番号は0～999の間で入力してください。", _
                vbExclamation, "数字入力不正")
                Exit Sub
            End If
        Else
            MsgBox("ファイル番号は0～999の間の数字で入力してください。", _
            vbExclamation, "数字入力不正")
            Exit Sub
        End If

        '入力変更反映処理
        Result = DrawPicture()
        ' The edited value is already in gReceptionData when drawing is attempted, so it stays
        ' changed even if the form closes.
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            ' This title format differs from the one Load builds, for example "2009/01/02
            ' 01:02:03：005：A", and it replaces any file-name title.
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        ' Marks the record unsaved so that closing the window prompts for a save.
        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmEditMenu測定者_Click"

    ''編集-測定者クリック時
    Private Sub tmEditMenu測定者_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenu測定者.Click

        Dim Result As Boolean
        Dim InputValue As String

        InputValue = InputBox("測定者名を10文字以内で入力してください。", "測定者名入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        ' Mid keeps at most the first 10 characters, so longer names are cut without notice.
        ' Leading or trailing spaces are kept, because only the emptiness test trims.
        gReceptionData(fMeasurementDataCnt).Measurer = Mid(InputValue, 1, 10)

        '入力変更反映処理
        Result = DrawPicture()
        ' Same redraw-then-title sequence as the file number edit, because the measurer appears
        ' only in the image header.
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmEditMenu測定場所_Click"

    ''編集-測定場所クリック時
    Private Sub tmEditMenu測定場所_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenu測定場所.Click

        Dim Result As Boolean
        Dim InputValue As String

        InputValue = InputBox("測定場所名を10文字以内で入力してください。", "測定場所名入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        ' Truncated to 10 characters like the measurer; the place also appears in the window
        ' title.
        gReceptionData(fMeasurementDataCnt).MeasurementPlace = Mid(InputValue, 1, 10)

        '入力変更反映処理
        Result = DrawPicture()
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmEditMenu測定日付_Click"

    '編集-測定日付クリック時
    Private Sub tmEditMenu測定日付_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenu測定日付.Click

        Dim InputValue As String
        Dim Result As Boolean

        InputValue = InputBox("測定日付をyyyy/mm/ddで入力してください。" & vbCrLf & _
        "【例】2009年1月2日　→　2009/01/02", "測定日付入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        ' IsDate parses by the current culture, so inputs other than yyyy/mm/dd can pass. Whatever
        ' passes is stored normalized, so "2009/1/2" becomes "2009/01/02".
        If IsDate(InputValue) = False Then
            MsgBox("入力された値は日付ではありません。" & vbCrLf & _
                    "yyyy/mm/ddで入力してください。" & vbCrLf & _
                    "【例】2009年1月2日　→　2009/01/02", _
            vbExclamation, "日付入力不正")
            Exit Sub
        Else
            ' Load later reparses this stored string with CDate to build the title, so it must
            ' stay in a parseable form.
            gReceptionData(fMeasurementDataCnt).MeasurementDate = Format(CDate(InputValue), "yyyy/MM/dd")
        End If

        '入力変更反映処理
        Result = DrawPicture()
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmEditMenu測定時刻_Click"

    '編集-測定時刻クリック時
    Private Sub tmEditMenu測定時刻_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenu測定時刻.Click

        Dim InputValue As String
        Dim Result As Boolean

        InputValue = InputBox("測定時刻をhh:mm:ssで入力してください。" & vbCrLf & _
        "【例】1時2分3秒　→　01:02:03", "測定時刻入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        ' IsDate also accepts time-only strings, and any accepted input is stored as 24-hour
        ' HH:mm:ss. For example, "1:2:3 PM" becomes "13:02:03", and a full date-time keeps only
        ' its time.
        If IsDate(InputValue) = False Then
            MsgBox("入力された値は時刻ではありません。" & vbCrLf & _
                    "hh:mm:ssで入力してください。" & vbCrLf & _
                    "【例】1時2分3秒　→　01:02:03", _
            vbExclamation, "時刻入力不正")
            Exit Sub
        Else
            gReceptionData(fMeasurementDataCnt).MeasurementTime = Format(CDate(InputValue), "HH:mm:ss")
        End If

        '入力変更反映処理
        Result = DrawPicture()
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmEditMenu作成日付_Click"

    '編集-作成日付クリック時
    Private Sub tmEditMenu作成日付_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmEditMenu作成日付.Click

        Dim InputValue As String
        Dim Result As Boolean

        InputValue = InputBox("作成日付をyyyy/mm/ddで入力してください。" & vbCrLf & _
        "【例】2009年1月2日　→　2009/01/02", "測定日付入力")

        '入力しない場合、終了
        If Trim(InputValue) = "" Then
            Exit Sub
        End If

        If IsDate(InputValue) = False Then
            MsgBox("入力された値は日付ではありません。" & vbCrLf & _
                    "yyyy/mm/ddで入力してください。" & vbCrLf & _
                    "【例】2009年1月2日　→　2009/01/02", _
            vbExclamation, "日付入力不正")
            Exit Sub
        Else
            ' Validation matches the measurement date, but it writes MakeDate, which appears in
            ' the drawn header and not in the window title.
            gReceptionData(fMeasurementDataCnt).MakeDate = Format(CDate(InputValue), "yyyy/MM/dd")
        End If

        '入力変更反映処理
        Result = DrawPicture()
        If Result <> True Then
            Me.Close()
        End If

        With gReceptionData(fMeasurementDataCnt)
            ' The title is rebuilt even though MakeDate is not part of it, so any file-name title
            ' is replaced here as well.
            Me.Text = .MeasurementDate & " " & .MeasurementTime & "：" & _
            .DataNo & "：" & .MeasurementPlace
        End With

        gReceptionData(fMeasurementDataCnt).SaveFlg = False

    End Sub

#End Region

#Region "tmFileMenu閉じる_Click"

    '閉じるクリック時
    Private Sub tmFileMenu閉じる_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmFileMenu閉じる.Click
        ' Closing through the menu goes through FormClosing, so the unsaved-data prompt still
        ' applies.
        Me.Close()
    End Sub

#End Region

#Region "tmFileMenuすべてを閉じる_Click"

    '開きウインドウを全て閉じる
    Private Sub tmFileMenuすべてを閉じる_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmFileMenuすべてを閉じる.Click

        ' Closing is delegated to mdiMain.AllFormClose, which is not limited to this window.
        mdiMain.AllFormClose()

    End Sub

#End Region

#Region "tmFileMenu名前を付けて保存_Click"

    '開くフォームのファイルの保存
    Private Sub tmFileMenu名前を付けて保存_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles tmFileMenu名前を付けて保存.Click

        Dim Result As Boolean

        ' Saves only this window's record, identified by its index in gReceptionData.
        Result = mdiMain.TDLfileSave(fMeasurementDataCnt)
        If Result = True Then
            MsgBox("ファイル保存が正常終了しました。" & vbCrLf & _
                   "TDLファイルを確認して下さい。", _
                   vbInformation, Nothing)
            ' Only a successful save titles the window with the file name.
            Me.Text = gReceptionData(fMeasurementDataCnt).TDLFileName
        End If

    End Sub

#End Region

#Region "tmFileMenuすべてを保存_Click"

    '開いているフォームをすべてを保存
    Private Sub tmFileMenuすべてを保存_Click(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles tmFileMenuすべてを保存.Click

        Dim Result As Boolean

        ' Saving is delegated to mdiMain.AllTDLSave, and the confirmation appears only when it
        ' returns True.
        Result = mdiMain.AllTDLSave()

        If Result = True Then
            MsgBox("ファイル保存が正常終了しました。" & vbCrLf & _
                   "各TDLファイルを確認して下さい。", _
                   vbInformation, Nothing)
        End If

    End Sub

#End Region

#Region "tmJpegMenuJPEG保存_Click"

    '開くフォームをJPEG保存
    Private Sub tmJpegMenuJPEG保存_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmJpegMenuJPEG保存.Click

        Dim Result As Boolean

        'JPEG保存
        Result = mdiMain.JpegSave(fMeasurementDataCnt)

        If Result = True Then
            ' When CSVSaveOnOffFlg is 0 the confirmation also mentions a CSV file; any other value
            ' mentions only the JPEG.
            If gJpegSaveSetting.CSVSaveOnOffFlg = 0 Then
                MsgBox("JPEG保存が正常終了しました。" & vbCrLf & _
                       "JPEGファイル及びCSVファイルを確認して下さい。", _
                       vbInformation, Nothing)
            Else
                MsgBox("JPEG保存が正常終了しました。" & vbCrLf & _
                       "JPEGファイルを確認して下さい。", _
                       vbInformation, Nothing)
            End If
        End If

    End Sub

#End Region

#Region "tmJpegMenuすべてをJPEG保存_Click"

    '開いているフォームをすべてJPEG保存
    Private Sub tmJpegMenuすべてをJPEG保存_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles tmJpegMenuすべてをJPEG保存.Click

        Dim Result As Boolean
        ' mdiSelectForm is given discernment "FF02" and returns the chosen records through the
        ' global gJpegSelectData, which the check below reads.
        Dim SelectForm As New mdiSelectForm

        SelectForm.pDataDiscernment = "FF02"
        SelectForm.ShowDialog()

        'キャンセルや、保存するファイルが選択されなければ処理終了
        If UBound(gJpegSelectData) = 0 Then
            ' An upper bound of 0 in gJpegSelectData is treated as cancelled or nothing selected.
            Exit Sub
        End If

        'JPEG保存
        Result = mdiMain.AllJpegSave()

        If Result = True Then
            If gJpegSaveSetting.CSVSaveOnOffFlg = 0 Then
                MsgBox("JPEG保存が正常終了しました。" & vbCrLf & _
                       "各JPEGファイル及びCSVファイルを確認して下さい。", _
                       vbInformation, Nothing)
            Else
                MsgBox("JPEG保存が正常終了しました。" & vbCrLf & _
                       "各JPEGファイルを確認して下さい。", _
                       vbInformation, Nothing)
            End If
        End If

    End Sub

#End Region

#End Region

#Region "印刷能力"

#Region "tmFileMenu印刷_Click"

    Private Sub tmFileMenu印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tmFileMenu印刷.Click
        Try
            With gReceptionData(fMeasurementDataCnt)
                ' Computes the ceiling of DataCnt / 24 by applying Int to a negative value. For 25
                ' readings: -1.04 floors to -2, times -1 gives 2 pages. For 24 it gives 1, and for
                ' 0 it gives 0.
                iMaxPage = Int(Math.Abs(.DataCnt / 24) * -1) * (Math.Sign(.DataCnt / 24) * -1)
            End With

            iPage = 1
            ' Before the dialog opens, the range defaults to every page.
            iEndPage = iMaxPage

            Dim pd As New PrintDocument
            ' A new PrintDocument and handler are created on each click, so handlers do not pile
            ' up on one document.
            AddHandler pd.PrintPage, AddressOf pd_PrintPage
            '横向きに印刷
            pd.DefaultPageSettings.Landscape = True
            ' The spooler document name is the current window title, so it follows whichever title
            ' format was set last.
            pd.DocumentName = Me.Text
            Dim dlg As New PrintDialog()
            dlg.Document = pd
            dlg.AllowPrintToFile = False
            ' Allowing a page range lets the user print part of a long record; FromPage and ToPage
            ' are pre-filled with 1 and iMaxPage.
            dlg.AllowSomePages = True
            '最小ページ数、最大ページ数を格納
            dlg.PrinterSettings.FromPage = iPage
            dlg.PrinterSettings.ToPage = iMaxPage
            'ユーザーが印刷の実行をキャンセルすればメソッド終了
            dlg.UseEXDialog = True
            ' Cancelling the dialog leaves the paging fields at their defaults and prints nothing.
            If dlg.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            End If
            '最小ページ数、最大ページ数を格納
            iPage = dlg.PrinterSettings.FromPage
            ' pd_PrintPage begins at iPage and stops after the page equal to iEndPage.
            iEndPage = dlg.PrinterSettings.ToPage
            ''印刷
            pd.Print()
            ''印刷終了をメッセージボックスで知らせる
            MsgBox("印刷が完了しました。", vbInformation, "印刷処理")

        Catch ex As Exception
            ' Exceptions raised while printing end up here with a message, and the completion
            ' message is skipped.
            MsgBox("印刷に失敗しました。" & vbCrLf & _
                    "印刷設定を確認してください。", vbCritical, "印刷処理")
            Err.Clear()
        End Try
    End Sub

#End Region

#Region "pd_PrintPage"

    ''' <summary>
    ''' PrintDocument calls this once per page until HasMorePages is False. Each call renders the
    ''' page into the pbPrint bitmap and then scales that bitmap into the page margins.
    ''' </summary>
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics
        Try
            '印刷画像初期化
            pbPrint.Image = Nothing
            ' The bitmap size follows pbPrint's client area; DrawImage later stretches it into
            ' MarginBounds.
            pbPrint.Image = New Bitmap(pbPrint.ClientRectangle.Width, pbPrint.ClientRectangle.Height)
            g = Graphics.FromImage(pbPrint.Image)

            Dim Image As Drawing.Image = pbPrint.Image

            '座標
            Dim Dr_X As Integer
            Dim Dr_Y As Integer
            Dim iCnt As Integer

            Dr_X = 120
            ' Print rows start at y 80, 170, 250 and 330, one block of up to six readings each.
            Dr_Y = 80

            With gReceptionData(fMeasurementDataCnt)
                '各ページの初期値
                iStartCnt = 1 + (iPage - 1) * 24
                If iPage * 24 < .DataCnt Then
                    iEndCnt = iPage * 24
                Else
                    iEndCnt = .DataCnt
                End If
                iDataCnt = iEndCnt - iStartCnt + 1

                'データに合わせて画像生成
                g.FillRectangle(Brushes.White, 0, 0, pbPrint.ClientRectangle.Width, pbPrint.ClientRectangle.Height)

                ' The header matches the on-screen image so that printouts and the window agree.
                g.DrawString("OBSANIX 鉄測", MSUIGothic9BFnt, Brushes.Black, 10.0!, 10.0!)
                g.DrawLine(BlackPen1, 10, 22, 465, 22)
                g.DrawString("ファイル番号", MSUIGothic9BFnt, Brushes.Black, 10.0!, 25.0!)
                g.DrawString(.DataNo, MSUIGothic9RFnt, Brushes.Black, 10.0!, 37.0!)
                g.DrawString("測定日付", MSUIGothic9BFnt, Brushes.Black, 80.0!, 25.0!)
                g.DrawString(.MeasurementDate, MSUIGothic9RFnt, Brushes.Black, 80.0!, 37.0!)
                g.DrawString("作成日付", MSUIGothic9BFnt, Brushes.Black, 160.0!, 25.0!)
                g.DrawString(.MakeDate, MSUIGothic9RFnt, Brushes.Black, 160.0!, 37.0!)
                g.DrawString("測定場所", MSUIGothic9BFnt, Brushes.Black, 240.0!, 25.0!)
                g.DrawString(.MeasurementPlace, MSUIGothic9RFnt, Brushes.Black, 240.0!, 37.0!)
                g.DrawString("測定者", MSUIGothic9BFnt, Brushes.Black, 360.0!, 25.0!)
                g.DrawString(.Measurer, MSUIGothic9RFnt, Brushes.Black, 360.0!, 37.0!)
                g.DrawLine(BlackPen1, 10, 49, 465, 49)

                '数値
                g.FillRectangle(Brushes.LightGray, 10, Dr_Y - 4, 110, 50)

                g.DrawString("Ｎｏ．", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y)
                g.DrawString("鉄筋径（規格）", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y + 25)

                g.DrawLine(BlackPen1, 10, Dr_Y - 4, 120, Dr_Y - 4)
                g.DrawLine(BlackPen1, 10, Dr_Y + 25 - 4, 120, Dr_Y + 25 - 4)
                g.DrawLine(BlackPen1, 10, Dr_Y + 50 - 4, 120, Dr_Y + 50 - 4)

                g.DrawLine(BlackPen1, 10, Dr_Y - 4, 10, Dr_Y + 50 - 4)
                g.DrawLine(BlackPen1, 120, Dr_Y - 4, 120, Dr_Y + 50 - 4)

                '各計測データ
                For iCnt = 0 To iDataCnt - 1
                    ' Each row holds six readings. Exit For leaves iCnt at 6, and the block after
                    ' the loop tests that value to decide whether to draw the second row. A page
                    ' of exactly six readings ends the loop with iCnt = 6, but 6 < iDataCnt is
                    ' then false, so no empty second row is drawn.
                    If iCnt = 6 And iCnt < iDataCnt Then Exit For

                    ' The cell position uses iCnt within the page, while the printed number is
                    ' iStartCnt + iCnt. On page 2, iCnt 0 prints "00025".
                    g.FillRectangle(Brushes.LightGray, Dr_X + 50 * iCnt, Dr_Y - 4, 50, 25)

                    g.DrawString(Format(iStartCnt + iCnt, "00000"), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 50 * iCnt, Dr_Y)
                    ' The reading index is shifted by iStartCnt - 1 because DiameterData is
                    ' 0-based; on page 2, iCnt 0 reads DiameterData(24).
                    g.DrawString(fsExpectationReinforcedConcreteDiameter(.DiameterData(iStartCnt + iCnt - 1).Diameter), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 6 + 50 * iCnt, Dr_Y + 25)

                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y - 4, Dr_X + 50 * (iCnt + 1), Dr_Y - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y + 25 - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 25 - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y + 50 - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 50 - 4)

                    g.DrawLine(BlackPen1, Dr_X + 50 * iCnt, Dr_Y - 4, Dr_X + 50 * iCnt, Dr_Y + 50 - 4)
                    g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt + 1), Dr_Y - 4, Dr_X + 50 * (iCnt + 1), Dr_Y + 50 - 4)
                Next

                Dr_X = 120
                ' The second row sits 90 pixels lower at y 170; later rows step by 80.
                Dr_Y = 170

                ' Reached with iCnt 6 only when the first loop stopped early, meaning the page has
                ' more than six readings.
                If iCnt = 6 And iCnt < iDataCnt Then
                    '数値
                    g.FillRectangle(Brushes.LightGray, 10, Dr_Y - 4, 110, 50)

                    g.DrawString("Ｎｏ．", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y)
                    g.DrawString("鉄筋径（規格）", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y + 25)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 120, Dr_Y - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 25 - 4, 120, Dr_Y + 25 - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 50 - 4, 120, Dr_Y + 50 - 4)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 10, Dr_Y + 50 - 4)
                    g.DrawLine(BlackPen1, 120, Dr_Y - 4, 120, Dr_Y + 50 - 4)

                    '各計測データ
                    For iCnt = 6 To iDataCnt - 1
                        ' Stops at the twelfth reading, leaving iCnt at 12 for the third-row test.
                        ' For 14 readings this row draws 6 to 11, and the third row draws 12 and
                        ' 13.
                        If iCnt = 12 And iCnt < iDataCnt Then Exit For

                        ' Subtracting 6 puts the row's first cell back at x 120.
                        g.FillRectangle(Brushes.LightGray, Dr_X + 50 * (iCnt - 6), Dr_Y - 4, 50, 25)

                        g.DrawString(Format(iStartCnt + iCnt, "00000"), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 50 * (iCnt - 6), Dr_Y)
                        g.DrawString(fsExpectationReinforcedConcreteDiameter(.DiameterData(iStartCnt + iCnt - 1).Diameter), _
                        MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 6 + 50 * (iCnt - 6), Dr_Y + 25)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 6), Dr_Y - 4, Dr_X + 50 * (iCnt - 6 + 1), Dr_Y - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 6), Dr_Y + 25 - 4, Dr_X + 50 * (iCnt - 6 + 1), Dr_Y + 25 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 6), Dr_Y + 50 - 4, Dr_X + 50 * (iCnt - 6 + 1), Dr_Y + 50 - 4)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 6), Dr_Y - 4, Dr_X + 50 * (iCnt - 6), Dr_Y + 50 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 6 + 1), Dr_Y - 4, Dr_X + 50 * (iCnt - 6 + 1), Dr_Y + 50 - 4)
                    Next
                End If

                Dr_X = 120
                Dr_Y = 250

                ' Drawn only when the second row stopped at 12 with readings left over; otherwise
                ' iCnt ends elsewhere and this block is skipped.
                If iCnt = 12 And iCnt < iDataCnt Then
                    '数値
                    g.FillRectangle(Brushes.LightGray, 10, Dr_Y - 4, 110, 50)

                    g.DrawString("Ｎｏ．", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y)
                    g.DrawString("鉄筋径（規格）", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y + 25)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 120, Dr_Y - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 25 - 4, 120, Dr_Y + 25 - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 50 - 4, 120, Dr_Y + 50 - 4)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 10, Dr_Y + 50 - 4)
                    g.DrawLine(BlackPen1, 120, Dr_Y - 4, 120, Dr_Y + 50 - 4)

                    '各計測データ
                    For iCnt = 12 To iDataCnt - 1
                        ' Same early exit as the second row, handing iCnt 18 to the fourth-row
                        ' test.
                        If iCnt = 18 And iCnt < iDataCnt Then Exit For

                        g.FillRectangle(Brushes.LightGray, Dr_X + 50 * (iCnt - 12), Dr_Y - 4, 50, 25)

                        g.DrawString(Format(iStartCnt + iCnt, "00000"), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 50 * (iCnt - 12), Dr_Y)
                        g.DrawString(fsExpectationReinforcedConcreteDiameter(.DiameterData(iStartCnt + iCnt - 1).Diameter), _
                        MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 6 + 50 * (iCnt - 12), Dr_Y + 25)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 12), Dr_Y - 4, Dr_X + 50 * (iCnt - 12 + 1), Dr_Y - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 12), Dr_Y + 25 - 4, Dr_X + 50 * (iCnt - 12 + 1), Dr_Y + 25 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 12), Dr_Y + 50 - 4, Dr_X + 50 * (iCnt - 12 + 1), Dr_Y + 50 - 4)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 12), Dr_Y - 4, Dr_X + 50 * (iCnt - 12), Dr_Y + 50 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 12 + 1), Dr_Y - 4, Dr_X + 50 * (iCnt - 12 + 1), Dr_Y + 50 - 4)
                    Next
                End If

                Dr_X = 120
                Dr_Y = 330

                ' The fourth row has no early exit, because iDataCnt never exceeds 24, so iCnt
                ' stays below 24 here.
                If iCnt = 18 And iCnt < iDataCnt Then
                    '数値
                    g.FillRectangle(Brushes.LightGray, 10, Dr_Y - 4, 110, 50)

                    g.DrawString("Ｎｏ．", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y)
                    g.DrawString("鉄筋径（規格）", MSUIGothic12RFnt, Brushes.Black, 10.0!, Dr_Y + 25)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 120, Dr_Y - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 25 - 4, 120, Dr_Y + 25 - 4)
                    g.DrawLine(BlackPen1, 10, Dr_Y + 50 - 4, 120, Dr_Y + 50 - 4)

                    g.DrawLine(BlackPen1, 10, Dr_Y - 4, 10, Dr_Y + 50 - 4)
                    g.DrawLine(BlackPen1, 120, Dr_Y - 4, 120, Dr_Y + 50 - 4)

                    '各計測データ
                    For iCnt = 18 To iDataCnt - 1
                        ' Offsets by 18 so that readings 19 to 24 of the page fill columns 0 to 5.
                        g.FillRectangle(Brushes.LightGray, Dr_X + 50 * (iCnt - 18), Dr_Y - 4, 50, 25)
                        g.DrawString(Format(iStartCnt + iCnt, "00000"), MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 50 * (iCnt - 18), Dr_Y)
                        g.DrawString(fsExpectationReinforcedConcreteDiameter(.DiameterData(iStartCnt + iCnt - 1).Diameter), _
                        MSUIGothic12RFnt, Brushes.Black, Dr_X + 5 + 6 + 50 * (iCnt - 18), Dr_Y + 25)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 18), Dr_Y - 4, Dr_X + 50 * (iCnt - 18 + 1), Dr_Y - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 18), Dr_Y + 25 - 4, Dr_X + 50 * (iCnt - 18 + 1), Dr_Y + 25 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 18), Dr_Y + 50 - 4, Dr_X + 50 * (iCnt - 18 + 1), Dr_Y + 50 - 4)

                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 18), Dr_Y - 4, Dr_X + 50 * (iCnt - 18), Dr_Y + 50 - 4)
                        g.DrawLine(BlackPen1, Dr_X + 50 * (iCnt - 18 + 1), Dr_Y - 4, Dr_X + 50 * (iCnt - 18 + 1), Dr_Y + 50 - 4)
                    Next
                End If

                'ページ
                g.DrawString("ページ： " & Format(iPage, "##0") & " / " & Format(iMaxPage, "##0"), MSUIGothic9RFnt, Brushes.Black, 400, 390)

                '印刷処理
                e.Graphics.DrawImage(Image, e.MarginBounds)

                ' Compared before iPage is incremented, so the page just drawn is the last one the
                ' dialog asked for; an end page of 0 (no readings) stops after the first page.
                If iPage >= iEndPage Then
                    ' Each call gets fresh event arguments, so this choice applies only to the
                    ' page just drawn.
                    e.HasMorePages = False
                Else
                    e.HasMorePages = True
                End If

                'カウントをアップ
                iPage = iPage + 1

            End With

            ' Image is the same bitmap held by pbPrint.Image; the next call assigns a fresh bitmap
            ' before drawing.
            g.Dispose()
            Image.Dispose()

        Catch
            ' Errors are cleared without a message. HasMorePages keeps its default of False, so
            ' printing stops after a failed page.
            Err.Clear()
            Exit Sub
        End Try
    End Sub

#End Region

#End Region

End Class

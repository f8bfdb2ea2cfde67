''' <summary>
''' Shows one record of the shared gReceptionData array, chosen by pMeasurementDataCnt, as a
''' cover-thickness chart in pbJpeg with one grid row per reading in dgvMark. The user can edit the
''' header fields, toggle, delete or re-edit readings, and save, export or print the record.
''' DrawPicture repaints everything from the shared record and stores each reading's circle
''' position, which pbJpeg_MouseClick later hit-tests. Each edit changes the record, recalculates
''' its statistics, redraws and clears SaveFlg, so FormClosing asks to save. Printing splits
''' readings into pages of 25, and the page fields are shared between tmFileMenu印刷_Click and
''' pd_PrintPage.
''' </summary>
Public Class mdiChild

    ''' <summary>
    ''' pd_PrintPage fills these in for the page being drawn. They are 1-based positions of the
    ''' first and last readings on that page, so reading n lives at .Data(n - 1).
    ''' </summary>
    Private iStartCnt As Integer        '対象ページの開始時点でのデータ数
    Private iEndCnt As Integer          '対象ページの終了時点でのデータ数
    ''' <summary>
    ''' Number of columns the printed page draws; widths on paper follow this rather than DataCnt.
    ''' </summary>
    Private iDataCnt As Integer         '対象ページに含まれるデータの数
    ''' <summary>
    ''' Starts at the first page chosen in the dialog and is advanced once per printed page by
    ''' pd_PrintPage. It is both the page drawn next and the number shown in the page footer.
    ''' </summary>
    Private iPage As Integer            '印刷対象ページ番号
    ''' <summary>
    ''' Last page the user asked for; pd_PrintPage stops asking for more pages once iPage reaches
    ''' it.
    ''' </summary>
    Private iEndPage As Integer         '印刷終了ページ
    ''' <summary>
    ''' DataCnt / 25 rounded up. It is the dialog's default last page and the total shown in the
    ''' footer.
    ''' </summary>
    Private iMaxPage As Integer         '印刷最大ページ数

    ''' <summary>
    ''' Index into gReceptionData of the record this window shows. Every handler reads and writes
    ''' that element directly, so two windows given the same index would edit the same data.
    ''' </summary>
    Private fMeasurementDataCnt As Integer

    ''' <summary>
    ''' The property has no checks. Set it before the form is shown, because Load reads
    ''' gReceptionData at this index to draw and title the window.
    ''' </summary>
    Public Property pMeasurementDataCnt() As Integer
        Get
            Return Me.fMeasurementDataCnt
        End Get
        Set(ByVal value As Integer)
            Me.fMeasurementDataCnt = value
        End Set
    End Property

    '----------------------------------------------------------------------------------------------
    '   名称:       Form_Load
    '   機能:       子フォームが開く時の処理
    '   備考:
    '   
    '   作成日:     2009/09/25
    '----------------------------------------------------------------------------------------------
    '
    Private Sub mdiChild_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bRet As Boolean


        'データ出力
        bRet = DrawPicture()
        ' Drawing runs before the title is built. If it fails the window is closed, after
        ' DrawPicture has already shown its error message.
        If bRet = False Then
            Me.Close()
        End If

        'フォーム名作成
        With gReceptionData(Me.pMeasurementDataCnt)
            ' With no TDL file name yet, the title is K (for FF01 records) or D (for any other
            ' code), then date, time, number and place. Example: FF01, 2009/09/25, 13:05:07,
            ' number 012, place A gives K20090925130507_012_A. CDate raises an error if the stored
            ' date or time text cannot be read.
            If .TDLFileName = "" Then
                If .DataDiscernment = "FF01" Then
                    Me.Text = "K" + Format(CDate(.MeasurementDate), "yyyyMMdd") + Format(CDate(.MeasurementTime), "HHmmss") + "_" + .DataNo + "_" + .MeasurementPlace
                Else
                    Me.Text = "D" + Format(CDate(.MeasurementDate), "yyyyMMdd") + Format(CDate(.MeasurementTime), "HHmmss") + "_" + .DataNo + "_" + .MeasurementPlace
                End If
            Else
                ' Once the record has been saved or loaded with a file name, that name is the
                ' title.
                Me.Text = .TDLFileName
            End If
        End With

    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       Form_Resize
    '   機能:       子フォーム リサイズ処理
    '   備考:
    '   
    '   作成日:     2009/09/24
    '----------------------------------------------------------------------------------------------
    '
    Private Sub mdiChild_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Only the height is capped, at 484 pixels; the width is left to the user.
        If Me.Height > 484 Then
            Me.Height = 484
        End If
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       Form_QueryUnload
    '   機能:       子フォームが閉じる時の処理
    '   備考:
    '   
    '   作成日:     2009/09/25
    '----------------------------------------------------------------------------------------------
    '
    Private Sub mdiChild_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim intRet As MsgBoxResult
        Dim bRet As Boolean
        'アンロード確認
        If gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False Then
            ' Yes saves and then closes, No closes without saving, and Cancel keeps the window
            ' open. A save that is cancelled or fails keeps the window open too.
            intRet = MsgBox("閉じようとしている測定データはまだファイル保存されていません。" + vbCrLf + _
                                "保存してから閉じますか？", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3)
            If intRet = vbCancel Then
                e.Cancel = True
            ElseIf intRet = vbYes Then
                ' The save routine in mdiMain receives the record index, not the form. Its True or
                ' False result decides whether the close goes ahead.
                bRet = mdiMain.TDLfileSave(Me.pMeasurementDataCnt)
                If bRet = True Then
                    MsgBox("ファイル保存が正常終了しました。" + vbCrLf + _
                                "TDLファイルを確認して下さい。", MsgBoxStyle.Information)
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       Form_Unload
    '   機能:       子フォームが閉じた後の処理
    '   備考:
    '   
    '   作成日:     2009/09/24
    '----------------------------------------------------------------------------------------------
    '
    Private Sub mdiChild_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' FormClosed is raised only when closing was not cancelled, so a cancelled close leaves
        ' MeasurementNoFlg unchanged.
        gReceptionData(Me.pMeasurementDataCnt).MeasurementNoFlg = False

    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       DrawPicture
    '   機能:       描画処理
    '   備考:
    '   
    '   作成日:     2009/09/07
    '   
    '   戻り値:   True  - 書込完了
    '             False - 書込エラー
    '----------------------------------------------------------------------------------------------
    '
    Private Function DrawPicture() As Boolean
        Dim ii As Integer               'データのカウンタ
        Dim g As Graphics               '描画をGraphicsインスタンス化
        Dim jGraphX As Integer          'X軸の値、グラフ表示時の開始位置
        Dim jGraphY As Integer          'Y軸の値、グラフ表示時の開始位置
        ' Pixels per millimetre on the vertical axis, either 2 or 1; see the MaxValue test below.
        Dim iGraphRate As Integer       'Y軸の値をグラフでどれだけ区分けするのか（表示時利用）

        ' The result stays True unless the Catch runs. Every caller closes the window when it gets
        ' False.
        DrawPicture = True
        Try
            'グラフ表示時の開始位置を代入する
            jGraphX = 65
            ' Plot origin. Reading i's column starts at x = 65 + 15 * i, and depth 0 is at y = 83;
            ' the axis column occupies x 50 to 65.
            jGraphY = 83

            'PictureBoxを初期化する
            With gReceptionData(Me.pMeasurementDataCnt)
                ' The previous bitmap is disposed before a new one is made, so repeated redraws do
                ' not keep old bitmaps alive.
                If pbJpeg.Image IsNot Nothing Then pbJpeg.Image.Dispose()
                pbJpeg.Image = Nothing
                ' The grid is cleared so each redraw rebuilds it completely from the record.
                dgvMark.Rows.Clear()
                'グラフサイズの調整
                If jGraphX + 15 * (.DataCnt + 2) + 10 > pbJpeg.ClientRectangle.Width Then
                    ' Needed width is the reading columns plus two extra columns plus a 10 px
                    ' margin. Example: 30 readings need 65 + 15 * 32 + 10 = 555 px, so a narrower
                    ' picture box is widened to 555 and the bitmap matches that width.
                    pbJpeg.Width = jGraphX + 15 * (.DataCnt + 2) + 10
                    pbJpeg.Image = New Bitmap(jGraphX + 15 * (.DataCnt + 2) + 10, pbJpeg.ClientRectangle.Height)
                Else
                    ' Otherwise the bitmap just fills the current client area. pbJpeg is widened
                    ' when needed but never narrowed here.
                    pbJpeg.Image = New Bitmap(pbJpeg.ClientRectangle.Width, pbJpeg.ClientRectangle.Height)
                End If
                'データ書き込み
                g = Graphics.FromImage(pbJpeg.Image)
                ' The new bitmap is filled white first so unpainted areas do not stay transparent.
                g.FillRectangle(Brushes.White, 0, 0, pbJpeg.Image.Width, pbJpeg.Image.Height)

                'ヘッダー部分の出力
                g.DrawString("OBSANIX 鉄測", MSUIGothic9BFnt, Brushes.Black, 10, 10)
                ' The header layout is repeated in pd_PrintPage; change both together to keep
                ' screen and paper alike.
                g.DrawLine(BlackPen1, 10, 22, 465, 22)                              '直線
                g.DrawString("ファイル番号", MSUIGothic9BFnt, Brushes.Black, 10, 25)
                g.DrawString(.DataNo, MSUIGothic9RFnt, Brushes.Black, 10, 37)
                g.DrawString("測定日付", MSUIGothic9BFnt, Brushes.Black, 80, 25)
                g.DrawString(.MeasurementDate, MSUIGothic9RFnt, Brushes.Black, 80, 37)
                g.DrawString("作成日付", MSUIGothic9BFnt, Brushes.Black, 160, 25)
                g.DrawString(.MakeDate, MSUIGothic9RFnt, Brushes.Black, 160, 37)
                g.DrawString("測定場所", MSUIGothic9BFnt, Brushes.Black, 240, 25)
                g.DrawString(.MeasurementPlace, MSUIGothic9RFnt, Brushes.Black, 240, 37)
                g.DrawString("測定者", MSUIGothic9BFnt, Brushes.Black, 360, 25)
                g.DrawString(.Measurer, MSUIGothic9RFnt, Brushes.Black, 360, 37)
                g.DrawLine(BlackPen1, 10, 49, 465, 49)                              '直線

                'データ出力枠（実線）
                '  90mmを超える場合はデータ間隔2mmで設定してあるため、
                '    iGraphRate はグラフでの値を10mmで区分けする為の処理
                '    最大表示は180mm
                If .MaxValue <= 90 Then
                    ' At 2 px per mm the 180 px plot covers 90 mm, and at 1 px per mm it covers
                    ' 180 mm. Example: a 40 mm reading is drawn at y = 163 when MaxValue is 80,
                    ' but at y = 123 when MaxValue is 120.
                    iGraphRate = 2
                Else
                    iGraphRate = 1
                End If
                ' The axis column is 15 px wide and reaches 180 px down from y 83, the same height
                ' as every reading cell.
                g.DrawRectangle(LightGrayPen, jGraphX - 15, jGraphY, 15, 180)

                g.DrawLine(BlackPen2, (jGraphX - 15) - 10, jGraphY, (jGraphX - 15) + 15, jGraphY)       '直線（実線） データ結果部分
                ' The axis line runs 190 px, ending 10 px below the plot.
                g.DrawLine(BlackPen2, jGraphX - 15, jGraphY, jGraphX - 15, jGraphY + 190)               '直線（実線） データ項目部分
                ' The vertical axis title is written one character at a time, 30 px apart, at the
                ' far left.
                g.DrawString("か", MSUIGothic9RFnt, Brushes.Black, 10, jGraphY + 30)                          '文字出力「-」から下全部 データ項目部分
                g.DrawString("ぶ", MSUIGothic9RFnt, Brushes.Black, 10, jGraphY + 60)                          '文字出力「-」から下全部 データ項目部分
                g.DrawString("り", MSUIGothic9RFnt, Brushes.Black, 10, jGraphY + 90)                          '文字出力「-」から下全部 データ項目部分
                g.DrawString("厚", MSUIGothic9RFnt, Brushes.Black, 8, jGraphY + 120)                          '文字出力「-」から下全部 データ項目部分
                g.DrawString("[mm]", MSUIGothic9RFnt, Brushes.Black, (jGraphX - 15) - 40, jGraphY - 20)

                'データ出力枠付近の直線
                g.DrawLine(BlackPen1, jGraphX, jGraphY - 17, jGraphX + 60, jGraphY - 17)
                ' These two slanted strokes meet the horizontal line at its right end to form an
                ' arrow over the first columns, labelled just above.
                g.DrawLine(BlackPen1, jGraphX + 45, jGraphY - 22, jGraphX + 60, jGraphY - 17)
                g.DrawLine(BlackPen1, jGraphX + 45, jGraphY - 12, jGraphX + 60, jGraphY - 17)

                '文字出力
                g.DrawString("測定順", MSUIGothic8RFnt, Brushes.Black, jGraphX, jGraphY - 27)

                'データ部分
                For ii = 0 To (.DataCnt - 1)
                    ' Each reading gets a 15 x 180 px cell with a thick top edge.
                    g.DrawRectangle(LightGrayPen, jGraphX + 15 * ii, jGraphY, 15, 180)              '基本枠線
                    g.DrawLine(BlackPen2, jGraphX + 15 * ii, jGraphY, jGraphX + 15 * ii + 15, jGraphY)
                Next
                ' One more cell follows the last reading. Its thick top line reaches 10 px beyond
                ' it, toward where the value labels are written.
                g.DrawRectangle(LightGrayPen, jGraphX + 15 * .DataCnt, jGraphY, 15, 180)           '平均・最大・最小、鉄筋径ラベル部分基本枠線
                g.DrawLine(BlackPen2, jGraphX + 15 * .DataCnt, jGraphY, jGraphX + 15 * (.DataCnt + 1) + 10, jGraphY)
                '実線（GraphX.jGraphY基準上） 平均・最大・最小、鉄筋径ラベル部分
                g.DrawString("0", MSUIGothic8RFnt, Brushes.Black, (jGraphX - 15) - 27, jGraphY - 5)                '値表示 ラベル部分
                '平均・最大・最小、鉄筋径ラベル部分の直線値
                If .MaxValue <= 90 Then
                    ' At 2 px per mm each 10 px gridline is 5 mm. Odd steps get a short tick; even
                    ' steps get a long tick and the label 10 * (ii \ 2). So ii = 4 at y = 123
                    ' reads 20, and ii = 18 at y = 263 reads 90.
                    For ii = 1 To 18
                        g.DrawLine(LightGrayPen, jGraphX - 15, jGraphY + ii * 10, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + ii * 10) '横線（graphX.jGraphY基準上）基本枠線
                        If ii Mod 2 = 1 Then
                            '5ミリ単位の短い目盛
                            g.DrawLine(BlackPen2, (jGraphX - 15) - 5, jGraphY + ii * 10, (jGraphX - 15) + 5, jGraphY + ii * 10)    '横線（graphX.jGraphY基準上）基本枠線
                        Else
                            g.DrawLine(BlackPen2, (jGraphX - 15) - 10, jGraphY + ii * 10, (jGraphX - 15) + 10, jGraphY + ii * 10)   '横線（graphX.jGraphY基準上）基本枠線
                            g.DrawString(10 * (ii \ 2), MSUIGothic8RFnt, Brushes.Black, (jGraphX - 15) - 27, jGraphY - 5 + ii * 10)      '共通線
                        End If
                    Next
                Else
                    ' At 1 px per mm each gridline is 10 mm, so ii = 18 at y = 263 reads 180.
                    For ii = 1 To 18
                        g.DrawLine(LightGrayPen, jGraphX - 15, jGraphY + ii * 10, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + ii * 10)    '横線（graphX.jGraphY基準上）基本枠線
                        g.DrawLine(BlackPen2, (jGraphX - 15) - 10, jGraphY + ii * 10, (jGraphX - 15) + 10, jGraphY + ii * 10)               '横線（graphX.jGraphY基準上）共通
                        g.DrawString(10 * ii, MSUIGothic8RFnt, Brushes.Black, (jGraphX - 15) - 27, jGraphY - 5 + ii * 10)               '値表示 共通線
                    Next
                End If

                '出力
                g.DrawLine(BluePen, (jGraphX - 15), jGraphY + iGraphRate * .AverageValue, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + iGraphRate * .AverageValue)     '横線（graphX.jGraphY基準上）平均値
                ' The average, minimum and maximum lines span the axis column, all reading columns
                ' and the two extra ones. Each label sits just right of them at x = 50 + 15 *
                ' (DataCnt + 2), raised 5 px to centre on its line. Example: average 35 on the 2
                ' px scale draws at y = 153.
                g.DrawString(.AverageValue, MSUIGothic8RFnt, Brushes.Blue, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY - 5 + iGraphRate * .AverageValue)      '値表示 平均値
                g.DrawLine(GoldPen, (jGraphX - 15), jGraphY + iGraphRate * .MinValue, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + iGraphRate * .MinValue)     '横線（graphX.jGraphY基準上）最小値
                g.DrawString(.MinValue, MSUIGothic8RFnt, Brushes.Gold, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY - 5 + iGraphRate * .MinValue)      '値表示 最小値
                g.DrawLine(GreenPen, (jGraphX - 15), jGraphY + iGraphRate * .MaxValue, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + iGraphRate * .MaxValue)     '横線（graphX.jGraphY基準上）最大値
                g.DrawString(.MaxValue, MSUIGothic8RFnt, Brushes.Green, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY - 5 + iGraphRate * .MaxValue)      '値表示 最大値
                '設定許容かぶり厚　90ミリまではかぶり厚値を表示
                If .MaxValue <= 90 Then
                    ' On the 2 px scale the plot ends at 90 mm, so a larger allowance is not drawn
                    ' at all. On the 1 px scale it is always drawn; the allowance edit handler
                    ' accepts only 0 to 180.
                    If .SettingAllowancePuttingOnThickness <= 90 Then
                        g.DrawLine(RedPen, (jGraphX - 15), jGraphY + iGraphRate * .SettingAllowancePuttingOnThickness, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + iGraphRate * .SettingAllowancePuttingOnThickness)     '横線（graphX.jGraphY基準上）設定許容かぶり厚
                        g.DrawString(.SettingAllowancePuttingOnThickness, MSUIGothic8RFnt, Brushes.Red, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY - 5 + iGraphRate * .SettingAllowancePuttingOnThickness)      '値表示 設定許容かぶり厚
                    End If
                Else
                    g.DrawLine(RedPen, (jGraphX - 15), jGraphY + iGraphRate * .SettingAllowancePuttingOnThickness, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY + iGraphRate * .SettingAllowancePuttingOnThickness)     '横線（graphX.jGraphY基準上）設定許容かぶり厚
                    g.DrawString(.SettingAllowancePuttingOnThickness, MSUIGothic8RFnt, Brushes.Red, (jGraphX - 15) + 15 * (.DataCnt + 2), jGraphY - 5 + iGraphRate * .SettingAllowancePuttingOnThickness)      '値表示 設定許容かぶり厚
                End If
                '履歴数分ループし、設定許容かぶり厚より小さい場合は赤にする
                For ii = 0 To (.DataCnt - 1)
                    ' Colour comes from the allowance: red below it, black at or above it. Fill
                    ' comes from DataActiveFlg: 1 is filled, and any other value gives a white
                    ' circle with a coloured outline. The circle's top edge sits at the reading's
                    ' depth, so it hangs 15 px below.
                    If .Data(ii).DataValue < .SettingAllowancePuttingOnThickness Then
                        If .Data(ii).DataActiveFlg = 1 Then
                            g.FillEllipse(Brushes.Red, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)     '赤丸（中塗りつぶし）
                        Else
                            g.FillEllipse(Brushes.White, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)   '白丸（中塗りつぶし）
                            g.DrawEllipse(Pens.Red, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)        '赤丸（枠線）
                        End If
                    Else
                        If .Data(ii).DataActiveFlg = 1 Then
                            g.FillEllipse(Brushes.Black, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)    '黒丸（中塗りつぶし）
                        Else
                            g.FillEllipse(Brushes.White, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)   '白丸（中塗りつぶし）
                            g.DrawEllipse(Pens.Black, jGraphX + 15 * ii, jGraphY + iGraphRate * .Data(ii).DataValue, 15, 15)        '黒丸（枠線）
                        End If
                    End If
                    ' Column numbers are 1-based and drawn 10 px above the plot.
                    g.DrawString(ii + 1, MSUIGothic6RFnt, Brushes.Black, jGraphX + 15 * ii, jGraphY - 10)

                    'データの出力座標をセット
                    .Data(ii).CoordinatesX = jGraphX + 15 * ii
                    ' These are the circle's top-left corner in bitmap pixels, and
                    ' pbJpeg_MouseClick compares clicks with them. They must be refreshed whenever
                    ' scale, order or count changes, which is why every edit ends by redrawing.
                    .Data(ii).CoordinatesY = jGraphY + iGraphRate * .Data(ii).DataValue

                    'dgvMarkに出力
                    ' One row per reading (the grid has no new-row entry, whose cells Mono leaves
                    ' empty). Grid row index then equals reading index, which dgvMark_Click relies on.
                    dgvMark.Rows.Add()
                    ' The columns hold the 1-based number as text, the depth, the diameter text
                    ' and the mode text from fIndextoMode. A mode shown as "-" puts 自動 in the
                    ' diameter column instead.
                    dgvMark.Item(0, ii).Value = CStr(ii + 1)
                    dgvMark.Item(1, ii).Value = .Data(ii).DataValue
                    dgvMark.Item(3, ii).Value = fIndextoMode(.Data(ii).Mode)
                    If dgvMark.Item(3, ii).Value = "-" Then
                        dgvMark.Item(2, ii).Value = "自動"
                    Else
                        dgvMark.Item(2, ii).Value = fsExpectationReinforcedConcreteDiameter(.Data(ii).Diameter)
                    End If
                Next

                'データ出力下部の凡例部分
                jGraphX = 30
                ' The legend and results sit at fixed positions from y 280 down, whatever DataCnt
                ' is. The plot itself ends at 83 + 190 = 273.
                jGraphY = 280
                g.DrawRectangle(BlackPen1, jGraphX, jGraphY, 150, 71)             '四角
                g.DrawLine(BluePen, jGraphX + 5, jGraphY + 10, jGraphX + 45, jGraphY + 10)      '横線（青、jGraphX.jGraphY基準）
                g.DrawString("平均かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 50, jGraphY + 5)
                g.DrawLine(GoldPen, jGraphX + 5, jGraphY + 22, jGraphX + 45, jGraphY + 22)      '横線（金、jGraphX.jGraphY基準）
                g.DrawString("最小かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 50, jGraphY + 17)
                g.DrawLine(GreenPen, jGraphX + 5, jGraphY + 34, jGraphX + 45, jGraphY + 34)     '横線（緑、jGraphX.jGraphY基準）
                g.DrawString("最大かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 50, jGraphY + 29)
                g.DrawLine(RedPen, jGraphX + 5, jGraphY + 46, jGraphX + 45, jGraphY + 46)       '横線（赤、jGraphX.jGraphY基準）
                g.DrawString("許容かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 50, jGraphY + 41)

                g.FillEllipse(Brushes.Red, jGraphX + 15, jGraphY + 53, 15, 15)                 '赤丸（中塗りつぶし）
                g.DrawString("かぶり厚不足の鉄筋", MSUIGothic9BFnt, Brushes.Black, jGraphX + 40, jGraphY + 56)

                g.DrawString("設定許容かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 5, jGraphY + 76)
                g.DrawString(.SettingAllowancePuttingOnThickness & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 110, jGraphY + 76)

                'データ部分
                jGraphX = 220
                ' The results block starts at x 220, to the right of the 150 px legend box that
                ' begins at x 30.
                g.DrawString("測定結果", MSUIGothic9BFnt, Brushes.Black, jGraphX, jGraphY)

                g.DrawString("測定データ数", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 15)
                ' This shows DataActiveCnt, so inactive readings are plotted but not counted. The
                ' recalculations in DeleteData, DataActiveProc and dgvMark_Click likewise use only
                ' active readings for the figures below.
                g.DrawString(.DataActiveCnt & " 本", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 15)

                g.DrawString("平均かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 27)
                g.DrawString(.AverageValue & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 27)

                g.DrawString("最小かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 39)
                g.DrawString(.MinValue & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 39)

                g.DrawString("最大かぶり厚", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 51)
                g.DrawString(.MaxValue & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 51)

                g.DrawString("最大と最小のかぶり厚差", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 63)
                g.DrawString(.MaxValue_MinValue & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 63)

                g.DrawString("標準偏差", MSUIGothic9BFnt, Brushes.Black, jGraphX + 10, jGraphY + 75)
                g.DrawString(.StandardDeviation & " mm", MSUIGothic9RFnt, Brushes.Black, jGraphX + 150, jGraphY + 75)


                '消去
                g.Dispose()
            End With

        Catch ex As Exception
            ' Any exception, such as an index past the end of Data, stops drawing midway. The
            ' picture box keeps whatever was drawn so far.
            DrawPicture = False                                         '描画時にエラーがあった
            MsgBox("エラーが発生しました。" + vbCrLf + _
                    "描画処理を中止します。", MsgBoxStyle.Critical)
            Err.Clear()                                                 'エラー処理
        End Try
    End Function

    '----------------------------------------------------------------------------------------------
    '   名称:       tmEdit_Click
    '   機能:       編集メニューを選択した時に表示する各メニュー項目のクリックイベント
    '   備考:
    '   
    '   作成日:     2009/09/15
    '----------------------------------------------------------------------------------------------
    '
    Private Sub tmEditMenuファイル番号_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenuファイル番号.Click
        Dim strInputData As String      'キーボードから入力された数値を格納
        Dim bRet As Boolean

        ' InputBox returns an empty string both on Cancel and on blank input, so either way the
        ' record is left untouched.
        strInputData = InputBox("ファイル番号を0～999の半角数字で" + vbCrLf + "入力してください。", "ファイル番号入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        If IsNumeric(strInputData) = True Then
            ' The range test rounds the input, and CInt below rounds again by itself, to even at
            ' .5. So 998.6 passes and is stored as 999, while 999.5 rounds to 1000 and is refused.
            If 0 <= Math.Round(CDbl(strInputData)) And Math.Round(CDbl(strInputData)) <= 999 Then
                ' The "000" format pads with zeros, so 7 is stored as 007.
                gReceptionData(Me.pMeasurementDataCnt).DataNo = Format(CInt(strInputData), "000")
            Else
                MsgBox("ファイル番号は0～999の間で入力してください。", MsgBoxStyle.Exclamation, "数字入力不正")
                Exit Sub
            End If
        Else
            MsgBox("ファイル番号は0～999の間の数字で入力してください。", MsgBoxStyle.Exclamation, "数字入力不正")
            Exit Sub
        End If

        ' Every accepted edit redraws so the header and chart show the new value; a drawing
        ' failure closes the window.
        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            ' The title is rebuilt as date, space, time, then number and place separated by
            ' full-width colons. This layout differs from the one Load builds, so after an edit
            ' the window no longer shows the TDL file name.
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        ' Clearing SaveFlg makes FormClosing ask to save this record before the window closes.
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False

    End Sub
    Private Sub tmEditMenu測定者_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu測定者.Click
        Dim strInputData As String      'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("測定者名を10文字以内で入力してください。", "測定者名入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        ' Only the first 10 characters are kept. Trim is used only for the emptiness test, so
        ' leading and trailing spaces are stored as typed.
        gReceptionData(Me.pMeasurementDataCnt).Measurer = Mid(strInputData, 1, 10)

        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu測定場所_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu測定場所.Click
        Dim strInputData As String      'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("測定場所名を10文字以内で入力してください。", "測定場所名入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        ' The same 10-character cut as for the measurer; the place also appears in the title
        ' rebuilt below.
        gReceptionData(Me.pMeasurementDataCnt).MeasurementPlace = Mid(strInputData, 1, 10)

        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu測定日付_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu測定日付.Click
        Dim strInputData As String          'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("測定日付をyyyy/mm/ddで入力してください。" + vbCrLf + _
                                "【例】2009年1月2日　→　2009/01/02", "測定日付入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        ' IsDate accepts any text the current culture can read as a date, not only yyyy/mm/dd. The
        ' value is then stored in yyyy/MM/dd form whatever form was typed.
        If IsDate(strInputData) = False Then
            MsgBox("入力された値は日付ではありません。" + vbCrLf + _
                    "yyyy/mm/ddで入力してください。" + vbCrLf + _
                    "【例】2009年1月2日　→　2009/01/02", MsgBoxStyle.Exclamation, "日付入力不正")
            Exit Sub
        End If

        gReceptionData(Me.pMeasurementDataCnt).MeasurementDate = Format(CDate(strInputData), "yyyy/MM/dd")

        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu測定時刻_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu測定時刻.Click
        Dim strInputData As String          'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("測定時刻をhh:mm:ssで入力してください。" + vbCrLf + _
                                "【例】1時2分3秒　→　01:02:03", "測定時刻入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        ' IsDate also accepts a date with no time in it. CDate of such text gives midnight, so it
        ' would be stored as 00:00:00.
        If IsDate(strInputData) = False Then
            MsgBox("入力された値は時刻ではありません。" + vbCrLf + _
                    "hh:mm:ssで入力してください。" + vbCrLf + _
                    "【例】1時2分3秒　→　01:02:03", MsgBoxStyle.Exclamation, "時刻入力不正")
            Exit Sub
        End If

        ' HH gives a 24-hour clock, so 1:02:03 PM is stored as 13:02:03.
        gReceptionData(Me.pMeasurementDataCnt).MeasurementTime = Format(CDate(strInputData), "HH:mm:ss")

        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu作成日付_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu作成日付.Click
        Dim strInputData As String          'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("作成日付をyyyy/mm/ddで入力してください。" + vbCrLf + _
                                "【例】2009年1月2日　→　2009/01/02", "測定日付入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        If IsDate(strInputData) = False Then
            MsgBox("入力された値は日付ではありません。" + vbCrLf + _
                    "yyyy/mm/ddで入力してください。" + vbCrLf + _
                    "【例】2009年1月2日　→　2009/01/02", MsgBoxStyle.Exclamation, "日付入力不正")
            Exit Sub
        End If
        ' The creation date has the same checks and storage form as the measurement date. It
        ' appears only in the header, not in the title rebuilt below.
        gReceptionData(Me.pMeasurementDataCnt).MakeDate = Format(CDate(strInputData), "yyyy/MM/dd")

        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu許容かぶり厚_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu許容かぶり厚.Click
        Dim strInputData As String      'キーボードから入力された数値を格納
        Dim bRet As Boolean

        strInputData = InputBox("許容かぶり厚を0～180の半角数字で" + vbCrLf + "入力してください。", "許容かぶり厚入力")
        If Trim(strInputData) = "" Then
            Exit Sub
        End If
        If IsNumeric(strInputData) = True Then
            ' The rounding rule is the same as for the file number, with a range of 0 to 180: the
            ' deepest value the 1 px-per-mm scale can show.
            If 0 <= Math.Round(CDbl(strInputData)) And Math.Round(CDbl(strInputData)) <= 180 Then
                gReceptionData(Me.pMeasurementDataCnt).SettingAllowancePuttingOnThickness = CInt(strInputData)
            Else
                MsgBox("許容かぶり厚は0～180の間で入力してください。", MsgBoxStyle.Exclamation, "数字入力不正")
                Exit Sub
            End If
        Else
            MsgBox("許容かぶり厚は0～180の間の数字で入力してください。", MsgBoxStyle.Exclamation, "数字入力不正")
            Exit Sub
        End If

        ' The redraw matters more here than for header edits. The allowance line moves, and each
        ' circle is coloured red or black again against the new value.
        bRet = DrawPicture()
        If bRet = False Then
            Me.Close()
        End If
        With gReceptionData(Me.pMeasurementDataCnt)
            Me.Text = .MeasurementDate + " " + .MeasurementTime + "：" + .DataNo + "：" + .MeasurementPlace
        End With
        gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
    End Sub
    Private Sub tmEditMenu測定データ表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmEditMenu測定データ表示.Click
        Dim ii As Integer                       'カウンタ１
        Dim str As String                       '表示する文字列
        Dim line As Integer                     '出力したデータ数
        Try
            str = ""
            line = 0        'lineカウンタリセット
            With gReceptionData(Me.pMeasurementDataCnt)
                For ii = 0 To (.DataCnt - 1)
                    ' Inactive readings are skipped with no placeholder, so positions in the
                    ' message do not match column numbers.
                    If .Data(ii).DataActiveFlg = 1 Then                                                     '有効な測定データのみ出力
                        ' Each value is right-aligned in three characters, so 5 becomes "  5".
                        ' After every tenth listed value a line break follows the comma, so 12
                        ' active readings give one line of 10 and one line of 2.
                        If line = 0 Then
                            str = String.Format("{0,3:##0}", .Data(ii).DataValue)
                        ElseIf line Mod 10 = 0 Then
                            str = str + "," + vbCrLf + String.Format("{0,3:##0}", .Data(ii).DataValue)      '1行10個で改行
                        Else
                            str = str + "," + String.Format("{0,3:##0}", .Data(ii).DataValue)
                        End If
                        line = line + 1
                    End If
                Next
            End With
            ' With no active readings the message box is empty.
            MsgBox(str, MsgBoxStyle.Information, "測定データ表示")
        Catch ex As Exception
            MsgBox("エラーが発生しました。", MsgBoxStyle.Critical)
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       tmFile_Click
    '   機能:       ファイルメニューを選択した時に表示する各メニュー項目のクリックイベント
    '   備考:
    '   
    '   作成日:     2009/09/15
    '----------------------------------------------------------------------------------------------
    '
    Private Sub tmFileMenu閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu閉じる.Click
        ' Close goes through FormClosing, so an unsaved record still gets the save prompt.
        Me.Close()
    End Sub
    Private Sub tmFileMenuすべてを閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenuすべてを閉じる.Click
        ' Closing every window is left to mdiMain, including any save prompts the windows raise as
        ' they close.
        mdiMain.AllFormClose()
    End Sub
    Private Sub tmFileMenu名前を付けて保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu名前を付けて保存.Click
        Dim bRet As Boolean

        ' The save routine gets the record index. A False result shows nothing here and leaves the
        ' title as it was.
        bRet = mdiMain.TDLfileSave(Me.pMeasurementDataCnt)

        If bRet = True Then
            MsgBox("ファイル保存が正常終了しました。" + vbCrLf + _
                        "TDLファイルを確認して下さい。", MsgBoxStyle.Information)
            ' Only a successful save titles the window with the file name.
            Me.Text = gReceptionData(Me.pMeasurementDataCnt).TDLFileName
        End If
    End Sub
    Private Sub tmFileMenuすべてを保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenuすべてを保存.Click
        Dim bRet As Boolean

        ' Only a True result from mdiMain.AllTDLSave gives feedback here.
        bRet = mdiMain.AllTDLSave()

        If bRet = True Then
            MsgBox("ファイル保存が正常終了しました。" + vbCrLf + _
                        "各TDLファイルを確認して下さい。", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub tmJpegMenuJPEG保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmJpegMenuJPEG保存.Click
        Dim bRet As Boolean

        bRet = mdiMain.JpegSave(Me.pMeasurementDataCnt)

        If bRet = True Then
            ' A CSVSaveOnOffFlg of 0 selects the message that also mentions a CSV file; any other
            ' value mentions only the JPEG.
            If gJpegSaveSetting.CSVSaveOnOffFlg = 0 Then
                MsgBox("JPEG保存が正常終了しました。" + vbCrLf + _
                            "JPEGファイル及びCSVファイルを確認して下さい。", MsgBoxStyle.Information)
            Else
                MsgBox("JPEG保存が正常終了しました。" + vbCrLf + _
                            "JPEGファイルを確認して下さい。", MsgBoxStyle.Information)
            End If
        End If
    End Sub
    Private Sub tmJpegMenuすべてをJPEG保存_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmJpegMenuすべてをJPEG保存.Click
        Dim bRet As Boolean
        '保存対象を選択するフォーム
        Dim sel As New mdiSelectForm
        ' The selection form lists only FF01 records. Load titles these same records with a K
        ' prefix.
        sel.pDataDiscernment = "FF01"       'すべてをJPEG保存するのは、FF01(K)のみ
        'フォーム表示（モーダル）
        sel.ShowDialog()
        ' The selection form reports its result through gJpegSelectData, and an upper bound of 0
        ' is taken as nothing selected.
        If UBound(gJpegSelectData) = 0 Then
            Exit Sub
        End If

        bRet = mdiMain.AllJpegSave

        If bRet = True Then
            If gJpegSaveSetting.CSVSaveOnOffFlg = 0 Then
                MsgBox("JPEG保存が正常終了しました。" + vbCrLf + _
                            "各JPEGファイル及びCSVファイルを確認して下さい。", MsgBoxStyle.Information)
            Else
                MsgBox("JPEG保存が正常終了しました。" + vbCrLf + _
                            "各JPEGファイルを確認して下さい。", MsgBoxStyle.Information)
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       pbJpeg_MouseClick
    '   機能:       PictureBox上でマウスがクリックされた時の処理
    '   備考:
    '   
    '   作成日:     2009/09/18
    '----------------------------------------------------------------------------------------------
    '
    Private Sub pbJpeg_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbJpeg.MouseClick
        Dim intRet As MsgBoxResult  'メッセージボックスの戻り値
        Dim kk As Integer
        Dim bRet As Boolean

        Try
            ' Only the left button acts. Each hit box is the stored top-left corner plus 15 px
            ' each way, inclusive of both edges, which covers the circle's bounding square.
            If e.Button = MouseButtons.Left Then
                With gReceptionData(Me.pMeasurementDataCnt)
                    For kk = 0 To (.DataCnt - 1)
                        '-- 指定したデータの位置にマウスが来た時
                        If e.X >= .Data(kk).CoordinatesX And e.X <= .Data(kk).CoordinatesX + 15 _
                                    And e.Y >= .Data(kk).CoordinatesY And e.Y <= .Data(kk).CoordinatesY + 15 Then
                            ' Only the first or last reading can be removed, and only while
                            ' active. An inactive first or last reading goes to the toggle branch,
                            ' so it can be re-activated but not deleted. Example: with 20
                            ' readings, clicking an active reading 20 deletes it, while clicking
                            ' reading 10 toggles it.
                            If ((kk + 1 = 1) Or (kk + 1 = .DataCnt)) And (.Data(kk).DataActiveFlg = 1) Then             '1項目もしくは、最後の項目で削除処理
                                intRet = MsgBox("測定データ " & kk + 1 & " を削除します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "削除確認")
                                If intRet = vbNo Then
                                    Exit Sub
                                End If
                                ' These checks follow the confirmation, so the user answers Yes
                                ' first and may then be told the action is refused. At least one
                                ' reading must remain.
                                If .DataCnt - 1 <= 0 Then
                                    MsgBox("測定データは1個以上必要です。", MsgBoxStyle.Exclamation, "測定データ数確認")
                                    Exit Sub
                                End If
                                ' Deleting an active reading also lowers the active count. The
                                ' count must not reach 0, or the averages in DeleteData would
                                ' divide by zero.
                                If .DataActiveCnt - 1 <= 0 Then
                                    MsgBox("有効な測定データは1個以上必要です。", MsgBoxStyle.Exclamation, "有効測定データ数確認")
                                    Exit Sub
                                End If
                                ' DeleteData lowers DataActiveCnt unconditionally. That count
                                ' stays right because this branch is only reached for an active
                                ' reading.
                                DeleteData(kk)
                            Else
                                If .Data(kk).DataActiveFlg = 1 Then
                                    intRet = MsgBox("測定データ " & kk + 1 & " を無効化します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "無効化確認")
                                Else
                                    intRet = MsgBox("測定データ " & kk + 1 & " を有効化します。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "有効化確認")
                                End If
                                If intRet = vbNo Then
                                    Exit Sub
                                End If
                                ' Only deactivation can leave no active reading; activation is
                                ' always allowed.
                                If .Data(kk).DataActiveFlg = 1 Then
                                    If .DataActiveCnt - 1 <= 0 Then
                                        MsgBox("有効な測定データは1個以上必要です。", MsgBoxStyle.Exclamation, "有効測定データ数確認")
                                        Exit Sub
                                    End If
                                End If
                                ' DataActiveProc flips the flag, adjusts DataActiveCnt and
                                ' recalculates all statistics before the redraw below.
                                DataActiveProc(kk)
                            End If
                            '描画処理
                            bRet = DrawPicture()
                            If bRet = False Then
                                Me.Close()
                            End If
                            ' SaveFlg is cleared only after a change was made. The No answers and
                            ' refusals above return before reaching it.
                            gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            ' Exceptions here are dropped without a message.
            Err.Clear()                                                 'エラー処理
        End Try

    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       DeleteData
    '   機能:       対象履歴データ削除
    '   備考:
    '   
    '   作成日:     2009/09/18
    '----------------------------------------------------------------------------------------------
    '
    Private Sub DeleteData(ByVal pDataNo As Integer)
        Dim AverageValue As Integer         '平均かぶり値
        Dim cnt As Integer
        Dim ii As Integer
        Dim dblData As Double
        Dim aData() As sData

        Try
            With gReceptionData(Me.pMeasurementDataCnt)
                'データを削除する（アクティフラグに関係なく削除する）
                ReDim aData(.DataCnt - 1)
                cnt = 0
                For ii = 0 To (.DataCnt - 1)
                    If ii <> pDataNo Then
                        aData(cnt) = .Data(ii)
                        cnt = cnt + 1
                    End If
                Next ii
                '集計しなおし
                .DataCnt = .DataCnt - 1
                .DataActiveCnt = .DataActiveCnt - 1
                ' ReDim without Preserve clears the array, which is why the kept readings were
                ' first copied to aData. The new upper bound equals the new DataCnt, so the array
                ' has one more slot than readings copied back, and that slot keeps default values.
                ReDim .Data(.DataCnt)
                For ii = 0 To (.DataCnt - 1)
                    .Data(ii) = aData(ii)
                Next ii
                '最小最大値 / 平均値代入（アクティブフラグの確認をしながら）
                Dim MaxValue As Integer             '最大値
                Dim MinValue As Integer             '最小値

                ' -1 marks that no active reading has been seen yet; the first active reading
                ' replaces it in both. If no reading were active they would stay -1 and the
                ' division below would fail, which the click handler's checks prevent.
                MaxValue = -1
                MinValue = -1
                AverageValue = 0
                '履歴数分ループし、最大値、最小値及び平均値を求める
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        '---- 最大値、最小値の判別 初期値は-1（スタート）
                        If MaxValue = -1 Or MaxValue < .Data(ii).DataValue Then
                            MaxValue = .Data(ii).DataValue
                        End If
                        If MinValue = -1 Or MinValue > .Data(ii).DataValue Then
                            MinValue = .Data(ii).DataValue
                        End If
                        '---- 平均値
                        AverageValue = AverageValue + .Data(ii).DataValue
                    End If
                Next ii
                '代入(除算は小数点第1位で四捨五入)
                .MaxValue = MaxValue
                .MinValue = MinValue
                ' AverageValue holds the integer sum here. Dividing gives a Double, rounded half
                ' away from zero: a sum of 101 over 2 readings is 50.5 and becomes 51.
                .AverageValue = CInt(Math.Round(AverageValue / .DataActiveCnt, MidpointRounding.AwayFromZero))
                .MaxValue_MinValue = .MaxValue - .MinValue
                '標準偏差の計算
                dblData = 0
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        ' Deviations are measured from the rounded mean just stored, not from the
                        ' exact one.
                        dblData = dblData + (.Data(ii).DataValue - .AverageValue) ^ 2
                    End If
                Next ii
                ' This is the population standard deviation, dividing by the active count, rounded
                ' to one decimal half away from zero. Example: 10, 20 and 30 give a mean of 20 and
                ' squares summing to 200. Then 200 / 3 = 66.67, whose root is 8.165; times 10 that
                ' rounds to 82, stored as 8.2.
                .StandardDeviation = Math.Round(Math.Sqrt(dblData / .DataActiveCnt) * 10, MidpointRounding.AwayFromZero) / 10
            End With
        Catch ex As Exception
            ' An exception can leave the record partly updated, for example with DataCnt already
            ' lowered, and it is not reported.
            Err.Clear()                                                 'エラー処理
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       DataActiveProc
    '   機能:       履歴データ有効無効化
    '   備考:
    '   
    '   作成日:     2009/09/24
    '----------------------------------------------------------------------------------------------
    '
    Private Sub DataActiveProc(ByVal pDataNo As Integer)
        Dim AverageValue As Integer
        Dim ii As Integer
        Dim dblData As Double
        Try
            With gReceptionData(Me.pMeasurementDataCnt)
                ' Any flag value other than 1 counts as inactive and is set to 1.
                If .Data(pDataNo).DataActiveFlg = 1 Then
                    .Data(pDataNo).DataActiveFlg = 0
                    .DataActiveCnt = .DataActiveCnt - 1
                Else
                    .Data(pDataNo).DataActiveFlg = 1
                    .DataActiveCnt = .DataActiveCnt + 1
                End If

                '全履歴データを読み込み、最大値、最小値、平均値を求める
                Dim MaxValue As Integer             '最大値
                Dim MinValue As Integer             '最小値

                ' The recalculation runs after the flip, so the toggled reading is counted or
                ' skipped according to its new flag.
                MaxValue = -1
                MinValue = -1
                AverageValue = 0
                '履歴数分ループし、最大値、最小値及び平均値を求める
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        '---- 最大値、最小値の判別 初期値は-1（スタート）
                        If MaxValue = -1 Or MaxValue < .Data(ii).DataValue Then
                            MaxValue = .Data(ii).DataValue
                        End If
                        If MinValue = -1 Or MinValue > .Data(ii).DataValue Then
                            MinValue = .Data(ii).DataValue
                        End If
                        '---- 平均値
                        AverageValue = AverageValue + .Data(ii).DataValue
                    End If
                Next ii
                '代入(除算は小数点第1位で四捨五入)
                .MaxValue = MaxValue
                .MinValue = MinValue
                ' The same max, min, mean and deviation code appears in DeleteData and
                ' dgvMark_Click. Keep all three identical, or the figures will differ depending on
                ' which action changed the data.
                .AverageValue = CInt(Math.Round(AverageValue / .DataActiveCnt, MidpointRounding.AwayFromZero))
                .MaxValue_MinValue = .MaxValue - .MinValue
                '標準偏差の計算
                dblData = 0
                '履歴数分ループし、平均値との差の二乗和を求める
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        dblData = dblData + (.Data(ii).DataValue - .AverageValue) ^ 2
                    End If
                Next ii
                .StandardDeviation = Math.Round(Math.Sqrt(dblData / .DataActiveCnt) * 10, MidpointRounding.AwayFromZero) / 10
            End With
        Catch ex As Exception
            ' Exceptions are dropped silently, possibly after the flag and count have already
            ' changed.
            Err.Clear()                                                 'エラー処理
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       tmFileMenu印刷_Click
    '   機能:       印刷処理
    '   備考:
    '   
    '   作成日:     2009/12/14
    '----------------------------------------------------------------------------------------------
    '
    Private Sub tmFileMenu印刷_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmFileMenu印刷.Click
        Dim pd As Printing.PrintDocument    'プリンタードキュメント
        Dim pdiag As PrintDialog            '印刷ダイアログ

        Try
            ' The page count is DataCnt / 25 rounded up. Int floors the negated quotient, and the
            ' two sign flips turn the result back to positive. Example: 60 readings give Int(-2.4)
            ' = -3, so 3 pages; 50 give exactly 2; 0 gives 0 because the sign is 0.
            With gReceptionData(Me.pMeasurementDataCnt)
                '最大印刷ページ数
                iMaxPage = Int(Math.Abs(.DataCnt / 25) * -1) * (Math.Sign(.DataCnt / 25) * -1)
                '印刷開始ページ
                iPage = 1
                '印刷終了ページ
                iEndPage = iMaxPage
            End With

            'PrintDocumentインスタンス化
            pd = New Printing.PrintDocument()
            'PrintPageイベントハンドラを追加
            AddHandler pd.PrintPage, AddressOf pd_PrintPage

            '横向き印刷をするときは、次のようにする
            pd.DefaultPageSettings.Landscape = True
            '印刷ドキュメントにタイトルをつける
            pd.DocumentName = Me.Text

            '印刷ダイアログの設定
            pdiag = New PrintDialog
            ' The dialog edits pd's printer settings. With AllowSomePages the user can choose a
            ' page range, prefilled with 1 to iMaxPage, and both ends are read back after the
            ' dialog closes.
            pdiag.Document = pd
            pdiag.AllowPrintToFile = False
            pdiag.AllowSomePages = True
            pdiag.PrinterSettings.FromPage = iPage
            pdiag.PrinterSettings.ToPage = iMaxPage
            ' UseEXDialog selects the newer style of the Windows print dialog.
            pdiag.UseEXDialog = True

            '印刷ダイアログを出す
            If pdiag.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                'キャンセルされたら中止
                Exit Sub
            End If

            '印刷開始ページを取得
            iPage = pdiag.PrinterSettings.FromPage
            '印刷終了ページを取得
            iEndPage = pdiag.PrinterSettings.ToPage

            'PrintDocumentの印刷を開始
            pd.Print()

            ' pd_PrintPage catches its own exceptions. So only failures outside page drawing, such
            ' as in the dialog or in Print itself, reach the Catch below.
            MsgBox("印刷が完了しました。", MsgBoxStyle.Information, "印刷処理")
        Catch ex As Exception
            ' Any such failure, including no usable printer, ends here with one generic message.
            MsgBox("印刷に失敗しました。" + vbCrLf + "印刷設定を確認してください。", MsgBoxStyle.Critical, "印刷処理")
            Err.Clear()                                                 'エラー処理
        End Try
    End Sub
    Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim g2 As Graphics               '描画をGraphicsインスタンス化
        Dim ii As Integer                'その都度利用するカウンタ
        Dim iGraphX As Integer           'X軸の値、グラフ表示時の開始位置
        Dim iGraphY As Integer           'Y軸の値、グラフ表示時の開始位置
        Dim iGraphRate As Integer        'Y軸の値をグラフでどれだけ区分けするのか（表示時利用）
        Dim img As Image                 '描画をImageインスタンス化

        Try
            'PictureBoxを初期化する
            pbPrint.Image = Nothing
            ' Each page is drawn on a fresh bitmap the size of pbPrint's client area, then
            ' stretched onto the page's margin rectangle. So the printed scale follows pbPrint's
            ' size, and the white fill below always covers a fixed 484 x 396 area.
            pbPrint.Image = New Bitmap(pbPrint.ClientRectangle.Width, pbPrint.ClientRectangle.Height)
            g2 = Graphics.FromImage(pbPrint.Image)
            'データ書き込み用
            img = pbPrint.Image
            With gReceptionData(Me.pMeasurementDataCnt)
                '1ページに25データまで出力する
                iStartCnt = 1 + (iPage - 1) * 25                              '対象ページの開始時点でのデータ数
                ' Page n holds readings 25(n - 1) + 1 to 25n, cut off at DataCnt. Example: with 60
                ' readings, page 3 starts at 51, and 75 is not below 60, so it ends at 60 with 10
                ' columns.
                If iPage * 25 < .DataCnt Then
                    iEndCnt = iPage * 25                              '対象ページの終了時点でのデータ数
                Else
                    iEndCnt = .DataCnt
                End If
                iDataCnt = iEndCnt - iStartCnt + 1             '対象ページでのデータ数

                'ヘッダー部分の出力
                g2.FillRectangle(Brushes.White, 0, 0, 484, 396)
                g2.DrawString("OBSANIX 鉄測", MSUIGothic9BFnt, Brushes.Black, 10, 10)
                g2.DrawLine(BlackPen1, 10, 22, 465, 22)                              '直線
                g2.DrawString("ファイル番号", MSUIGothic9BFnt, Brushes.Black, 10, 25)
                g2.DrawString(.DataNo, MSUIGothic9RFnt, Brushes.Black, 10, 37)
                g2.DrawString("測定日付", MSUIGothic9BFnt, Brushes.Black, 80, 25)
                g2.DrawString(.MeasurementDate, MSUIGothic9RFnt, Brushes.Black, 80, 37)
                g2.DrawString("作成日付", MSUIGothic9BFnt, Brushes.Black, 160, 25)
                g2.DrawString(.MakeDate, MSUIGothic9RFnt, Brushes.Black, 160, 37)
                g2.DrawString("測定場所", MSUIGothic9BFnt, Brushes.Black, 240, 25)
                g2.DrawString(.MeasurementPlace, MSUIGothic9RFnt, Brushes.Black, 240, 37)
                g2.DrawString("測定者", MSUIGothic9BFnt, Brushes.Black, 360, 25)
                g2.DrawString(.Measurer, MSUIGothic9RFnt, Brushes.Black, 360, 37)
                g2.DrawLine(BlackPen1, 10, 49, 465, 49)                              '直線

                'グラフ表示時の開始位置を代入する
                iGraphX = 65
                ' Origin and scale rules match DrawPicture, but the widths below use iDataCnt, the
                ' columns on this page, rather than DataCnt.
                iGraphY = 83

                '-- データ出力
                '    90mmを超える場合はデータ間隔2mmで設定してあるため、
                '      iGraphRate はグラフでの値を10mmで区分けする為の処理
                If .MaxValue <= 90 Then
                    iGraphRate = 2
                Else
                    iGraphRate = 1
                End If
                'データ出力枠（実線）
                g2.DrawRectangle(LightGrayPen, iGraphX - 15, iGraphY, 15, 180)
                g2.DrawLine(BlackPen2, (iGraphX - 15) - 10, iGraphY, (iGraphX - 15) + 15, iGraphY)       '直線（実線） データ結果部分
                g2.DrawLine(BlackPen2, iGraphX - 15, iGraphY, iGraphX - 15, iGraphY + 190)               '直線（実線） データ項目部分
                g2.DrawString("か", MSUIGothic9RFnt, Brushes.Black, 10, iGraphY + 30)                          '文字出力「-」から下全部 データ項目部分
                g2.DrawString("ぶ", MSUIGothic9RFnt, Brushes.Black, 10, iGraphY + 60)                          '文字出力「-」から下全部 データ項目部分
                g2.DrawString("り", MSUIGothic9RFnt, Brushes.Black, 10, iGraphY + 90)                          '文字出力「-」から下全部 データ項目部分
                g2.DrawString("厚", MSUIGothic9RFnt, Brushes.Black, 8, iGraphY + 120)                          '文字出力「-」から下全部 データ項目部分
                g2.DrawString("[mm]", MSUIGothic9RFnt, Brushes.Black, (iGraphX - 15) - 40, iGraphY - 20)

                'データ出力枠付近の直線
                g2.DrawLine(BlackPen1, iGraphX, iGraphY - 17, iGraphX + 60, iGraphY - 17)
                g2.DrawLine(BlackPen1, iGraphX + 45, iGraphY - 22, iGraphX + 60, iGraphY - 17)
                g2.DrawLine(BlackPen1, iGraphX + 45, iGraphY - 12, iGraphX + 60, iGraphY - 17)

                '文字出力
                g2.DrawString("測定順", MSUIGothic8RFnt, Brushes.Black, iGraphX, iGraphY - 27)

                'データ部分
                For ii = 0 To (iDataCnt - 1)
                    g2.DrawRectangle(LightGrayPen, iGraphX + 15 * ii, iGraphY, 15, 180)              '基本枠線
                    g2.DrawLine(BlackPen2, iGraphX + 15 * ii, iGraphY, iGraphX + 15 * ii + 15, iGraphY)
                Next
                ' The extra cell after the page's last column mirrors the screen layout, so labels
                ' land right of the columns actually printed.
                g2.DrawRectangle(LightGrayPen, iGraphX + 15 * iDataCnt, iGraphY, 15, 180)           '平均・最大・最小、鉄筋径ラベル部分基本枠線
                g2.DrawLine(BlackPen2, iGraphX + 15 * iDataCnt, iGraphY, iGraphX + 15 * (iDataCnt + 1) + 10, iGraphY)
                '実線（GraphX.iGraphY基準上） 平均・最大・最小、鉄筋径ラベル部分
                g2.DrawString("0", MSUIGothic8RFnt, Brushes.Black, (iGraphX - 15) - 27, iGraphY - 5)                '値表示 ラベル部分
                '平均・最大・最小、鉄筋径ラベル部分の直線値
                If .MaxValue <= 90 Then
                    For ii = 1 To 18
                        g2.DrawLine(LightGrayPen, iGraphX - 15, iGraphY + ii * 10, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + ii * 10) '横線（graphX.iGraphY基準上）基本枠線
                        If ii Mod 2 = 1 Then
                            '5ミリ単位の短い目盛
                            g2.DrawLine(BlackPen2, (iGraphX - 15) - 5, iGraphY + ii * 10, (iGraphX - 15) + 5, iGraphY + ii * 10)    '横線（graphX.iGraphY基準上）基本枠線
                        Else
                            g2.DrawLine(BlackPen2, (iGraphX - 15) - 10, iGraphY + ii * 10, (iGraphX - 15) + 10, iGraphY + ii * 10)   '横線（graphX.iGraphY基準上）基本枠線
                            g2.DrawString(10 * (ii \ 2), MSUIGothic8RFnt, Brushes.Black, (iGraphX - 15) - 27, iGraphY - 5 + ii * 10)      '共通線
                        End If
                    Next
                Else
                    For ii = 1 To 18
                        g2.DrawLine(LightGrayPen, iGraphX - 15, iGraphY + ii * 10, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + ii * 10)    '横線（graphX.iGraphY基準上）基本枠線
                        g2.DrawLine(BlackPen2, (iGraphX - 15) - 10, iGraphY + ii * 10, (iGraphX - 15) + 10, iGraphY + ii * 10)               '横線（graphX.iGraphY基準上）共通
                        g2.DrawString(10 * ii, MSUIGothic8RFnt, Brushes.Black, (iGraphX - 15) - 27, iGraphY - 5 + ii * 10)               '値表示 共通線
                    Next
                End If

                '出力 平均・最大・最小、設定許容かぶり厚
                g2.DrawLine(BluePen, (iGraphX - 15), iGraphY + iGraphRate * .AverageValue, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + iGraphRate * .AverageValue)     '横線（graphX.iGraphY基準上）平均値
                ' The average, minimum, maximum and other figures cover the whole record. Every
                ' page shows the same lines and results; only the circles change from page to
                ' page.
                g2.DrawString(.AverageValue, MSUIGothic8RFnt, Brushes.Blue, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY - 5 + iGraphRate * .AverageValue)              '値表示 平均値
                g2.DrawLine(GoldPen, (iGraphX - 15), iGraphY + iGraphRate * .MinValue, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + iGraphRate * .MinValue)          '横線（graphX.iGraphY基準上）最小値
                g2.DrawString(.MinValue, MSUIGothic8RFnt, Brushes.Gold, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY - 5 + iGraphRate * .MinValue)                  '値表示 最小値
                g2.DrawLine(GreenPen, (iGraphX - 15), iGraphY + iGraphRate * .MaxValue, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + iGraphRate * .MaxValue)              '横線（graphX.iGraphY基準上）最大値
                g2.DrawString(.MaxValue, MSUIGothic8RFnt, Brushes.Green, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY - 5 + iGraphRate * .MaxValue)                  '値表示 最大値
                '設定許容かぶり厚　90ミリまではかぶり厚値を表示
                If .MaxValue <= 90 Then
                    If .SettingAllowancePuttingOnThickness <= 90 Then
                        g2.DrawLine(RedPen, (iGraphX - 15), iGraphY + iGraphRate * .SettingAllowancePuttingOnThickness, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + iGraphRate * .SettingAllowancePuttingOnThickness)       '横線（graphX.iGraphY基準上）設定許容かぶり厚
                        g2.DrawString(.SettingAllowancePuttingOnThickness, MSUIGothic8RFnt, Brushes.Red, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY - 5 + iGraphRate * .SettingAllowancePuttingOnThickness)        '値表示 設定許容かぶり厚
                    End If
                Else
                    g2.DrawLine(RedPen, (iGraphX - 15), iGraphY + iGraphRate * .SettingAllowancePuttingOnThickness, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY + iGraphRate * .SettingAllowancePuttingOnThickness)       '横線（graphX.iGraphY基準上）設定許容かぶり厚
                    g2.DrawString(.SettingAllowancePuttingOnThickness, MSUIGothic8RFnt, Brushes.Red, (iGraphX - 15) + 15 * (iDataCnt + 2), iGraphY - 5 + iGraphRate * .SettingAllowancePuttingOnThickness)        '値表示 設定許容かぶり厚
                End If
                ' ii counts columns on this page, and the reading shown is .Data(iStartCnt + ii -
                ' 1). On page 2, column 0 is reading 26, at index 25.
                For ii = 0 To (iDataCnt - 1)
                    If .Data(iStartCnt + ii - 1).DataValue < .SettingAllowancePuttingOnThickness Then
                        If .Data(iStartCnt + ii - 1).DataActiveFlg = 1 Then
                            g2.FillEllipse(Brushes.Red, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)     '赤丸（中塗りつぶし）
                        Else
                            g2.FillEllipse(Brushes.White, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)   '白丸（中塗りつぶし）
                            g2.DrawEllipse(Pens.Red, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)        '赤丸（枠線）
                        End If
                        ' Unlike the screen, each circle is labelled below itself: the value 15 px
                        ' under the circle's top, the mode 10 px lower, and the diameter 10 px
                        ' lower again. Values under 100 start 1 px right of the column edge;
                        ' larger ones start 2 px left of it to fit three digits in 15 px.
                        If .Data(iStartCnt + ii - 1).DataValue < 100 Then
                            g2.DrawString(.Data(iStartCnt + ii - 1).DataValue, MSUIGothic8RFnt, Brushes.Red, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15)              '値表示 測定値
                            ' Only the last two characters of the diameter text are printed.
                            g2.DrawString(clsString.Right(fsExpectationReinforcedConcreteDiameter(.Data(iStartCnt + ii - 1).Diameter), 2), MSUIGothic8RFnt, Brushes.Red, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 鉄筋径
                            g2.DrawString(fIndextoMode(.Data(iStartCnt + ii - 1).Mode), MSUIGothic8RFnt, Brushes.Red, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10)              '値表示 モード
                        Else
                            g2.DrawString(.Data(iStartCnt + ii - 1).DataValue, MSUIGothic8RFnt, Brushes.Red, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15)              '値表示 測定値
                            g2.DrawString(clsString.Right(fsExpectationReinforcedConcreteDiameter(.Data(iStartCnt + ii - 1).Diameter), 2), MSUIGothic8RFnt, Brushes.Red, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 鉄筋径
                            g2.DrawString(fIndextoMode(.Data(iStartCnt + ii - 1).Mode), MSUIGothic8RFnt, Brushes.Red, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10)              '値表示 モード
                        End If
                    Else
                        If .Data(iStartCnt + ii - 1).DataActiveFlg = 1 Then
                            g2.FillEllipse(Brushes.Black, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)    '黒丸（中塗りつぶし）
                        Else
                            g2.FillEllipse(Brushes.White, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)   '白丸（中塗りつぶし）
                            g2.DrawEllipse(Pens.Black, iGraphX + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue, 15, 15)        '黒丸（枠線）
                        End If
                        If .Data(iStartCnt + ii - 1).DataValue < 100 Then
                            g2.DrawString(.Data(iStartCnt + ii - 1).DataValue, MSUIGothic8RFnt, Brushes.Black, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15)              '値表示 測定値
                            ' In the black branch, an automatic reading (mode text "-") gets 自 and
                            ' 動 stacked where the diameter would go. The red branch prints the
                            ' diameter in every case.
                            If fIndextoMode(.Data(iStartCnt + ii - 1).Mode) = "-" Then
                                g2.DrawString("自", MSUIGothic8RFnt, Brushes.Black, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 自動
                                g2.DrawString("動", MSUIGothic8RFnt, Brushes.Black, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 20)              '値表示 自動
                            Else
                                g2.DrawString(clsString.Right(fsExpectationReinforcedConcreteDiameter(.Data(iStartCnt + ii - 1).Diameter), 2), MSUIGothic8RFnt, Brushes.Black, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 鉄筋径
                            End If
                            g2.DrawString(fIndextoMode(.Data(iStartCnt + ii - 1).Mode), MSUIGothic8RFnt, Brushes.Black, iGraphX + 1 + 15 * ii, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10)              '値表示 モード
                        Else
                            g2.DrawString(.Data(iStartCnt + ii - 1).DataValue, MSUIGothic8RFnt, Brushes.Black, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15)              '値表示 測定値
                            If fIndextoMode(.Data(iStartCnt + ii - 1).Mode) = "-" Then
                                g2.DrawString("自", MSUIGothic8RFnt, Brushes.Black, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 自動
                                g2.DrawString("動", MSUIGothic8RFnt, Brushes.Black, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 20)              '値表示 自動
                            Else
                                g2.DrawString(clsString.Right(fsExpectationReinforcedConcreteDiameter(.Data(iStartCnt + ii - 1).Diameter), 2), MSUIGothic8RFnt, Brushes.Black, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10 + 10)              '値表示 鉄筋径
                            End If
                            g2.DrawString(fIndextoMode(.Data(iStartCnt + ii - 1).Mode), MSUIGothic8RFnt, Brushes.Black, iGraphX + 15 * ii - 2, iGraphY + iGraphRate * .Data(iStartCnt + ii - 1).DataValue + 15 + 10)              '値表示 モード
                        End If
                    End If
                    ' Column numbers continue across pages, starting from iStartCnt.
                    g2.DrawString(iStartCnt + ii, MSUIGothic6RFnt, Brushes.Black, iGraphX + 15 * ii, iGraphY - 10)
                Next

                'データ出力下部の凡例部分
                iGraphX = 30
                ' iGraphY stays 280 for the rest of the page and iGraphX becomes 220 below, so the
                ' footer lands at (400, 370). The allowance line in the legend sits at y + 88
                ' here, against y + 76 on screen.
                iGraphY = 280
                g2.DrawRectangle(BlackPen1, iGraphX, iGraphY, 150, 71)             '四角
                g2.DrawLine(BluePen, iGraphX + 5, iGraphY + 10, iGraphX + 45, iGraphY + 10)      '横線（青、iGraphX.iGraphY基準）
                g2.DrawString("平均かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 50, iGraphY + 5)
                g2.DrawLine(GoldPen, iGraphX + 5, iGraphY + 22, iGraphX + 45, iGraphY + 22)      '横線（金、iGraphX.iGraphY基準）
                g2.DrawString("最小かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 50, iGraphY + 17)
                g2.DrawLine(GreenPen, iGraphX + 5, iGraphY + 34, iGraphX + 45, iGraphY + 34)     '横線（緑、iGraphX.iGraphY基準）
                g2.DrawString("最大かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 50, iGraphY + 29)
                g2.DrawLine(RedPen, iGraphX + 5, iGraphY + 46, iGraphX + 45, iGraphY + 46)       '横線（赤、iGraphX.iGraphY基準）
                g2.DrawString("許容かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 50, iGraphY + 41)


                g2.FillEllipse(Brushes.Red, iGraphX + 15, iGraphY + 53, 15, 15)                 '赤丸（中塗りつぶし）
                g2.DrawString("かぶり厚不足の鉄筋", MSUIGothic9BFnt, Brushes.Black, iGraphX + 40, iGraphY + 56)

                g2.DrawString("設定許容かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 5, iGraphY + 88)
                g2.DrawString(.SettingAllowancePuttingOnThickness & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 110, iGraphY + 88)

                'データ部分
                iGraphX = 220
                g2.DrawString("測定結果", MSUIGothic9BFnt, Brushes.Black, iGraphX, iGraphY)

                g2.DrawString("測定データ数", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 15)
                g2.DrawString(.DataActiveCnt & " 本", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 15)

                g2.DrawString("平均かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 27)
                g2.DrawString(.AverageValue & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 27)

                g2.DrawString("最小かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 39)
                g2.DrawString(.MinValue & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 39)

                g2.DrawString("最大かぶり厚", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 51)
                g2.DrawString(.MaxValue & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 51)

                g2.DrawString("最大と最小のかぶり厚差", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 63)
                g2.DrawString(.MaxValue_MinValue & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 63)

                g2.DrawString("標準偏差", MSUIGothic9BFnt, Brushes.Black, iGraphX + 10, iGraphY + 75)
                g2.DrawString(.StandardDeviation & " mm", MSUIGothic9RFnt, Brushes.Black, iGraphX + 150, iGraphY + 75)
            End With

            'ページ表示の部分
            g2.DrawString("ページ： " + Format(iPage, "##0") + " / " + Format(iMaxPage, "##0"), MSUIGothic9RFnt, Brushes.Black, iGraphX + 180, iGraphY + 90)

            'pbPrintに描画されているBitmapオブジェクトをPrintPageイベントの
            'Graphicsオブジェクトに描画する
            e.Graphics.DrawImage(img, e.MarginBounds)

            ' HasMorePages decides whether PrintPage is called again. iPage advances on every
            ' call, so it must be reset before each Print; tmFileMenu印刷_Click does that. An end
            ' page of 0 (no readings) stops after the first page.
            If iPage >= iEndPage Then
                '印刷するページが無い場合
                e.HasMorePages = False
            Else
                '印刷するページが続く場合
                e.HasMorePages = True
            End If
            'ページを印刷したことを記録する
            iPage = iPage + 1

            '消去
            g2.Dispose()
            ' img is pbPrint.Image itself, so this disposes the bitmap just sent to the printer.
            ' The next page creates a new one before drawing.
            img.Dispose()
        Catch ex As Exception
            ' If drawing fails before HasMorePages is set, it keeps its default of False and
            ' printing ends with this page, without a message.
            Err.Clear()                                                 'エラー処理
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------
    '   名称:       dgvMark_Click
    '   機能:       再編集機能
    '   備考:
    '   
    '   作成日:     2009/12/21
    '----------------------------------------------------------------------------------------------
    '
    Private Sub dgvMark_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvMark.Click
        Dim bRet As Boolean                     '関数戻り値
        Dim ii As Integer
        Dim dblData As Double
        Dim AverageValue As Integer             '平均かぶり値

        Dim objEdit As mdiMarkEdit              '測定データ編集画面
        Dim Mode As Integer                     '再編集するモード（変更前）
        Dim Diameter As Integer                 '再編集する測定径（変更前）
        Try
            '行が選択されていない時は無効
            If dgvMark.CurrentCell.RowIndex = -1 Then
                Exit Sub
            End If
            'NG無視も編集不可
            If gReceptionData(Me.pMeasurementDataCnt).Data(dgvMark.CurrentCell.RowIndex).Mode = 3 Then
                Exit Sub
            End If

            ' The edit form is modal and is disposed on both exit paths below.
            objEdit = New mdiMarkEdit                                                                                        '---- 再編集データ画面インスタンス化
            '---- 再編集に必要な情報セット
            With gReceptionData(Me.pMeasurementDataCnt).Data(dgvMark.CurrentCell.RowIndex)
                objEdit.pDataNo = dgvMark.CurrentCell.RowIndex + 1                                                          'クリックされた行の位置をDataNoにする
                objEdit.pMode = .Mode                                                                                       '----再編集するモード（変更前保管用）
                ' The copies of the old mode and diameter are compared after the dialog. If the
                ' form hands back the same pair, nothing is changed, redrawn or marked unsaved.
                Mode = .Mode
                objEdit.pDiameter = .Diameter                                                                               '----再編集するモードでの選択径（変更前保管用）
                Diameter = .Diameter
                objEdit.pData1 = .ADData1
                objEdit.pData2 = .ADData2
                objEdit.pExtensionMode = .ExtensionMode
                '---- 再編集データ画面表示
                objEdit.ShowDialog()
                '---- モードもしくは測定径の再編集が入らない場合
                If Mode = objEdit.pMode And Diameter = objEdit.pDiameter Then
                    ' This exit also skips the recalculation and redraw, so an unchanged edit
                    ' leaves SaveFlg as it was.
                    objEdit.Dispose()
                    Exit Sub
                End If
                '再編集されたモードと測定径でデータを上書きする
                .Mode = objEdit.pMode
                .Diameter = objEdit.pDiameter
                ' Only mode and diameter change. The depth is derived again by DepthCal from the
                ' stored raw values, the new mode, the diameter text and ExtensionMode, and CInt
                ' turns the result into the whole number stored in DataValue.
                .DataValue = CInt(DepthCal(.Mode, fsExpectationReinforcedConcreteDiameter(.Diameter), .ADData1, .ADData2, .ExtensionMode))
            End With
            objEdit.Dispose()

            '全履歴データを読み込み、最大値、最小値、平均値を求める------------------------------------
            Dim MaxValue As Integer             '最大値
            Dim MinValue As Integer             '最小値

            MaxValue = -1
            MinValue = -1
            AverageValue = 0

            With gReceptionData(Me.pMeasurementDataCnt)
                '履歴数分ループし、最大値、最小値及び平均値を求める
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        '---- 最大値、最小値の判別 初期値は-1（スタート）
                        If MaxValue = -1 Or MaxValue < .Data(ii).DataValue Then
                            MaxValue = .Data(ii).DataValue
                        End If
                        If MinValue = -1 Or MinValue > .Data(ii).DataValue Then
                            MinValue = .Data(ii).DataValue
                        End If
                        '---- 平均値
                        AverageValue = AverageValue + .Data(ii).DataValue
                    End If
                Next ii

                '代入(除算は小数点第1位で四捨五入)
                .MaxValue = MaxValue
                .MinValue = MinValue
                .AverageValue = CInt(Math.Round(AverageValue / .DataActiveCnt, MidpointRounding.AwayFromZero))
                .MaxValue_MinValue = .MaxValue - .MinValue
                '標準偏差の計算
                dblData = 0
                '履歴数分ループし、平均値との差の二乗和を求める
                For ii = 0 To (.DataCnt - 1)
                    If .Data(ii).DataActiveFlg = 1 Then
                        dblData = dblData + (.Data(ii).DataValue - .AverageValue) ^ 2
                    End If
                Next ii
                .StandardDeviation = Math.Round(Math.Sqrt(dblData / .DataActiveCnt) * 10, MidpointRounding.AwayFromZero) / 10
            End With
            'データ上書き後、再描画
            bRet = DrawPicture()
            ' Redrawing also rebuilds dgvMark, so the edited row shows its new depth, diameter and
            ' mode, and it refreshes the click position for the new depth.
            If bRet = False Then
                Me.Close()
            End If
            ' This is reached only when mode or diameter actually changed.
            gReceptionData(Me.pMeasurementDataCnt).SaveFlg = False
        Catch ex As Exception
            ' Exceptions are dropped silently; with no current cell, for example, the click does
            ' nothing.
            Err.Clear()                                                 'エラー処理
        End Try
    End Sub
End Class

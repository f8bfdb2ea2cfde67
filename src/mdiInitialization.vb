''' <summary>
''' Shows the measurement settings held in the shared gMeasurementInformation and gJpegSaveSetting
''' objects, and saves edits back to both the objects and the INI_FILE in the startup folder via
''' IniFileWrite. A blank text box leaves its stored value unchanged. An invalid thickness stops the
''' save before anything is changed.
''' </summary>
Public Class mdiInitialization

    Private Sub mdiInitialization_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            txt測定者名.Text = gMeasurementInformation.Measurer
            txt測定場所名.Text = gMeasurementInformation.MeasurementPlace
            txt許容かぶり厚.Text = CStr(gMeasurementInformation.SettingAllowancePuttingOnThickness)

            ' The stored flag is used directly as the list index, so it must fall within the combo
            ' box's item range.
            cb_CSVSaveOnOffFlg.SelectedIndex = gJpegSaveSetting.CSVSaveOnOffFlg


        Catch ex As Exception
            MsgBox("エラーが発生しました。", vbCritical + vbOKOnly)
            ' Any load failure, such as an out-of-range index, closes the form.
            Me.Close()
        End Try
    End Sub

    Private Sub bt設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt設定.Click
        Try

            If Trim(txt許容かぶり厚.Text) <> "" Then
                If IsNumeric(txt許容かぶり厚.Text) = True Then
                    ' CInt rounds, so "12.6" is stored as 13. A value like "1e9" passes IsNumeric
                    ' but overflows CInt, which goes to the Catch.
                    If (0 <= CInt(txt許容かぶり厚.Text)) And (CInt(txt許容かぶり厚.Text) <= 180) Then
                        gMeasurementInformation.SettingAllowancePuttingOnThickness = CInt(txt許容かぶり厚.Text)
                    Else
                        MsgBox("許容かぶり厚は0～180の間で入力してください。", vbExclamation + vbOKOnly, "数字入力不正")
                        ' Exit Sub skips the Me.Close below, so the form stays open for
                        ' correction.
                        Exit Sub
                    End If
                Else
                    MsgBox("許容かぶり厚は0～180の間の数字で入力してください。", vbExclamation + vbOKOnly, "数字入力不正")
                    Exit Sub
                End If
            End If

            If Trim(txt測定者名.Text) <> "" Then
                ' Mid keeps at most the first 10 characters, so a 12-character name is stored cut
                ' to 10.
                gMeasurementInformation.Measurer = Mid(txt測定者名.Text, 1, 10)
            End If
            If Trim(txt測定場所名.Text) <> "" Then
                gMeasurementInformation.MeasurementPlace = Mid(txt測定場所名.Text, 1, 10)
            End If

            gJpegSaveSetting.CSVSaveOnOffFlg = cb_CSVSaveOnOffFlg.SelectedIndex

            ' The same blank checks as above mean only the values just updated are written to the
            ' INI file.
            If Trim(txt測定者名.Text) <> "" Then
                Call IniFileWrite(INI_FILE_DAIKOUMOKU_COMMON, "Measurer", Mid(gMeasurementInformation.Measurer, 1, 10), System.Windows.Forms.Application.StartupPath & "\" & INI_FILE)
            End If
            If Trim(txt測定場所名.Text) <> "" Then
                Call IniFileWrite(INI_FILE_DAIKOUMOKU_COMMON, "MeasurementPlace", Mid(gMeasurementInformation.MeasurementPlace, 1, 10), System.Windows.Forms.Application.StartupPath & "\" & INI_FILE)
            End If
            If Trim(txt許容かぶり厚.Text) <> "" Then
                If IsNumeric(txt許容かぶり厚.Text) = True Then
                    Call IniFileWrite(INI_FILE_DAIKOUMOKU_COMMON, "SettingAllowancePuttingOnThickness", CStr(gMeasurementInformation.SettingAllowancePuttingOnThickness), System.Windows.Forms.Application.StartupPath & "\" & INI_FILE)
                End If
            End If

            ' The CSV flag has no blank case, so it is written every time.
            Call IniFileWrite(INI_FILE_DAIKOUMOKU_COMMON, "CSVSaveOnOffFlg", CStr(gJpegSaveSetting.CSVSaveOnOffFlg), System.Windows.Forms.Application.StartupPath & "\" & INI_FILE)

            MsgBox("正常に設定されました。", vbInformation + vbOKOnly)
        Catch ex As Exception
            MsgBox("エラーが発生しました。", vbCritical + vbOKOnly)
        End Try
        ' Runs after both success and a caught error, but not after a validation Exit Sub.
        Me.Close()
    End Sub

    Private Sub btキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btキャンセル.Click
        Me.Close()
    End Sub

End Class

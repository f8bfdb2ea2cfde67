''' <summary>
''' Lists the open MDI children with checkboxes and passes the pMeasurementDataCnt of each checked
''' one on through gJpegSelectData.
''' </summary>
Public Class mdiSelectForm
    ''' <summary>
    ''' Holds the measurement count of each listed child, captured in Load and read back by list
    ''' index in btOK_Click.
    ''' </summary>
    Private fJpegSelectData() As Integer
    Private fDataDiscernment As String


    Public Property pDataDiscernment() As String
        Get
            Return fDataDiscernment
        End Get
        Set(ByVal value As String)
            fDataDiscernment = value
        End Set
    End Property

    Private Sub getChildFormText()

        Dim frm As Form
        Dim iIndex As Long = 0

        ' fJpegSelectData runs parallel to the list items by index and is always one slot longer
        ' than the item count.
        ReDim fJpegSelectData(0)
        ' Only children that are not Nothing get a list item and a slot, which keeps iIndex
        ' aligned with clbSelectData. A child whose Name is not mdiChildDiameter is cast to
        ' mdiChild, so every other open child must be of that type.
        For Each frm In mdiMain.MdiChildren

            If frm IsNot Nothing Then
                clbSelectData.Items.Add(frm.Text)
                ' Every child starts out checked.
                clbSelectData.SetItemChecked(iIndex, True)

                ReDim Preserve fJpegSelectData(iIndex + 1)
                If frm.Name.CompareTo("mdiChildDiameter") = 0 Then
                    fJpegSelectData(iIndex) = CType(frm, mdiChildDiameter).pMeasurementDataCnt
                Else
                    fJpegSelectData(iIndex) = CType(frm, mdiChild).pMeasurementDataCnt
                End If
                iIndex += 1

            End If
        Next

    End Sub

    Private Sub mdiSelectForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getChildFormText()
    End Sub

    Private Sub btキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btキャンセル.Click
        ' Cancel still resets the global to a single zero element, the same result OK gives when
        ' nothing is checked.
        ReDim gJpegSelectData(0)
        Me.Close()
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Dim i As Long
        Dim iIndex As Long = 0

        ' Checked counts are packed in list order, followed by one spare zero slot. For example,
        ' three items with the first and third checked give fJpegSelectData(0),
        ' fJpegSelectData(2), 0.
        ReDim gJpegSelectData(0)
        Try
            For i = 0 To clbSelectData.Items.Count - 1
                If clbSelectData.GetItemChecked(i) = True Then
                    ReDim Preserve gJpegSelectData(iIndex + 1)
                    gJpegSelectData(iIndex) = fJpegSelectData(i)
                    iIndex += 1
                End If
            Next
            ' Reached only if copying succeeded. On an exception the message is shown and the form
            ' stays open with gJpegSelectData partly filled.
            Me.Close()
        Catch ex As Exception
            MsgBox("エラーが発生しました。", MsgBoxStyle.Critical)
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Sets every item to the checked state of cbCheck.
    ''' </summary>
    Private Sub cbCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCheck.CheckedChanged
        Dim i As Long

        Try
            For i = 0 To clbSelectData.Items.Count - 1
                If cbCheck.Checked = True Then
                    clbSelectData.SetItemChecked(i, True)
                Else
                    clbSelectData.SetItemChecked(i, False)
                End If
            Next
        Catch ex As Exception
            MsgBox("エラーが発生しました。", MsgBoxStyle.Critical)
            Err.Clear()
        End Try

    End Sub
End Class

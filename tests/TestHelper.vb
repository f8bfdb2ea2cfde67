Imports System.Reflection

''' <summary>
''' The running main window, shown once for all tests; records made as a received transfer makes
''' them; and calls of the forms' private members.
''' </summary>
Public Module TestHelper

    Public Function ShownMain() As mdiMain
        Dim main = 鉄測データリンカ.My.MyProject.Forms.mdiMain
        If Not main.Visible Then main.Show()
        Return main
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(target, value)
    End Sub

    ''' <summary>
    ''' One record as the scanner sends it: FF, kind (1 cover, 2 diameter), version, DataNo, date
    ''' 2026/12/01 and time 10:20:30 in BCD, the count, then per reading 17 bytes (AD1 and AD2 of
    ''' 1000 times its number, the cover value, mode 1, diameter code 3 (D13)) or 12 bytes (the code).
    ''' </summary>
    Public Function ScannerRecord(ByVal kind As Byte, ByVal no As Byte, ByVal ParamArray values() As Integer) As Byte()
        Dim r As New List(Of Byte) From {&HFF, kind, 1, 0, 0, 0, no, &H26, &H12, &H1, &H10, &H20, &H30, 0, 0, CByte((values.Length \ 10) * 16 + values.Length Mod 10)}
        For i = 0 To values.Length - 1
            If kind = 1 Then
                Dim ad = 1000 * (i + 1)
                r.AddRange({0, CByte(ad >> 8), CByte(ad And &HFF), 0, CByte(ad >> 8), CByte(ad And &HFF), values(i), 1, 3, 0})
                r.AddRange(New Byte(6) {})
            Else
                r.Add(values(i))
                r.AddRange(New Byte(10) {})
            End If
        Next
        Return r.ToArray()
    End Function

    Public Function Transfer(ByVal ParamArray records()() As Byte) As Byte()
        Dim t As New List(Of Byte)
        For Each r In records
            t.AddRange(r)
        Next
        t.AddRange({&HFF, &HFF})
        Return t.ToArray()
    End Function

    ''' <summary>
    ''' Parses a received transfer with mdiDataLink's own code and returns the first new record's index.
    ''' </summary>
    Public Function Receive(ByVal bytes() As Byte) As Integer
        Using link As New mdiDataLink
            Dim buffer(bytes.Length) As Byte
            bytes.CopyTo(buffer, 0)
            SetPrivate(link, "fReceptionData", buffer)
            SetPrivate(link, "fReceptionCnt", bytes.Length)
            SetPrivate(link, "fMeasurer", "田中")
            SetPrivate(link, "fMeasurementPlace", "橋梁A")
            SetPrivate(link, "fSettingAllowancePuttingOnThickness", 40)
            Assert.True(CallPrivate(link, If(bytes(1) = 1, "fMakeKaburiDataProc", "fMakeSuiteiDataProc")))
        End Using
        Return gMeasurementDataStartNo
    End Function

    ''' <summary>
    ''' Opens the windows of the records from first on, as a transfer does, and returns the last one.
    ''' </summary>
    Public Function ShowRecords(ByVal first As Integer) As Form
        ShownMain()
        gMeasurementDataStartNo = first
        mdiDataLink.fmdiChildShow()
        If gReceptionData(gMeasurementDataCnt).DataDiscernment = "FF01" Then Return ShownMain().mdiChildInstance
        Return ShownMain().mdiChildDiameterInstance
    End Function

    ''' <summary>
    ''' Closes every window without the unsaved-data question.
    ''' </summary>
    Public Sub CloseAll()
        For i = 1 To gMeasurementDataCnt
            gReceptionData(i).SaveFlg = True
        Next
        ShownMain().AllFormClose()
    End Sub

End Module

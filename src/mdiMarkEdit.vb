''' <summary>
''' Dialog that shows one measurement and lets the user pick a diameter while the computed depth
''' updates. The caller sets pDataNo, pData1, pData2, pDiameter, pMode and pExtensionMode before
''' showing it, because Load reads those fields only once. Load uses them to fill the caption,
''' diameter list and mode box, and to compute the first depth through DepthCal. Each diameter
''' change computes the depth again from the current list selection and mode text. OK turns the list
''' index back into a diameter code and stores it in pDiameter for the caller to read.
''' </summary>
Public Class mdiMarkEdit

    '''<summary>
    ''' [測定ＮＯ]
    ''' </summary>
    ''' <remarks></remarks>
    Private fDataNo As Integer
    Public WriteOnly Property pDataNo() As Integer
        Set(ByVal value As Integer)
            fDataNo = value
        End Set
    End Property

    ''' <summary>
    ''' These inputs are write-only, like fExtensionMode, and are used only as arguments to
    ''' DepthCal.
    ''' </summary>
    Private fData1 As Double
    Public WriteOnly Property pData1() As Double
        Set(ByVal value As Double)
            fData1 = value
        End Set
    End Property

    Private fData2 As Double
    Public WriteOnly Property pData2() As Double
        Set(ByVal value As Double)
            fData2 = value
        End Set
    End Property

    ''' <summary>
    ''' Holds a diameter code, not a list index; IndextoDiameter and DiametertoIndex convert between
    ''' the two. Load reads it and OK overwrites it.
    ''' </summary>
    Private fDiameter As Integer
    Public Property pDiameter() As Integer
        Get
            Return fDiameter
        End Get
        Set(ByVal value As Integer)
            fDiameter = value
        End Set
    End Property

    ''' <summary>
    ''' Load shows this mode code through fIndextoMode, but the diameter handler reads the mode back
    ''' from cbMode.Text through fModetoIndex.
    ''' </summary>
    Private fMode As Integer
    Public Property pMode() As Integer
        Get
            Return fMode
        End Get
        Set(ByVal value As Integer)
            fMode = value
        End Set
    End Property

    Private fExtensionMode As Byte
    Public WriteOnly Property pExtensionMode() As Byte
        Set(ByVal value As Byte)
            fExtensionMode = value
        End Set
    End Property

    Private Sub mdiMarkEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lDepth As Long


        With Me
            ' Appends the number to the group box's existing caption instead of replacing it.
            .gbDataNo.Text = .gbDataNo.Text & fDataNo
            ' Setting SelectedIndex raises cbDiameter_SelectedIndexChanged while cbMode.Text is
            ' not yet set. The depth computed below from fMode then overwrites that handler's
            ' result.
            .cbDiameter.SelectedIndex = DiametertoIndex(fDiameter)    '径の設定
            .cbMode.Text = fIndextoMode(fMode)

        End With

        '深さ算出
        lDepth = DepthCal(fMode, _
                             fsExpectationReinforcedConcreteDiameter(fDiameter), _
                              fData1, _
                              fData2, _
                              fExtensionMode)

        lbDepth.Text = lDepth
    End Sub

    Private Sub cbDiameter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDiameter.SelectedIndexChanged
        Dim lDepth As Long
        ' Uses the on-screen selections rather than fDiameter and fMode, so the label follows the
        ' list. fDiameter itself changes only when OK is pressed.
        lDepth = DepthCal(fModetoIndex(cbMode.Text), _
                              fsExpectationReinforcedConcreteDiameter(IndextoDiameter(cbDiameter.SelectedIndex)), _
                               fData1, _
                               fData2, _
                               fExtensionMode)

        lbDepth.Text = lDepth
    End Sub

    Private Sub btキャンセル_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btキャンセル.Click
        ' Ending the dialog without setting pDiameter leaves the caller with the old diameter.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        With Me
            ' For example, list index 3 becomes diameter code 4, because code 1 has no list entry.
            .pDiameter = IndextoDiameter(.cbDiameter.SelectedIndex)    '径の設定
        End With
        ' The dialog result hides the form rather than closing it, so the caller can still read
        ' pDiameter; after a plain Hide, Mono leaves the other windows disabled.
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Maps list position to diameter code by skipping code 1: index 0 gives 0, and index n from 1
    ''' to 12 gives n + 1. Any other index, including -1 when nothing is selected, leaves iRtn at
    ''' its default 0.
    ''' </summary>
    Private Function IndextoDiameter(ByVal pIndex As Integer) As Integer
        Dim iRtn As Integer

        Select Case pIndex
            Case 0
                iRtn = 0
            Case 1
                iRtn = 2
            Case 2
                iRtn = 3
            Case 3
                iRtn = 4
            Case 4
                iRtn = 5
            Case 5
                iRtn = 6
            Case 6
                iRtn = 7
            Case 7
                iRtn = 8
            Case 8
                iRtn = 9
            Case 9
                iRtn = 10
            Case 10
                iRtn = 11
            Case 11
                iRtn = 12
            Case 12
                iRtn = 13
        End Select
        IndextoDiameter = iRtn
    End Function


    ''' <summary>
    ''' Inverse of IndextoDiameter. Code 1 and any code outside 0 to 13 leave iRtn at 0,
    ''' which selects D06.
    ''' </summary>
    Private Function DiametertoIndex(ByVal pDiameter As Integer) As Integer
        Dim iRtn As Integer
        Select Case pDiameter
            Case 0
                iRtn = 0
            Case 2
                iRtn = 1
            Case 3
                iRtn = 2
            Case 4
                iRtn = 3
            Case 5
                iRtn = 4
            Case 6
                iRtn = 5
            Case 7
                iRtn = 6
            Case 8
                iRtn = 7
            Case 9
                iRtn = 8
            Case 10
                iRtn = 9
            Case 11
                iRtn = 10
            Case 12
                iRtn = 11
            Case 13
                iRtn = 12
        End Select
        DiametertoIndex = iRtn
    End Function

End Class

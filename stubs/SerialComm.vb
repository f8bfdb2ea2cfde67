' Stand-in for the third-party serial-port component behind ec (modCommon), which is not to be had:
' only the members mdiDataLink uses. Port COM<n> is the file named COM<n> in the program's folder:
' on a Linux machine a link to the real serial device, here one end of the virtual cable that
' stubs/cable.sh makes. Mono's SerialPort cannot open a pty, so the port file is opened without
' blocking and read as a plain stream; each look at InBuffer takes in what has arrived.
Imports System.Runtime.InteropServices

Public Class SerialComm

    Private Const O_RDWR As Integer = 2
    Private Const O_NOCTTY As Integer = &H100
    Private Const O_NONBLOCK As Integer = &H800

    <DllImport("libc", EntryPoint:="open")>
    Private Shared Function posix_open(ByVal path As String, ByVal flags As Integer) As Integer
    End Function
    <DllImport("libc", EntryPoint:="read")>
    Private Shared Function posix_read(ByVal fd As Integer, <Out> ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", EntryPoint:="close")>
    Private Shared Function posix_close(ByVal fd As Integer) As Integer
    End Function

    Private fd As Integer = -1
    Private fCOMn As Integer = -1
    Private fBuffer As New List(Of Byte)

    ''' <summary>1: a port that can't be opened raises error 10011; 0: COMn reads back -1.</summary>
    Public Property Xerror As Integer
    ''' <summary>"baud,parity,data,stop"; a pty has no line settings, so it is only kept.</summary>
    Public Property Setting As String
    Public Property HandShaking As String
    ''' <summary>How many bytes Binary takes at the most; 0 takes every waiting byte.</summary>
    Public Property BinaryBytes As Integer

    Public Property COMn As Integer
        Get
            Return fCOMn
        End Get
        Set(ByVal value As Integer)
            Close()
            fd = posix_open(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "COM" & value), O_RDWR Or O_NOCTTY Or O_NONBLOCK)
            If fd < 0 Then
                fCOMn = -1
                If Xerror = 1 Then Err.Raise(10011, "SerialComm", "COM" & value & " cannot be opened.")
            Else
                fCOMn = value
            End If
        End Set
    End Property

    Public WriteOnly Property COMnClose As Integer
        Set(ByVal value As Integer)
            Close()
        End Set
    End Property

    Public WriteOnly Property WAITmS As Integer
        Set(ByVal value As Integer)
            Threading.Thread.Sleep(value)
        End Set
    End Property

    Public Sub InBufferClear()
        ReadWaiting()
        fBuffer.Clear()
    End Sub

    ''' <summary>How many received bytes wait.</summary>
    Public ReadOnly Property InBuffer As Integer
        Get
            ReadWaiting()
            Return fBuffer.Count
        End Get
    End Property

    ''' <summary>The waiting bytes, taken out of the buffer.</summary>
    Public ReadOnly Property Binary As Byte()
        Get
            Dim n As Integer = fBuffer.Count
            If BinaryBytes > 0 AndAlso BinaryBytes < n Then n = BinaryBytes
            Dim taken As Byte() = fBuffer.GetRange(0, n).ToArray()
            fBuffer.RemoveRange(0, n)
            Return taken
        End Get
    End Property

    Private Sub ReadWaiting()
        If fd < 0 Then Return
        Dim chunk(4095) As Byte
        Do
            Dim n As Integer = posix_read(fd, chunk, New IntPtr(chunk.Length)).ToInt32()
            If n <= 0 Then Exit Do
            For i As Integer = 0 To n - 1
                fBuffer.Add(chunk(i))
            Next
        Loop
    End Sub

    Private Sub Close()
        If fd >= 0 Then posix_close(fd)
        fd = -1
        fCOMn = -1
    End Sub

End Class

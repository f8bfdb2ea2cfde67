' Stand-in for the rebar cover scanner, a device: reads a text file of records (format in
' stubs/scanner/cover.txt) and sends them as one transfer down the virtual cable that stubs/cable.sh
' makes, as mdiDataLink's fMakeKaburiDataProc and fMakeSuiteiDataProc read it.
' Usage: mono scanner.exe <records file> <scanner end of the cable>
Module Scanner

    Function Main(ByVal args() As String) As Integer
        If args.Length <> 2 Then
            Console.Error.WriteLine("usage: scanner.exe <records file> <scanner end of the cable>")
            Return 2
        End If
        Dim transfer = Encode(IO.File.ReadAllLines(args(0)))
        Using port As New IO.FileStream(args(1), IO.FileMode.Open, IO.FileAccess.Write)
            port.Write(transfer, 0, transfer.Length)
            port.Flush()
            ' The cable keeps what was sent only while this end is open.
            Threading.Thread.Sleep(2000)
        End Using
        Console.WriteLine(transfer.Length & " bytes sent")
        Return 0
    End Function

    ''' <summary>
    ''' Per record FF, 01 (cover, K) or 02 (diameter, D), version (3 bytes), DataNo (2 bytes BCD),
    ''' date yy mm dd and time hh mm ss (BCD), reading count (3 bytes BCD), then 17 bytes a cover
    ''' reading (AD1 3, AD2 3, cover, mode, diameter code, extension mode, 7 unused) or 12 bytes a
    ''' diameter reading (its code, 11 unused); FF FF after the last record.
    ''' </summary>
    Function Encode(ByVal lines() As String) As Byte()
        Dim records As New List(Of List(Of Byte))
        Dim counts As New List(Of Integer)
        Dim kind As String = ""
        For Each line In lines
            Dim f = line.Trim().Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length = 0 OrElse f(0).StartsWith("#") Then Continue For
            If f(0) = "K" Or f(0) = "D" Then
                kind = f(0)
                Dim version = f(1).Split("."c)
                Dim d = Date.ParseExact(f(3) & " " & f(4), "yyyy/MM/dd HH:mm:ss", Nothing)
                Dim head As New List(Of Byte) From {&HFF, If(kind = "K", 1, 2), Bcd(version(0)), Val(version(1).Substring(0, 1)), Val(version(1).Substring(1, 1))}
                head.AddRange(BcdBytes(f(2), 2))
                For Each part In {d.Year Mod 100, d.Month, d.Day, d.Hour, d.Minute, d.Second}
                    head.Add(Bcd(part))
                Next
                records.Add(head)
                counts.Add(0)
            ElseIf kind = "K" Then
                Dim r = records(records.Count - 1)
                r.AddRange(BigEndian(f(0)))
                r.AddRange(BigEndian(f(1)))
                For i = 2 To 5
                    r.Add(CByte(f(i)))
                Next
                r.AddRange(New Byte(6) {})
                counts(counts.Count - 1) += 1
            ElseIf kind = "D" Then
                records(records.Count - 1).Add(CByte(f(0)))
                records(records.Count - 1).AddRange(New Byte(10) {})
                counts(counts.Count - 1) += 1
            End If
        Next
        Dim transfer As New List(Of Byte)
        For i = 0 To records.Count - 1
            records(i).InsertRange(13, BcdBytes(counts(i), 3))
            transfer.AddRange(records(i))
        Next
        transfer.AddRange({&HFF, &HFF})
        Return transfer.ToArray()
    End Function

    Function Bcd(ByVal value As Integer) As Byte
        Return CByte((value \ 10) * 16 + value Mod 10)
    End Function

    Function BcdBytes(ByVal value As Integer, ByVal length As Integer) As Byte()
        Dim bytes(length - 1) As Byte
        For i = length - 1 To 0 Step -1
            bytes(i) = Bcd(value Mod 100)
            value \= 100
        Next
        Return bytes
    End Function

    Function BigEndian(ByVal value As Integer) As Byte()
        Return New Byte() {(value >> 16) And &HFF, (value >> 8) And &HFF, value And &HFF}
    End Function

End Module

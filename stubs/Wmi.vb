' Stand-in for WMI port detection: GetObject("winmgmts:...") binds a moniker through COM, which this
' machine lacks (error 429). This module lies in the program's namespace, so mdiDataLink's call finds
' it before Microsoft.VisualBasic's. Its ExecQuery answers the Win32_PNPEntity query with one item per
' port file COM<n> in the program's folder, named as Windows names the scanner's USB bridge.
Namespace 鉄測データリンカ

    Public Module WmiStandIn
        Public Function GetObject(ByVal PathName As String) As Object
            If Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then Return Interaction.GetObject(PathName)
            Return New WmiService
        End Function
    End Module

    Public Class WmiService
        Public Function ExecQuery(ByVal Query As String) As List(Of PnpEntity)
            Dim found As New List(Of PnpEntity)
            For Each path As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "COM*")
                Dim port As String = IO.Path.GetFileName(path)
                If IsNumeric(port.Substring(3)) Then found.Add(New PnpEntity With {.Name = "Silicon Labs CP210x USB to UART Bridge (" & port & ")"})
            Next
            Return found
        End Function
    End Class

    Public Class PnpEntity
        Public Property Name As String
    End Class

End Namespace

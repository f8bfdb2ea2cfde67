''' <summary>
''' Visual Basic's Mid and Right under names a Form can reach: inside a Form, Right names the Control
''' property.
''' </summary>
Public Class clsString

    Public Shared Function Mid(ByVal s As String, ByVal start As Integer) As String
        Return Strings.Mid(s, start)
    End Function

    Public Shared Function Mid(ByVal s As String, ByVal start As Integer, ByVal length As Integer) As String
        Return Strings.Mid(s, start, length)
    End Function

    Public Shared Function Right(ByVal s As String, ByVal length As Integer) As String
        Return Strings.Right(s, length)
    End Function

End Class

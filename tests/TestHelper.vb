Imports System.Reflection

''' <summary>
''' The running main window, shown once for all tests, and calls of the forms' private members.
''' </summary>
Public Module TestHelper

    Public Function ShownMain() As mdiMain
        Dim main = 鉄測データリンカ.My.MyProject.Forms.mdiMain
        If Not main.Visible Then main.Show()
        Return main
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim method = target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static)
        Return method.Invoke(target, args)
    End Function

End Module

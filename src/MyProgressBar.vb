' Applies SetWindowTheme with empty sub-app and id-list names to the bar's native window each time
' its handle is created, before the base handler runs.
Imports System.Windows.Forms


Public Class MyProgressBar
    Inherits ProgressBar


    Public Declare Unicode Function SetWindowTheme Lib "uxtheme.dll" (ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer

    Protected Overrides _
        Sub OnHandleCreated(ByVal e As EventArgs)
        Call SetWindowTheme(MyBase.Handle, "", "")
        MyBase.OnHandleCreated(e)
    End Sub

End Class

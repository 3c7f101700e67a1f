''' <summary>
''' Host-specific exception type. BinDump rethrows write failures as this.
''' </summary>
Public Class clsG5HostEx
    Inherits System.ApplicationException

    ' <summary>
    ' Customised error handler to throw G5_Host specific errors
    ' </summary>
    ' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub


End Class

''' <summary>
''' Asks for the minimum number of samples a dive needs to be written to the CSV. Result is that
''' number after OK, and stays negative after Cancel or closing the box.
''' </summary>
Public Class frmDiveFilter
    Public Result As Integer = -1

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Result = CInt(nudMinSamples.Value)
    End Sub
End Class

''' <summary>
''' Inside G5_Host this name hides the control type, so the designer writes that type fully
''' qualified.
''' </summary>
Public Class ListView

    Private Sub ListView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'add columnheads
        ListView1.View = View.Details ' report mode
        ListView1.GridLines = True ' show lines in cells 
        ListView1.FullRowSelect = True ' select entire row with one click
        ListView1.HideSelection = False ' keep selection visible when focus moves to another control
        ListView1.MultiSelect = False 'restrict selection to 1 row
        ListView1.Columns.Add("Column A") 'add column header
        ListView1.Columns.Add("Column B") 'add column header
        ListView1.Columns.Add("Column C") 'add column header

        ' The numbers run on across rows, so row 0 gets 1 and 2 and row 9 gets 19 and 20.
        Dim iVar As Integer = 0
        Dim iLoop As Integer

        'first add 10 rows or items
        For iLoop = 0 To 9
            ' create 10 rows that are items in the listview
            Dim lvi As New ListViewItem()
            '1st to be always text for the item
            lvi.Text = "Row " & iLoop.ToString
            ' add a couple more cells
            iVar += 1
            lvi.SubItems.Add(iVar.ToString)
            ' add another
            iVar += 1
            lvi.SubItems.Add(iVar.ToString)
            ' add item to the listview
            ListView1.Items.Add(lvi)
        Next
    End Sub

    ''' <summary>
    ''' This also fires when the selection clears, so the count is checked before reading item 0.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' display the entire row data as selected
        If ListView1.SelectedIndices.Count <> 0 Then
            MessageBox.Show(ListView1.SelectedItems(0).Text & " has been selected.")
        End If
    End Sub
End Class

''' <summary>
''' Asks for a new start date for a saved regime whose start has passed; OK and Cancel set
''' DialogResult, and dtpNewStart holds the chosen date.
''' </summary>
Public Class frmDialog
End Class

' An MDI child form that shows rows of text in a details-view list, for several kinds of data. The
' caller calls headers first to create the columns and size the per-column format table, may then
' call ItemFormatSettings, and then adds rows with AddLine or AddBlankLine. Numeric cells are
' passed through each column's format string. The colour, font and size setters act only on the
' most recently added row. A right-click dispatches on the form's Tag, and each Move stores the
' form's edges for the My* properties.
Imports VB = Microsoft.VisualBasic
Public Class frmGenList
    ' base definition class for all the general list definitions

    'border between the list and the edge of the form
    Private Const BORDER As Short = 0
    ''' <summary>
    ''' Holds the upper bound of the header array, not the count: three headers give 2.
    ''' </summary>
    Private NoOfColumns As Integer
    ''' <summary>
    ''' One .NET numeric format string per column, indexed like the headers. An entry left as
    ''' Nothing gives Double's general format.
    ''' </summary>
    Private ItemFormat() As String
    ''' <summary>
    ''' Becomes true once AddLine has added a row, so Resize refits the columns only when data is
    ''' present.
    ''' </summary>
    Private AllowAutoFit As Boolean

    'track movement of windows
    Private pMyLeft, pMyRight, pMyTop, pMyBottom As Integer

    Public Sub New()
        InitializeComponent()
        Height = 300
        Width = 400
        Me.Left = 1
        'tells the form that is has an md parent
        Me.MdiParent = frmMDIMain
    End Sub

    ''' <summary>
    ''' Right and bottom are derived from position plus size. For example, Left 10 and Width 400
    ''' give a right edge of 410.
    ''' </summary>
    Private Sub frmGenList_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        pMyTop = Me.Top
        pMyLeft = Me.Left
        pMyRight = Me.Left + Me.Width
        pMyBottom = Me.Top + Me.Height
    End Sub

    ''' <summary>
    ''' Stretches the list over the whole client area, since BORDER is 0.
    ''' </summary>
    Private Sub frmGenList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With lvWindow
            .Width = Me.ClientSize.Width - BORDER
            .Height = Me.ClientSize.Height - BORDER
            .Top = 0
            .Left = 0
            If AllowAutoFit Then AutoFit()
        End With

    End Sub
    ''' <summary>
    ''' ReDim empties any formats set earlier. The columns are appended to any that already exist,
    ''' each 20 pixels wide until AutoFit runs. The first column is left-aligned and the others are
    ''' centred.
    ''' </summary>
    Public Sub headers(ByRef vNewValue() As String)
        'used to put new header on list
        NoOfColumns = UBound(vNewValue)
        ReDim ItemFormat(NoOfColumns)
        With lvWindow
            For i As Integer = 0 To NoOfColumns
                If i = 0 Then
                    .Columns.Add(vNewValue(i), 20, HorizontalAlignment.Left)
                Else
                    .Columns.Add(vNewValue(i), 20, HorizontalAlignment.Center)
                End If
            Next i
            .View = View.Details
            .FullRowSelect = True
        End With
    End Sub

    ''' <summary>
    ''' Must follow headers, because ItemFormat is sized there. An array with more entries than
    ''' there are headers raises an index error.
    ''' </summary>
    Public Sub ItemFormatSettings(ByRef vNewValue() As String)
        'used to set the number format of each column
        For i As Integer = 0 To UBound(vNewValue)
            ItemFormat(i) = vNewValue(i)
        Next
    End Sub

    ''' <summary>
    ''' vNewValue needs at least NoOfColumns + 1 entries. NoOfColumns is zero both before headers
    ''' and after a single header, and in both cases no row is added.
    ''' </summary>
    Public Sub AddLine(ByRef vNewValue() As String)
        ' use to put data on the list
        If NoOfColumns = 0 Then Exit Sub
        Dim Li As New ListViewItem
        If String.IsNullOrEmpty(vNewValue(0)) Then
            Li.Text = Nothing
        Else
            If IsNumber(vNewValue(0)) Then
                ' Val reads the text with '.' as the decimal point, and then the column format
                ' applies. For example, "3.14159" with format "0.00" shows "3.14".
                Li.Text = Val(vNewValue(0)).ToString(ItemFormat(0))
            Else
                Li.Text = vNewValue(0)
            End If
            'special case to see date /time
            If lvWindow.Columns(0).Text = "Date/Time Stamp" Then
                If Len(Li.Text) < 11 Then
                    Li.Text = Li.Text & " 00:00:00"
                End If
            End If
        End If
        For i As Integer = 1 To NoOfColumns
            If String.IsNullOrEmpty(vNewValue(i)) Then
                ' An empty sub item is still added so that later cells stay under their own
                ' columns.
                Li.SubItems.Add(CStr(Nothing))
            Else
                If IsNumber(vNewValue(i)) Then
                    Li.SubItems.Add(Val(vNewValue(i)).ToString(ItemFormat(i)))
                Else
                    Li.SubItems.Add(vNewValue(i))
                End If
            End If
        Next
        lvWindow.Items.Add(Li)
        AllowAutoFit = True
    End Sub

    ''' <summary>
    ''' The row has no sub items and does not switch on AllowAutoFit.
    ''' </summary>
    Public Sub AddBlankLine()
        ' use to put a blank line on the list
        Dim Li As New ListViewItem
        Li.Text = Nothing  ' puts in blank
        lvWindow.Items.Add(Li)
    End Sub
    Public Sub SetItem(ByVal ListItem As Integer, ByVal subindex As Integer, ByVal ItemVal As String)
        ' Row 0 means the last row. With 5 rows, 0 targets index 4, so the first row can only be
        ' reached when it is also the last. Indexes out of range are ignored.
        If ListItem = 0 Then ListItem = lvWindow.Items.Count - 1
        If ListItem < 0 OrElse ListItem > lvWindow.Items.Count - 1 Then Exit Sub
        If subindex = 0 Then
            lvWindow.Items(ListItem).Text = ItemVal
        ElseIf subindex < 0 Then
            ' A negative subindex writes every sub item except the first column. On a blank line
            ' there are none, so nothing changes.
            For i As Integer = 1 To lvWindow.Items(ListItem).SubItems.Count - 1
                lvWindow.Items(ListItem).SubItems(i).Text = ItemVal
            Next
        Else
            If subindex <= lvWindow.Items(ListItem).SubItems.Count - 1 Then lvWindow.Items(ListItem).SubItems(subindex).Text = ItemVal
        End If

    End Sub
    Public Sub SetItemColour(ByVal subindex As Integer, ByVal col As System.Drawing.Color)
        ' Works on the last row only, so at least one row must exist before this is called.
        Dim itemcount As Integer = lvWindow.Items.Count - 1
        If subindex < 0 Then
            'sets the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = True
            lvWindow.Items(itemcount).ForeColor = col
        ElseIf subindex <= lvWindow.Columns.Count - 1 Then
            'sets a sub item of the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = False
            ' The subindex is checked against the column count rather than the row's own sub
            ' items.
            lvWindow.Items(itemcount).SubItems(subindex).ForeColor = col
        End If
    End Sub
    Public Sub SetItemFont(ByVal subindex As Integer, ByVal s As System.Drawing.FontStyle)
        Dim itemcount As Integer = lvWindow.Items.Count - 1
        If subindex < 0 Then
            'sets the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = True
            ' Each call builds a fresh font from the list's font, so styles replace earlier ones
            ' instead of combining with them.
            lvWindow.Items(itemcount).Font = New Font(lvWindow.Font, s)
        ElseIf subindex <= lvWindow.Columns.Count - 1 Then
            'sets a sub item of the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = False
            lvWindow.Items(itemcount).SubItems(subindex).Font = New Font(lvWindow.Font, s)
        End If
    End Sub
    Public Sub SetItemSize(ByVal subindex As Integer, ByVal s As Integer)
        Dim itemcount As Integer = lvWindow.Items.Count - 1
        If subindex < 0 Then
            'sets the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = True
            ' A font built from the family and a point size has Regular style, so this drops any
            ' style set by SetItemFont.
            lvWindow.Items(itemcount).Font = New Font(lvWindow.Font.FontFamily, s)
        ElseIf subindex <= lvWindow.Columns.Count - 1 Then
            'sets a sub item of the whole row
            lvWindow.Items(itemcount).UseItemStyleForSubItems = False
            lvWindow.Items(itemcount).SubItems(subindex).Font = New Font(lvWindow.Font.FontFamily, s)
        End If
    End Sub
    Public Sub AutoFit()
        For i As Integer = 0 To NoOfColumns
            ' A width of -2 sizes the column to the larger of its header and contents, and the
            ' last column fills the remaining width.
            lvWindow.Columns(i).Width = -2
        Next
    End Sub

    Private Sub lvWindow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvWindow.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If lvWindow.SelectedItems.Count = 0 Then Exit Sub
            ' handle depending on what is being displayed
            Select Case Me.Tag.ToString
                Case "ID"
                    ' For "ID" lists, the meaning of each row is fixed by its position.
                    Select Case lvWindow.SelectedItems(0).Index
                        Case 16 ' life note
                            cLifeNote.Show()
                        Case 17 ' deployment note
                            cDeploynote.Show()
                        Case 18 ' extended diary
                            cDiary.GetDiary(&H2000S)
                            cDiary.Show()
                        Case 2
                            Dim msgString As String = Nothing
                            ' Builds a hardware summary from cIDBlock flags, one line per setting.
                            msgString = msgString + cIDBlock.TagType.ToString & vbCrLf
                            If cIDBlock.HighSpeedLogger = True Then
                                msgString += "30Hz capable logger" & vbCrLf
                            Else
                                msgString += "10Hz capable logger" & vbCrLf
                            End If
                            If cIDBlock.LazyErase Then
                                msgString += "Lazy Erase required" & vbCrLf
                            Else
                                msgString += "Lazy Erase not needed" & vbCrLf
                            End If
                            If cIDBlock.PressureSensorType = ePressureSensorType.eAnalogue Then
                                msgString += "Analogue Pressure Sensor" & vbCrLf
                            Else
                                msgString += "Digital Pressure Sensor" & vbCrLf
                            End If
                            If cIDBlock.IntegratedPopoff Then
                                msgString += "Pop Off Enabled" & vbCrLf
                            Else
                                msgString += "Pop Off Disabled" & vbCrLf
                            End If
                            MessageBox.Show(msgString, "Hardware Configuration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case 27 To 30
                            ' The calibration view receives the row index, from 27 to 30.
                            cCalTables.Show(lvWindow.SelectedItems(0).Index)
                    End Select
                Case "DIARY"
                    cDiary.ShowSummary(lvWindow.SelectedItems(0).Index)
                ' These tags, and SNOOP_CONVERTER, take no action on a right-click.
                Case "DAYLOGDATA", "DEPLOYNOTE"

                Case "SNOOP_CONVERTER"

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Width comes before height. CInt raises an overflow for values beyond the Integer range.
    ''' </summary>
    Public Sub SizeForm(ByVal w As Long, ByVal h As Long)
        Me.Height = CInt(h)
        Me.Width = CInt(w)
    End Sub
    ''' <summary>
    ''' Uses the invariant culture, so "1,5" is treated as text, and spaces, exponents and thousands
    ''' separators are not accepted.
    ''' </summary>
    Private Function IsNumber(ByVal n As String) As Boolean
        ' Only a single number, such as "-1.5", counts; "1-2" or "1.2.3" is shown as text.
        Return Double.TryParse(n, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, Nothing)
    End Function

    'the following functions reports the properties of the form
    Public ReadOnly Property MyTop() As Integer
        Get
            ' The values returned by these properties were captured at the last Move.
            Return pMyTop
        End Get
    End Property

    Public ReadOnly Property MyBottom() As Integer
        Get
            Return pMyBottom
        End Get
    End Property

    Public ReadOnly Property MyLeft() As Integer
        Get
            Return pMyLeft
        End Get
    End Property
    Public ReadOnly Property MyRight() As Integer
        Get
            Return pMyRight
        End Get
    End Property

End Class

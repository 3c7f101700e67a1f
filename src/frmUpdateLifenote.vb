''' <summary>
''' Reassigns a logger's tag ID. The form proposes the next ID from the last line of a CSV
''' allocation file, appends a record of the change to that file, then writes the new ID, pressure
''' range and temperature offset into the shared cLifeNote and saves it with SetLifeNote. On load
''' the controls are filled from cLifeNote and cIDBlock, which must already hold the current
''' notebook. After a successful update the update button stays disabled until btn_Connect rereads
''' the tag, which refreshes the previous-ID box used by the next record. The allocation file path
''' is kept in My.Settings.TagIDPath and can be changed by clicking its label.
''' </summary>
Public Class frmUpdateLifenote
    Dim DSTNO As String
    Dim Fn As String
    Dim TAGIDS() As String
    Dim SplitData() As String
    Dim Incoming As String
    Dim NewTagID As String
    Dim OldTagID As String
    Dim FileEntry As String
    Dim Tag_Number_Allocation_LOCATION As String
    Public DSTNoIndex As Integer
    Private Sub frmUpdateLifenote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.Items.Add("Test Tag")
        ' Index k above zero maps to DST(449 + k), so DSTNoIndex 1 selects DST450 and 351 selects
        ' DST800, while index 0 is the test tag.
        For i As Integer = 450 To 800
            ComboBox1.Items.Add("DST" & i)
        Next
        If DSTNoIndex > 0 Then
            ComboBox1.SelectedIndex = DSTNoIndex
        End If
        ComboBox1.Text = "Select DST No"
        txtFileEntry1.Text = Now.Date          '//date file entry tag 
        txtFileEntry2.Text = cLifeNote.TagID  '//prev tagID file entry 
        Tag_Number_Allocation_LOCATION = My.Settings.TagIDPath
        lblpath.Text = Tag_Number_Allocation_LOCATION
        Dim newDictionary = New Dictionary(Of Integer, String) 'populate pressure range combo
        With ComboPRange
            newDictionary.Add(5, "5 Bar")
            newDictionary.Add(10, "10 Bar")
            newDictionary.Add(20, "20 Bar")
            newDictionary.Add(50, "50 Bar")
            newDictionary.Add(100, "100 Bar")
            newDictionary.Add(200, "200 Bar")
            .DataSource = New BindingSource(newDictionary, Nothing)
            .DisplayMember = "Value"
            .ValueMember = "Key"
        End With

        combo_tempOffset.Items.Add(0)
        combo_tempOffset.Items.Add(10)
        combo_tempOffset.Items.Add(20)
        combo_tempOffset.Items.Add(30)
        combo_tempOffset.Items.Add(40)
        ' The stored offset is preselected only for firmware versions above 3. Otherwise no offset
        ' is selected, and the update leaves cLifeNote.TempOffset as it is.
        If cIDBlock.FirmwareVersionNo > 3 Then
            Dim cnt As Integer = combo_tempOffset.Items.Count
            For k As Integer = 0 To cnt - 1
                Dim tempo As Integer = combo_tempOffset.Items.Item(k)
                If cLifeNote.TempOffset = tempo Then
                    combo_tempOffset.SelectedIndex = k
                    Exit For
                End If
            Next
        End If


        ' Selects each range in turn until its key matches the notebook's range. With no match the
        ' loop ends on the last item, 200 Bar.
        For k As Integer = 0 To ComboPRange.Items.Count - 1
            ComboPRange.SelectedIndex = k
            If cLifeNote.PressureRange = CInt(ComboPRange.SelectedValue) Then
                Exit For
            End If
        Next
    End Sub


    Private Sub ComboPRange_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboPRange.SelectedIndexChanged


        If ComboPRange.SelectedIndex = 0 Then

        Else
            Dim dSt As String = ComboPRange.SelectedValue
        End If
    End Sub

    Private Sub btn_Updatenotebook_Click(sender As System.Object, e As System.EventArgs) Handles btn_Updatenotebook.Click
        cLifeNote.PressureRange = ComboPRange.SelectedValue
        ' With no offset picked, the notebook keeps its own.
        If combo_tempOffset.SelectedIndex <> -1 Then cLifeNote.TempOffset = combo_tempOffset.Items.Item(combo_tempOffset.SelectedIndex)
        OldTagID = cLifeNote.TagID
        NewTagID = lblNewID.Text
        FileEntry = lblNewID.Text  '//new tag ID
        FileEntry = FileEntry & "," & txtFileEntry2.Text  '//Prev tagID
        FileEntry = FileEntry & "," & Now.Date     '//currentdate
        ' The record is new ID, previous ID, date and DST number. It is appended before the
        ' notebook is written, so it stays in the file even when SetLifeNote fails.
        FileEntry = FileEntry & "," & DSTNO      '//DST NO
        Using sw As IO.StreamWriter = IO.File.AppendText(Tag_Number_Allocation_LOCATION)
            sw.WriteLine(FileEntry)
        End Using
        ' The tag's outgoing ID is kept as its ProductionID before the new ID replaces it.
        cLifeNote.ProductionID = OldTagID
        cLifeNote.TagID = NewTagID
        ' A False result from SetLifeNote is treated as success here. The form then resets, so
        ' another update needs a fresh connect and a new ID.
        If Not cLifeNote.SetLifeNote(True) Then
            Me.Text = Me.Text & ":-- Lifetime Notebook updated"
            frmSummary.Close()
            If cDeploynote.VirginTag = False Then
                frmSummary.Show()
            Else
                MessageBox.Show("Deployment notebook is blank, Virgin Tag?")
            End If

            Me.ComboBox1.SelectedIndex = -1
            btn_Connect.Enabled = True
            btn_Updatenotebook.Enabled = False
            lblNewID.Text = "Click Here to Assign New ID"
        Else
            Me.Text = Me.Text & ":-- Lifetime Notebook Failed  to update"
            Exit Sub
        End If
    End Sub

    Private Sub lblpath_Click(sender As System.Object, e As System.EventArgs) Handles lblpath.Click
        Dim OFD As New OpenFileDialog
        Dim fname As String
        With OFD
            .Filter = "Tag Alocation file (*.csv)|*.csv"
            .FileName = Nothing
            .Title = "Select a deployment file"
            .InitialDirectory = My.Settings.TagIDPath
            If .ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                fname = .FileName

            Else
                Exit Sub
            End If
        End With
        ' The chosen path is saved to settings, so it becomes the default path on later loads.
        My.Settings.TagIDPath = fname
        My.Settings.Save()
        lblpath.Text = fname
        Tag_Number_Allocation_LOCATION = fname
    End Sub


    Private Sub lblNewID_Click(sender As System.Object, e As System.EventArgs) Handles lblNewID.Click
        lblNewID.Text = GetNewTagID()
    End Sub
    ''' <summary>
    ''' Reads to the end of the allocation file, keeping only the last line's fields, then adds one
    ''' to the five digits after the first character of its first field. For example, a last line
    ''' starting "A00123," gives "A00124". The last line must therefore start with one character
    ''' followed by at least five digits.
    ''' </summary>
    Public Function GetNewTagID() As String
        Dim SplitData() As String
        Using SR As New IO.StreamReader(Tag_Number_Allocation_LOCATION)
            Do
                Incoming = SR.ReadLine
                SplitData = Split(Incoming, ",")
            Loop Until SR.EndOfStream = True
        End Using
        Dim NextID As String = Format(CInt(SplitData(0).Substring(1, 5)) + 1, "00000")
        NextID = "A" & NextID
        Return NextID
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' DSTNO stays Nothing until an item is chosen, and in that case the record's last field is
        ' written blank.
        DSTNO = ComboBox1.SelectedItem
    End Sub



    Private Sub btn_Connect_Click(sender As System.Object, e As System.EventArgs) Handles btn_Connect.Click
        ' Reconnecting reads the updated notebook back; its ID is the previous ID of the next update.
        If Not cComms.Connect(False) Then
            txtFileEntry2.Text = cLifeNote.TagID
            btn_Updatenotebook.Enabled = True
        End If
    End Sub

    Private Sub btn_Close_Click(sender As System.Object, e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class

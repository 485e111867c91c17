' Shows three editable grids (watering program entries, group parameters and vane descriptions)
' built from the shared collections Wprograms, Grouppar and vanepar, and writes the grids back
' into those collections when the user answers Yes on closing. Loading runs once from the Load
' event, while saving runs from FormClosing, so edits stay in the grids until the form closes.
' Right-clicking a row opens a delete menu. The mouse-up handler stores the clicked row in
' rowIndex, and the menu's Click handler then removes that row, so the two steps must run in that
' order.
Partial Public Class Form4
    ''' <summary>
    ''' Shared loop counter: the For loops over i in the load routines use this field rather than a
    ''' local variable.
    ''' </summary>
    Dim i As Integer
    Dim edited As Byte = 0
    ''' <summary>
    ''' Set by either grid's right-click handler and read by that grid's delete menu, so it holds
    ''' the row of the most recent right-click on either grid.
    ''' </summary>
    Dim rowIndex As Integer = 0

#Enable Warning BC42105 ' Function doesn't return a value on all code paths.
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Load_Program_Table()
        Load_Groups_Table()
        Load_Vanes_Table()
        ' An empty stored percent leaves the designer's text in the box.
        If G_percent <> "" Then Global_percent.Text = G_percent

    End Sub

    Private Sub Form4_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim myresult As Integer

        ' A Yes saves the program, the groups and the descriptions, and SaveRFS records the answer. The global
        ' percent is copied whichever answer is given.
        myresult = MsgBox("Να γινει αποθηκευση ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Εγιναν αλλαγες !")

        If myresult = vbYes Then
            UpdateProg()
            Update_Groups()
            Update_Vanes()
            SaveRFS = True

        Else
            SaveRFS = False
        End If

        G_percent = Global_percent.Text
    End Sub
    Private Sub Form4_Exit(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closing this way still raises FormClosing, which asks whether to save.
        Me.Close()
    End Sub
    Private Sub Close_form()

        Dim myresult As Integer
        myresult = MsgBox("Να γινει αποθηκευση ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Εγιναν αλλαγες !")

        If myresult = vbYes Then
            UpdateProg()
            Update_Groups()
            Update_Vanes()
            MessageBox.Show("Το πρόγραμμα αποθηκεύτηκε. Πρέπει να γίνει  'ΑΠΟΣΤΟΛΗ ΕΚΤΕΛΕΣΙΜΟΥ' Για να ενεργοποιηθεί.")
        End If

    End Sub


    Public Sub Load_Program_Table() 'Load table with programm values

        Dim myrow(4) As String
        Dim j As Integer = 0
        ' Counting down from Count - 2 leaves the last row, the new-entry row, in place, and keeps
        ' the remaining indexes valid as rows are removed.
        If PROGRAM.Rows.Count > 2 Then ' first clear the table without header
            For j1 = PROGRAM.Rows.Count - 2 To 0 Step -1
                PROGRAM.Rows.RemoveAt(j1)
            Next
        End If

        For i = 0 To Wprograms.Count - 1

            ' Only entries with progno 1 are shown, and UpdateProg writes every row back with
            ' progno 1.
            If Wprograms(i).progno = 1 Then
                j += 1
                myrow = New String() {Wprograms(i).Ugroup.ToString, Wprograms(i).time.ToString("HH:mm"), Wprograms(i).Dperc.ToString, Wprograms(i).Every.ToString, Wprograms(i).Day.ToString}
                PROGRAM.Rows.Add(myrow)
            End If
        Next

    End Sub
    Private Sub UpdateProg()

        Dim newprog As New Wprogramm

        ' The whole list is emptied first, so entries with any other progno are not written back
        ' and are lost.
        Wprograms.Clear()

        For Each rw As DataGridViewRow In PROGRAM.Rows
            If rw.IsNewRow Then
                Exit Sub
            End If

            newprog.progno = 1
            ' Column 0 is the group and column 1 the "HH:mm" time checked by
            ' PROGRAM_CellValidating, which is converted to the time field here.
            newprog.Ugroup = rw.Cells(0).Value
            newprog.time = rw.Cells(1).Value
            ' If the text does not parse, TryParse stores 0, so a blank percent, interval or day
            ' is saved as 0.
            Integer.TryParse(rw.Cells(2).Value, newprog.Dperc)
            Byte.TryParse(rw.Cells(3).Value, newprog.Every)
            Byte.TryParse(rw.Cells(4).Value, newprog.Day)
            Wprograms.Add(newprog)
            Debug.WriteLine("New " & rw.Cells(1).Value & " - " & rw.Cells(1).Value & " - ")

        Next


    End Sub

    Private Sub PROGRAM_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles PROGRAM.CellValidating
        Select Case e.ColumnIndex
            Case 1
                ' The error is cleared before checking so that a corrected value removes the
                ' marker. Only the time column is validated.
                PROGRAM.Rows(e.RowIndex).ErrorText = "" 'to clear the error when the row is again valid

                If PROGRAM.Rows(e.RowIndex).IsNewRow Then Return
                Dim time As DateTime
                If Not DateTime.TryParse(e.FormattedValue.ToString(), time) Then
                    ' Cancelling keeps focus in the cell until the text parses as a time, and the
                    ' row error shows the expected format.
                    e.Cancel = True
                    PROGRAM.Rows(e.RowIndex).ErrorText = " HH:mm"
                End If
        End Select
    End Sub

    '=======================================================================================
    '  Delete selected row in PROGRAM after MOUSEUP 
    '=======================================================================================
    Private Sub MouseUp_CMS_Delete_Prog_row(sender As Object, e As DataGridViewCellMouseEventArgs) Handles PROGRAM.CellMouseUp
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            PROGRAM.Rows(e.RowIndex).Selected = True
            rowIndex = e.RowIndex
            ' Moving the current cell to the clicked row makes the row that the menu will delete
            ' the highlighted one.
            PROGRAM.CurrentCell = PROGRAM.Rows(e.RowIndex).Cells(1)
            CMS_Delete_Prog_row.Show(PROGRAM, e.Location)
            CMS_Delete_Prog_row.Show(Cursor.Position)
        End If
    End Sub
    Private Sub CMS_Delete_Prog_row_Click(sender As Object, e As EventArgs) Handles CMS_Delete_Prog_row.Click
        ' The new-entry row cannot be removed, so a right-click on it makes the menu do nothing.
        If Not PROGRAM.Rows(rowIndex).IsNewRow Then PROGRAM.Rows.RemoveAt(rowIndex)

    End Sub


    Private Sub Load_Groups_Table()

        Dim myrow(3) As String
        Dim r As Integer = 0
        If DGVgroups.Rows.Count > 2 Then
            For j1 = DGVgroups.Rows.Count - 2 To 0 Step -1
                DGVgroups.Rows.RemoveAt(j1)
            Next
        End If

        ' r ends as the highest group number whose Vstring is non-empty. For example, with
        ' Group_no = 5 and groups 1, 2 and 4 filled, r = 4, so four rows load, including the empty
        ' group 3.
        For i = 1 To Group_no
            If Grouppar(i).Vstring <> "" Then r = i
        Next

        For i = 1 To r
            myrow = New String() {i.ToString, Grouppar(i).Multi.ToString, Grouppar(i).Vperc.ToString, Grouppar(i).Vstring}
            DGVgroups.Rows.Add(myrow)
        Next

    End Sub

    Public Sub Update_Groups()

        Dim groupnr As Integer = 1
        ' Writes grid row k back to Grouppar(k + 1) and empties the groups after the last row, so
        ' Saveprogram skips them. Deleting a row therefore moves every later group down one number
        ' on save. For example, after deleting row 2, row 3's data is stored as group 2.
        For Each rw As DataGridViewRow In DGVgroups.Rows
            If rw.IsNewRow Then
                Exit For
            End If
            ' On a failed parse, TryParse stores 0 in Multi or Vperc.
            Integer.TryParse(rw.Cells(1).Value, Grouppar(groupnr).Multi)
            Integer.TryParse(rw.Cells(2).Value, Grouppar(groupnr).Vperc)
            Grouppar(groupnr).Vstring = rw.Cells(3).Value
            groupnr += 1
        Next
        ' Continues from the first group after the last grid row up to the array's upper bound.
        For groupnr = groupnr To UBound(Grouppar)
            Grouppar(groupnr).Vstring = ""
        Next


    End Sub
    Private Sub Groups_new_row(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DGVgroups.RowsAdded

    End Sub
    '   Groups number column update
    Private Sub DGVgroups_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGVgroups.RowEnter
        ' The number column follows row position. Entering the third row (index 2) writes 3, so
        ' numbers stay consistent with how Update_Groups stores the groups.
        DGVgroups(0, e.RowIndex).Value = e.RowIndex + 1
    End Sub

    '========================================================================================
    '  Delete selected row in Groupspar after MOUSEUP 
    '========================================================================================
    Private Sub MouseUp_Delete_Group_row(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGVgroups.CellMouseUp
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then
            ' Right-clicking the new-entry row is also recorded, and the delete handler then
            ' ignores it.
            rowIndex = e.RowIndex
            DGVgroups.CurrentCell = DGVgroups.Rows(e.RowIndex).Cells(1)
            CMS_delete_group_row.Show(Cursor.Position)
        End If
    End Sub
    Private Sub CMS_delete_group_row_Click(sender As Object, e As EventArgs) Handles CMS_delete_group_row.Click
        If Not DGVgroups.Rows(rowIndex).IsNewRow Then DGVgroups.Rows.RemoveAt(rowIndex)
    End Sub
    '   Load Vanes description table
    Private Sub Load_Vanes_Table()
        Dim myrow(1) As String
        Dim j As Integer = 0
        If DGV_UVanes.Rows.Count > 2 Then ' first clear the table without header
            For j1 = DGV_UVanes.Rows.Count - 2 To 0 Step -1
                DGV_UVanes.Rows.RemoveAt(j1)
            Next
        End If

        ' Vanes are numbered from 1, and Vane_no - 1 rows are shown. With Vane_no = 4, rows 1 to 3
        ' load.
        For i = 1 To Vane_no - 1
            myrow = New String() {i.ToString, vanepar(i).Vdescr}
            DGV_UVanes.Rows.Add(myrow)
        Next

    End Sub

    '   Update description for the Vanes
    Private Sub Update_Vanes()
        Dim j As Integer = 1
        For Each rw As DataGridViewRow In DGV_UVanes.Rows
            If rw.IsNewRow Then
                Exit Sub
            End If

            ' Grid row k is written to vanepar(k + 1), matching the numbering used when loading.
            ' The loop stops at the new-entry row.
            vanepar(j).Vdescr = rw.Cells(1).Value
            j += 1
        Next
    End Sub

    Private Sub Listdgv()
        ' Writes the first three cells of each filled program row to the debug output.
        For Each rw As DataGridViewRow In PROGRAM.Rows
            If rw.IsNewRow Then
            Else
                Debug.WriteLine("Table " & rw.Cells(0).Value & " ; " & rw.Cells(1).Value & " ; " & rw.Cells(2).Value)
            End If
        Next

    End Sub

    Private Sub Listlist()
        Dim j As Integer = 0
        ' Writes the progno, group and time of every entry in Wprograms, including those the grid
        ' does not show.
        For i = 0 To Wprograms.Count - 1
            Dim counter() As String = New String() {"List ", Wprograms(i).progno.ToString, " ; ", Wprograms(i).Ugroup.ToString, " ; ", Wprograms(i).time.ToString("HH:mm")}
            Debug.WriteLine(String.Concat(counter))
        Next

    End Sub


End Class

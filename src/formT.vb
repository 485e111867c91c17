Public Class formT
    Dim rowIndex As Integer = 0

    Private Sub formT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only technicians may edit columns 1 and 4, and Update_Vanes copies column 1 back to
        ' Vnode only under this same condition.
        If Technician = True Then
            DGV_Vanes.Columns(1).ReadOnly = False 'VANE_NODE
            DGV_Vanes.Columns(4).ReadOnly = False 'LIT / PLS
        Else
            DGV_Vanes.Columns(1).ReadOnly = True
            DGV_Vanes.Columns(4).ReadOnly = True
        End If
        ' Columns 8 and 9 are hidden but still filled from vanepar and written back by
        ' Update_Vanes, so their values pass through unchanged.
        DGV_Vanes.Columns(8).Visible = False 'RAIN
        DGV_Vanes.Columns(9).Visible = False 'PROGRAMM_SHIFT
        Load_Vanes_Table()
    End Sub

    Private Sub Load_Vanes_Table()
        Dim rowno As Integer = 0
        Dim DGV_values As String()
        If DGV_Vanes.Rows.Count > 2 Then
            ' Rows are removed from the end toward index 0 so the indices still to be removed do
            ' not shift, and the last row is left in place.
            For i As Integer = DGV_Vanes.Rows.Count - 2 To 0 Step -1
                DGV_Vanes.Rows.RemoveAt(i)
            Next
        End If
        ' Vane index 0 is not shown, so with Vane_no = 5 the grid gets rows for vanes 1 to 4 and
        ' grid row 0 holds vanepar(1).
        For vane As Integer = 1 To Vane_no - 1
            ' The array order sets the column indices 0 to 10 that Update_Vanes reads back by cell
            ' number.
            DGV_values = {vane.ToString, 'vane no
                vanepar(vane).Vnode.ToString,
                vanepar(vane).Minflow.ToString,
                vanepar(vane).Maxflow.ToString,
                vanepar(vane).PpLit.ToString,
                vanepar(vane).Ch_Delay.ToString,
                vanepar(vane).Humidity.ToString,
                vanepar(vane).Sensor.ToString,
                vanepar(vane).Rain.ToString,
                vanepar(vane).Prog_Shift.ToString,
                vanepar(vane).Vdescr}
            DGV_Vanes.Rows.Add(DGV_values)
        Next
    End Sub

    Private Sub Update_Vanes()
        ' Starts at 1 because grid row 0 holds vanepar(1), matching the load loop.
        Dim rowno As Integer = 1
        For Each Drow As DataGridViewRow In DGV_Vanes.Rows
            ' The new-row placeholder holds no vane, so copying stops there.
            If Drow.IsNewRow Then Exit Sub
            If Technician = True Then vanepar(rowno).Vnode = CShort(Drow.Cells(1).Value)
            ' CShort would throw on non-numeric text or values outside -32768 to 32767, which
            ' DGV_Vanes_CellValidating keeps out of the cells.
            vanepar(rowno).Minflow = CShort(Drow.Cells(2).Value)
            vanepar(rowno).Maxflow = CShort(Drow.Cells(3).Value)
            vanepar(rowno).PpLit = CShort(Drow.Cells(4).Value)
            vanepar(rowno).Ch_Delay = CShort(Drow.Cells(5).Value)
            vanepar(rowno).Humidity = CShort(Drow.Cells(6).Value)
            vanepar(rowno).Sensor = CShort(Drow.Cells(7).Value)
            vanepar(rowno).Rain = CShort(Drow.Cells(8).Value)
            vanepar(rowno).Prog_Shift = CShort(Drow.Cells(9).Value)
            vanepar(rowno).Vdescr = CStr(Drow.Cells(10).Value)
            rowno += 1
        Next
    End Sub

    ''' <summary>
    ''' Cancel keeps the user in a cell of columns 1 to 9 until its text fits CShort in
    ''' Update_Vanes, so no button meets a value that it cannot take.
    ''' </summary>
    Private Sub DGV_Vanes_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DGV_Vanes.CellValidating
        Dim number As Short
        ' Column 0 (vane number), column 10 (free-text description) and the new row are not
        ' checked.
        If e.ColumnIndex < 1 Or e.ColumnIndex > 9 Or DGV_Vanes.Rows(e.RowIndex).IsNewRow Then Return
        ' For example, "40000" fails to parse as Short, so the edit is refused.
        If Not Short.TryParse(e.FormattedValue.ToString(), number) Then e.Cancel = True
    End Sub

    Private Sub Exit_Button_Click(sender As Object, e As EventArgs) Handles Exit_Button.Click
        ' Leaves vanepar unchanged and sets SaveRFS to False, while every other button sets it to
        ' True.
        SaveRFS = False
        Form_ret_value = 0
        Me.Close()
    End Sub

    Private Sub Save_Exit_Button_Click(sender As Object, e As EventArgs) Handles Save_Exit_Button.Click
        ' vanepar must hold the grid's edits before SaveRFS and Form_ret_value are set and the
        ' form closes.
        Update_Vanes()
        SaveRFS = True
        Form_ret_value = 0
        Me.Close()
    End Sub

    Private Sub Send_values_Button_Click(sender As Object, e As EventArgs) Handles Send_values_Button.Click
        Update_Vanes()
        SaveRFS = True
        ' Return value 2 marks a close by the send-values button, 1 the send-description button
        ' and 0 either exit button.
        Form_ret_value = 2
        Me.Close()
    End Sub

    Private Sub Send_descr_Button_Click(sender As Object, e As EventArgs) Handles Send_descr_Button.Click
        Update_Vanes()
        SaveRFS = True
        Form_ret_value = 1
        Me.Close()
    End Sub
End Class

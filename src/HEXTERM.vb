Partial Public Class HEXTERM
    ' HyperTerminal clone. 

    Private Sub HEXTERM_Resize_Send(sender As Object, e As EventArgs) Handles Me.Resize, Me.Load
        ' The send box and the Internet group keep fixed offsets from the right edge. This also
        ' runs on Load.
        Box_COM_Send_Data.Location = New Point(Me.Size.Width - 430, 12)
        Group_Internet.Location = New Point(Me.Size.Width - 760, 12)

        For Each col As DataGridViewColumn In DataGridView1.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    Private Sub SendCOM_Click(sender As Object, e As EventArgs) Handles SendCOM.Click
        Try
            ' Text is sent upper-cased with no carriage return, and echoed only once written. A
            ' failed write shows a message.
            ComPort.SerialPort1.Write(UCase(txt_COM_Send.Text))
            ComPort.data_available = "> " & UCase(txt_COM_Send.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DataGridView1.Rows.Clear()
    End Sub


End Class

''' <summary>The programme jobs: save, open, the editor, the listings and the valve logs, and the rules they rest on.</summary>
Public Class ProgrammeTests
    Const Ini As String = "Porta = COM1" & vbLf & "Gpercent = 80" & vbLf & StartTests.Ini
    Const Prg As String =
"Prog = 1  G 1  T 06:00  D 100  E 1  W 1    
Prog = 1  G 2  T 07:00  D 50  E 2  W 3    
Group = 001 M=001 P=100 S=1/10.00 2/05.00
Group = 002 M=001 P=090 S=3/02.00
"

    Private Shared Function Programme(rig As Rig) As String
        Return String.Join(";", TelmeTra.GlobalVariables.Wprograms.Select(Function(p) p.Ugroup & " " & p.time.ToString("HH:mm") & " " & p.Dperc & " " & p.Every & " " & p.Day))
    End Function

    <Fact>
    Public Sub Save_and_open_round_trip_the_programme_and_show_its_name()
        Using rig As New Rig(Ini, Prg)
            Dim saved = Path.Combine(rig.Folder, "PROGRAMMS", "copy.prg")
            Rig.PickFile(saved)
            Rig.Click(rig.Form.ΣΩΣΙΜΟToolStripMenuItem)
            Assert.Contains("(copy.prg)", rig.Form.Text)
            Assert.Contains("Group = 002 M=001 P=090 S=3/02.00", File.ReadAllText(saved))
            File.WriteAllText(Path.Combine(rig.Folder, "other.prg"), "Prog = 1  G 1  T 05:30  D 70  E 1  W 1    " & vbCrLf & "Group = 001 M=002 P=100 S=2/01.00" & vbCrLf)
            Rig.PickFile(Path.Combine(rig.Folder, "other.prg"))
            Rig.Click(rig.Form.ΦΟΡΤΩΜΑToolStripMenuItem)
            Assert.Contains("(other.prg)", rig.Form.Text)
            Assert.Equal("1 05:30 70 1 1", Programme(rig))
            Rig.PickFile(saved)
            Rig.Click(rig.Form.ΦΟΡΤΩΜΑToolStripMenuItem)
            Assert.Equal("1 06:00 100 1 1;2 07:00 50 2 3", Programme(rig))
            Assert.Equal("3/02.00", TelmeTra.GlobalVariables.Grouppar(2).Vstring)
        End Using
    End Sub

    <Fact>
    Public Sub Valve_logs_list_the_month_a_chosen_log_and_one_valve()
        Using rig As New Rig(Ini, Prg)
            File.WriteAllText(Path.Combine(rig.Folder, "LOGS", "VaneLog_" & Date.Today.ToString("yyyy-MM") & ".TXT"), "01-12 06:00:10 |  1 |  START |" & vbCrLf & "01-12 06:10:20 |  2 |  START |" & vbCrLf)
            File.WriteAllText(Path.Combine(rig.Folder, "LOGS", "VaneLog_2020-01.TXT"), "05-01 07:00:00 |  3 |  START |" & vbCrLf)
            Rig.Click(rig.Form.Load_month_log)
            Assert.Contains("|  1 |", rig.Form.RichTextBox2.Text)
            Assert.Contains("|  2 |", rig.Form.RichTextBox2.Text)
            Rig.Raise(rig.Plan("2"), "OnClick", Rig.Mouse(MouseButtons.Right))
            Rig.Click(rig.Form.VCP_Vave_List)
            Assert.DoesNotContain("|  1 |", rig.Form.RichTextBox2.Text)
            Assert.Contains("|  2 |", rig.Form.RichTextBox2.Text)
            Rig.PickFile(Path.Combine(rig.Folder, "LOGS", "VaneLog_2020-01.TXT"))
            Rig.Click(rig.Form.Load_other_log)
            Assert.Contains("05-01 07:00:00 |  3 |", rig.Form.RichTextBox2.Text)
            ' Choosing a log leaves the programme held in memory as it was.
            Assert.Equal("1 06:00 100 1 1;2 07:00 50 2 3", Programme(rig))
        End Using
    End Sub

    <Fact>
    Public Sub Editor_shows_the_programme_keeps_edits_on_yes_and_refuses_a_bad_time()
        Using rig As New Rig(Ini, Prg)
            Dim seen As New List(Of String)
            Rig.OnForm("Form4", Sub(f)
                                    Dim ed = DirectCast(f, TelmeTra.Form4)
                                    seen.Add(ed.PROGRAM.Rows(1).Cells(0).Value & " " & ed.PROGRAM.Rows(1).Cells(1).Value & " " & ed.PROGRAM.Rows(1).Cells(2).Value & " " & ed.PROGRAM.Rows(1).Cells(3).Value & " " & ed.PROGRAM.Rows(1).Cells(4).Value)
                                    seen.Add(ed.DGVgroups.Rows(1).Cells(3).Value & " " & ed.DGV_UVanes.Rows(0).Cells(1).Value & " " & ed.Global_percent.Text)
                                    ed.PROGRAM.CurrentCell = ed.PROGRAM.Rows(0).Cells(1)
                                    ed.PROGRAM.BeginEdit(True)
                                    ed.PROGRAM.EditingControl.Text = "no time"
                                    ed.PROGRAM.CurrentCell = ed.PROGRAM.Rows(0).Cells(2)
                                    seen.Add(ed.PROGRAM.Rows(0).ErrorText)
                                    ed.PROGRAM.CancelEdit()
                                    ed.PROGRAM.Rows(0).ErrorText = ""
                                    ed.PROGRAM.Rows.Insert(2, "1", "08:30", "40", "1", "1")
                                    Rig.Raise(ed.PROGRAM, "OnCellMouseUp", New DataGridViewCellMouseEventArgs(1, 0, 5, 5, Rig.Mouse(MouseButtons.Right)))
                                    Rig.Click(ed.CMS_Delete_Prog_row)
                                    ed.CMS_Delete_Prog_row.Close()
                                    ed.DGV_UVanes.Rows(0).Cells(1).Value = "north"
                                    Rig.Raise(ed.DGVgroups, "OnCellMouseUp", New DataGridViewCellMouseEventArgs(1, 0, 5, 5, Rig.Mouse(MouseButtons.Right)))
                                    Rig.Click(ed.CMS_delete_group_row)
                                    ed.CMS_delete_group_row.Close()
                                    ed.Global_percent.Text = "90"
                                    Rig.Answer(DialogResult.Yes)
                                    Rig.Answer(DialogResult.OK)
                                    Rig.Click(ed.Button2)
                                End Sub)
            Rig.Click(rig.Form.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem)
            Assert.Equal({"2 07:00 50 2 3", "3/02.00 first 80", " HH:mm"}, seen)
            Assert.Equal("2 07:00 50 2 3;1 08:30 40 1 1", Programme(rig))
            Assert.Contains("G 1  T 08:30  D 40", File.ReadAllText(Path.Combine(rig.Folder, "Telmetra.prg")))
            ' The deleted group row 1 is gone: group 2 is saved as group 1, and only once.
            Assert.EndsWith("Group = 001 M=001 P=090 S=3/02.00" & vbCrLf, File.ReadAllText(Path.Combine(rig.Folder, "Telmetra.prg")))
            Assert.Equal("north", TelmeTra.GlobalVariables.vanepar(1).Vdescr)
            Assert.Equal("90", TelmeTra.GlobalVariables.G_percent)
            ' Group 2 has no valves after the deletion; the new row runs group 1.
            Rig.Click(rig.Form.List_per_Hour)
            Assert.Contains("08:30", rig.Form.Programm_RichTextBox.Text)
            ' No keeps the programme as it was.
            Rig.OnForm("Form4", Sub(f)
                                    DirectCast(f, TelmeTra.Form4).PROGRAM.Rows.Clear()
                                    Rig.Answer(DialogResult.No)
                                    f.Close()
                                End Sub)
            Rig.Click(rig.Form.ΣΥΝΤΑΞΗΠΡΟΓΡΑΜΜΑΤΟΣToolStripMenuItem)
            Assert.Equal("2 07:00 50 2 3;1 08:30 40 1 1", Programme(rig))
        End Using
    End Sub

    <Fact>
    Public Sub Listings_by_time_valve_and_node_use_lanes_and_percentages_and_leave_out_short_steps()
        ' Global 50 % and row 50 %: 600 s become 150 s; 30 s become 7 s and are left out. Two lanes.
        ' Group 2 has no valves, so its programme adds no rows.
        Using rig As New Rig(Ini.Replace("Gpercent = 80", "Gpercent = 50"), "Prog = 1  G 1  T 06:00  D 50  E 1  W 1    " & vbLf & "Prog = 2  G 2  T 08:00  D 50  E 1  W 1    " & vbLf & "Group = 001 M=002 P=100 S=1/10.00 2/10.00 3/0.30 1/10.00" & vbLf & "Group = 002 M=001 P=100 S=" & vbLf)
            Rig.Click(rig.Form.List_per_Hour)
            Dim rows = rig.Form.Programm_RichTextBox.Lines.Where(Function(l) l.StartsWith("  1 |")).ToList()
            ' Both lanes start after the 10 s pause; the third step takes the lane that frees first.
            Assert.Equal({"  1 | 2 |   1 |  1 |  1 |  06:00:10 | 00:02:30 |  06:02:40",
                          "  1 | 2 |   2 |  1 |  1 |  06:00:10 | 00:02:30 |  06:02:40",
                          "  1 | 2 |   1 |  1 |  1 |  06:02:50 | 00:02:30 |  06:05:20"}, rows.Select(Function(r) r.Replace("#", " ")))
            Assert.DoesNotContain(rig.Form.Programm_RichTextBox.Lines, Function(l) l.StartsWith("  2 |"))
            Rig.Click(rig.Form.List_per_Vane)
            Assert.Contains("    1   1   06:00:10   00:02:30", rig.Form.Programm_RichTextBox.Text)
            Assert.Contains("        2   06:02:50   00:02:30", rig.Form.Programm_RichTextBox.Text)
            Assert.DoesNotContain("   MV", rig.Form.Programm_RichTextBox.Text)
            Rig.Click(rig.Form.List_per_Node)
            Assert.Contains("    2   1     1    06:00:10   00:02:30", rig.Form.Programm_RichTextBox.Text)
            Assert.Contains("        3     1    06:02:50   00:02:30", rig.Form.Programm_RichTextBox.Text)
            ' Node 3 has only fillers (valve 3's step was left out) and is not listed; node 2 has
            ' three steps and one filler, for valves 3 and 4 that it has none of.
            Assert.DoesNotContain(vbLf & "    3", rig.Form.Programm_RichTextBox.Text)
            Assert.Equal(5, CType(rig.Field("Node_steps_stored"), Byte())(2))
            Assert.Equal(4, CType(rig.Field("Node_steps_stored"), Byte())(3))
        End Using
    End Sub

    <Fact>
    Public Sub Programme_reader_takes_fields_by_letter_with_defaults_and_stops_at_a_bad_line()
        Rig.Answer(DialogResult.OK)
        Using rig As New Rig(Ini, "Prog = 1  G 3  T 21:15    " & vbLf & "Group = 003 M=002 S=1/1.00" & vbLf & "Prog = 1  G x  T 05:00    " & vbLf & "Prog = 1  G 4  T 04:00    " & vbLf)
            ' D, E and W default to 100, 1 and 1; the bad group stops the reading with a message.
            Assert.Equal("3 21:15 100 1 1", Programme(rig))
            Assert.Equal(2, TelmeTra.GlobalVariables.Grouppar(3).Multi)
        End Using
    End Sub

    <Fact>
    Public Sub Time_and_valve_string_rules()
        Using rig As New Rig(Ini)
            Assert.Equal(4980, rig.Call("GetSecs", "1.23.00"))
            Assert.Equal(1380, rig.Call("GetSecs", "23"))
            Assert.Equal(83, rig.Call("GetSecs", "1:23"))
            Assert.Equal(0, rig.Call("GetSecs", ""))
            Assert.Equal(5400, rig.Call("GetSecs_hm", "1:30"))
            rig.Call("Vstring_To_array", "1/10.00  2=5.00_3 0.30")
            Assert.Equal({1, 600, 2, 300, 3, 30}, CType(rig.Field("value"), Integer()).Take(6))
            Assert.Equal(CShort(5), rig.Field("valuesize"))
        End Using
    End Sub
End Class

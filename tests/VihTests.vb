Imports System.Linq

''' <summary>
''' Drives the TXDIN402 window, FormVIH_DIN, and its table editor, FormTable, with tags of kind 1
''' whose header has model byte &amp;H3D and a CRC over bytes 0-19. RFID.TabLinV holds the table
''' points and is shared by the window, the editor and these tests, so tests set it before opening a
''' window and check it afterwards.
''' </summary>
Public Class VihTests
    ' Input 0..20 mA, linear, 21 mA error, trend on, from 4,000 to 20,000 mA.
    Private Shared ReadOnly LinearMa As Byte() = Tags.VihParams(1, &H48, 4000, 20000)

    Private Shared Sub PutVih(ByVal params() As Byte, Optional ByVal table() As Byte = Nothing, Optional ByVal log() As Byte = Nothing)
        ' Blocks 40-50 are added only when a table is given; otherwise they keep the FF fill of
        ' Tags.Put. The default log holds 4000, 12500 and 20000 thousandths.
        Dim blocks As New Dictionary(Of Integer, Byte()) From {{0, Tags.Header(&H3D, 102, 20)}, {32, params}, {768, If(log, Tags.TrendLog(4000, 12500, 20000))}}
        If table IsNot Nothing Then blocks.Add(40, table)
        Tags.Put(1, blocks)
    End Sub

    <Fact>
    Public Sub LauncherOpensTheTxdin402WindowWithItsTable()
        ' Input 0 with flags &H58 gives the 0..10 V input with a table. Each point is an output in
        ' uA and an input in thousandths of a volt, and the stop of 10000 shows as 10,000.
        PutVih(Tags.VihParams(0, &H58, 0, 10000), Tags.Table({4000, 0}, {12000, 2000}, {20000, 10000}))
        Ui.WithLauncher(Sub(f)
                         Ui.WithModal(Of FormVIH_DIN)(Sub(w)
                                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                                          Tags.TakeOut()
                                                          Assert.Equal("READ TXDIN402 OK", f.LabelRDOK.Text)
                                                          Assert.True(w.RadioButtonVolt.Checked)
                                                          Assert.True(w.RadioButtonTable.Checked)
                                                          Assert.Equal("10,000", w.TextBoxstop_vih.Text)
                                                          Assert.Equal("0..10 V_TAB / F_Low", w.DataGridView1.Rows(0).Cells(1).Value)
                                                          ' The three points come back in TabLinV in the
                                                          ' output, input order in which they are stored on
                                                          ' the tag.
                                                          Assert.Equal(New Integer(,) {{4000, 0}, {12000, 2000}, {20000, 10000}}, RFID.TabLinV)
                                                      End Sub)
                         End Sub)
    End Sub

    <Fact>
    Public Sub EditedTableAndParametersAreWrittenAndReadBack()
        PutVih(LinearMa)
        ' The editor starts from the points in TabLinV, and this tag carries no table of its own.
        RFID.TabLinV = {{4000, 0}, {20000, 10000}}
        Ui.WithWindow(Of FormVIH_DIN)(Sub(w)
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                          w.Button4.PerformClick()
                                          w.RadioButtonVolt.PerformClick()
                                          w.RadioButtonTable.PerformClick()
                                          w.TextBoxtimelog.Focus()
                                          ' 70000 does not fit in 16 bits; the word written at
                                          ' bytes 14-15 comes out as 1, as checked below.
                                          w.TextBoxtimelog.Text = "70000"
                                          w.TextBoxstart_vih.Focus()
                                          w.TextBoxstart_vih.Text = "1,000"
                                          ' Above the 10 V limit: writing brings it to the limit.
                                          w.TextBoxstop_vih.Text = "12,000"
                                          Ui.WithModal(Of FormTable)(Sub(t)
                                                                         Assert.Equal("INPUT (V)", t.DataGridView1.Columns(0).HeaderText)
                                                                         ' Grid rows hold the input first, then the output,
                                                                         ' so 2,000 V and 12,000 mA become the point {12000,
                                                                         ' 2000} between the two existing ones.
                                                                         t.DataGridView1.Rows.Insert(1, "2,000", "12,000")
                                                                         t.Button2.PerformClick()
                                                                     End Sub, AddressOf w.ButtonTable.PerformClick)
                                          w.Button3.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "WRITE OK"))
                                          Dim p = Tags.Block(32, 6)
                                          ' Byte 0 holding 0 is the volt input, as in the launcher
                                          ' test.
                                          Assert.Equal(0, CInt(p(0)))
                                          ' Bits 4-5 hold the linear or table choice: (&H48 >> 4)
                                          ' And 3 = 0 for the linear tag, and choosing the table
                                          ' gives 1, as &H58 does.
                                          Assert.Equal(1, (p(1) >> 4) And 3)
                                          Assert.Equal(1000, Tags.Word(p, 6))
                                          ' 10000 is the 10 V limit that the typed 12,000 is
                                          ' brought down to.
                                          Assert.Equal(10000, Tags.Word(p, 8))
                                          Assert.Equal(1, Tags.Word(p, 14))
                                          ' The three points, the FF fill and the CRC of bytes
                                          ' 0-41 must match blocks 40-50 byte for byte.
                                          Assert.Equal(Tags.Table({4000, 0}, {12000, 2000}, {20000, 10000}), Tags.Block(40, 11))
                                          ' Read back by the window itself.
                                          RFID.TabLinV = {{4000, 0}, {20000, 10000}}
                                          w.Button2.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                          ' Three points after the reset to two shows that the
                                          ' read took the table from the tag.
                                          Assert.Equal(3, RFID.TabLinV.GetLength(0))
                                          ' Then a tag with the high filter alone, after the low one just written.
                                          Assert.True(w.RadioButtonFiltLow.Checked)
                                          ' &H4A is &H48 with bit 1 set, the high filter, and the
                                          ' window rereads the tag without a click.
                                          PutVih(Tags.VihParams(1, &H4A, 4000, 20000))
                                          Assert.True(Ui.WaitFor(Function() w.RadioButtonFiltHig.Checked))
                                          Assert.False(w.RadioButtonFiltLow.Checked)
                                      End Sub)
    End Sub

    <Fact>
    Public Sub TableChecksRefuseBadPoints()
        Ui.Run(Sub()
                   ' conf_rtd 0 selects the volt input, so the first column is headed INPUT (V);
                   ' TabRdOnly False lets the grid be edited.
                   RFID.ConfRDvih.conf_rtd = 0
                   RFID.TabRdOnly = False
                   RFID.TabLinV = {{4000, 0}, {20000, 10000}}
                   Dim t As New FormTable()
                   t.Show()
                   Try
                       Dim grid = t.DataGridView1
                       Dim save = Function() Ui.AnswerMessageBoxes(AddressOf t.Button2.PerformClick)
                       ' With only one point left, saving is refused with a single message box
                       ' captioned by the input column header.
                       grid.Rows.RemoveAt(1)
                       Assert.Equal({"INPUT (V)"}, save())
                       grid.Rows.Insert(1, "5,000", "12,000")
                       ' The inputs now run 0, 5 and then 3 V, and saving is refused the same way.
                       grid.Rows.Insert(2, "3,000", "20,000")
                       Assert.Equal({"INPUT (V)"}, save())
                       Assert.True(t.Visible)
                       ' A refused save leaves TabLinV and the open editor as they were.
                       Assert.Equal(New Integer(,) {{4000, 0}, {20000, 10000}}, RFID.TabLinV)

                       ' A non-number in the input column and 3,500 in the output column are each
                       ' refused as the edit ends, with a box captioned by that column's header,
                       ' and the cell is emptied.
                       For Each edit In {New With {.Column = 0, .Text = "1a"}, New With {.Column = 1, .Text = "3,500"}}
                           grid.CurrentCell = grid.Rows(0).Cells(edit.Column)
                           grid.BeginEdit(True)
                           grid.EditingControl.Text = edit.Text
                           Assert.Equal({grid.Columns(edit.Column).HeaderText}, Ui.AnswerMessageBoxes(Sub() grid.EndEdit()))
                           Assert.Equal("", grid.Rows(0).Cells(edit.Column).Value)
                       Next
                   Finally
                       t.Close()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub TenthPointTypedCapsTheTableAndIsWritten()
        ' Nine points: output 4000 + 2000i uA and input 1000i, so i = 8 gives {20000, 8000}. Grid
        ' rows 0-8 hold them, and row 9 is the new-row line.
        Dim points = Enumerable.Range(0, 9).Select(Function(i) New Integer() {4000 + 2000 * i, 1000 * i}).ToList()
        PutVih(Tags.VihParams(0, &H58, 0, 10000), Tags.Table(points.ToArray()))
        Ui.WithWindow(Of FormVIH_DIN)(Sub(w)
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                          w.Button4.PerformClick()
                                          ' keep is True, so the editor is closed but not
                                          ' disposed, and the window can show the same instance
                                          ' again below.
                                          Ui.WithModal(Of FormTable)(Sub(t)
                                                                         ' Typed into the new-row line and left as Return leaves it.
                                                                         Dim grid = t.DataGridView1
                                                                         grid.CurrentCell = grid.Rows(9).Cells(0)
                                                                         grid.BeginEdit(True)
                                                                         grid.EditingControl.Text = "9,000"
                                                                         grid.EndEdit()
                                                                         ' The tenth point reaches the cap, so the grid drops
                                                                         ' its new-row line and the count stays at 10.
                                                                         Assert.True(Ui.WaitFor(Function() Not grid.AllowUserToAddRows))
                                                                         Assert.Equal(10, grid.Rows.Count)
                                                                         Assert.Equal("9,000", grid.Rows(9).Cells(0).Value)
                                                                         grid.Rows(9).Cells(1).Value = "20,000"
                                                                         t.Button2.PerformClick()
                                                                     End Sub, AddressOf w.ButtonTable.PerformClick, True)
                                          ' Opened again, the same table shows the ten points and no new-row line.
                                          Ui.WithModal(Of FormTable)(Sub(t) Assert.Equal(10, t.DataGridView1.Rows.Count), AddressOf w.ButtonTable.PerformClick)
                                          w.Button3.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "WRITE OK"))
                                          ' The typed 9,000 V with 20,000 mA makes the tenth point
                                          ' {20000, 9000}; ten points fill bytes 1-40, and byte 41
                                          ' stays FF.
                                          points.Add({20000, 9000})
                                          Assert.Equal(Tags.Table(points.ToArray()), Tags.Block(40, 11))
                                      End Sub)
    End Sub

    <Fact>
    Public Sub TrendIsChartedInTheInputUnitAndAutoScaleKeepsTheAxis()
        PutVih(LinearMa)
        Ui.WithWindow(Of FormVIH_DIN)(Sub(w)
                                          Assert.True(Ui.WaitFor(Function() w.LabelRDOK.Text = "READ OK"))
                                          Ui.DownloadWithTagOut(w)
                                          w.ButtonReadData.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.ProgressBarData.Value = w.ProgressBarData.Maximum))
                                          ' Samples are thousandths of a mA, so 4000, 12500 and
                                          ' 20000 become 4.0, 12.5 and 20.0.
                                          Assert.Equal(New Double() {4.0, 12.5, 20.0}, RFID.LogTemp)
                                          Ui.WithModal(Of FormGraficiVIH)(Sub(c)
                                                                              Dim axis = c.Chart1.ChartAreas(0).AxisY
                                                                              ' Input 1 is the mA input, so the axis is titled in
                                                                              ' mA.
                                                                              Assert.Equal("mA", axis.Title)
                                                                              c.CheckBoxScale.Checked = True
                                                                              ' With auto scale on, the axis maximum becomes 20.0
                                                                              ' and a scale break is turned on.
                                                                              Assert.Equal(20.0, axis.Maximum)
                                                                              Assert.True(axis.ScaleBreakStyle.Enabled)
                                                                          End Sub, AddressOf w.ButtonGraf.PerformClick)
                                          ' Wrapped with the end marker at sample 1: sample 0, the newest, comes last.
                                          PutVih(LinearMa, log:=Tags.WrappedLog(2550, 1))
                                          ' Button2 makes the window read the new tag, which
                                          ' brings the download button back.
                                          w.Button2.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.ButtonReadData.Visible))
                                          w.ButtonReadData.PerformClick()
                                          Assert.True(Ui.WaitFor(Function() w.ProgressBarData.Value = w.ProgressBarData.Maximum))
                                          ' This is the same wrap as in the TX401 test, but in
                                          ' thousandths: samples 2 and 2549 become 0.002 and 2.549
                                          ' at indices 0 and 2547, and sample 0 becomes 0.0 at
                                          ' index 2548.
                                          Assert.Equal({0.002, 2.549, 0.0}, {RFID.LogTemp(0), RFID.LogTemp(2547), RFID.LogTemp(2548)})
                                      End Sub)
    End Sub
End Class

''' <summary>
''' A dialog grid for editing the pairs of one integer table, chosen by ConfRDvih.conf_rtd: TabLinV,
''' TabLinI or TabLinO. Load fills the grid from that table, dividing each stored value by 1000, or
''' by 10 for the Ohm input column. Each finished cell edit is checked against a per-column range.
''' Button2 rechecks the whole grid for order, then rebuilds the chosen table with the columns
''' swapped back and the scaling reapplied. The grid is capped at ten data rows by switching
''' AllowUserToAddRows off and on, in Load, the edit and add handlers and the delete handler.
''' </summary>
Public Class FormTable
    ''' <summary>
    ''' Closes the dialog without writing anything back, so the table keeps the values it had when
    ''' the form loaded.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub

    ''' <summary>
    ''' Any failed check shows a message and exits, leaving the dialog open and the table untouched;
    ''' only a grid that passes every check reaches the write-back and Close.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' NbrPt is the index of the last data row, which is also the number of adjacent pairs to
        ' compare; the placeholder new row is counted by Rows.Count while AllowUserToAddRows is
        ' on, so it is subtracted too, e.g. 5 data rows plus placeholder gives Count 6 and NbrPt
        ' 4.
        Dim NbrPt As Integer
        If DataGridView1.AllowUserToAddRows Then
            NbrPt = DataGridView1.Rows.Count - 2
        Else
            NbrPt = DataGridView1.Rows.Count - 1
        End If
        ' A value of 0 means a single data row, which gives no pair to order.
        If NbrPt = 0 Then
            MsgBox("There must be minimum two values", vbCritical, DataGridView1.Columns(0).HeaderText)
            Exit Sub
        End If
        Dim XMin As Integer
        Dim XMax As Integer
        Dim GoIncrease As Boolean
        Try
            ' The first two input values set the direction the whole column must follow; equal
            ' neighbours pass in either direction because only a strict reversal is rejected.
            XMin = DataGridView1.Rows(0).Cells(0).Value * 1000
            XMax = DataGridView1.Rows(1).Cells(0).Value * 1000
            If XMax >= XMin Then
                GoIncrease = True
                For i As Integer = 0 To NbrPt - 1
                    XMin = DataGridView1.Rows(0 + i).Cells(0).Value * 1000
                    XMax = DataGridView1.Rows(1 + i).Cells(0).Value * 1000
                    If XMax < XMin Then
                        MsgBox("The data must be all increasing", vbCritical, DataGridView1.Columns(0).HeaderText)
                        Exit Sub
                    End If
                Next
            Else
                GoIncrease = False
                For i As Integer = 0 To NbrPt - 1
                    XMin = DataGridView1.Rows(0 + i).Cells(0).Value * 1000
                    XMax = DataGridView1.Rows(1 + i).Cells(0).Value * 1000
                    If XMin < XMax Then
                        MsgBox("The data must all be decreasing", vbCritical, DataGridView1.Columns(0).HeaderText)
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("The data is invalid", vbCritical, DataGridView1.Columns(0).HeaderText)
            Exit Sub
        End Try

        Dim YMin As Integer
        Dim YMax As Integer
        Try
            ' The output column must never go down, whichever way the input column runs.
            For i As Integer = 0 To NbrPt - 1
                YMin = DataGridView1.Rows(0 + i).Cells(1).Value * 1000
                YMax = DataGridView1.Rows(1 + i).Cells(1).Value * 1000
                If YMax < YMin Then
                    MsgBox("The data must be all increasing", vbCritical, DataGridView1.Columns(1).HeaderText)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MsgBox("The data is invalid", vbCritical, DataGridView1.Columns(1).HeaderText)
            Exit Sub
        End Try

        ' The new array has NbrPt + 1 rows, one per data row, and stores output in column 0 and
        ' input in column 1, the reverse of the grid; Load swaps them back.
        If ConfRDvih.conf_rtd = 0 Then
            TabLinV = (New Integer(NbrPt, 1) {})
            For i As Integer = 0 To NbrPt
                TabLinV(i, 0) = DataGridView1.Rows(i).Cells(1).Value * 1000
                TabLinV(i, 1) = DataGridView1.Rows(i).Cells(0).Value * 1000
            Next
        End If
        If ConfRDvih.conf_rtd = 1 Then
            TabLinI = (New Integer(NbrPt, 1) {})
            For i As Integer = 0 To NbrPt
                TabLinI(i, 0) = DataGridView1.Rows(i).Cells(1).Value * 1000
                TabLinI(i, 1) = DataGridView1.Rows(i).Cells(0).Value * 1000
            Next
        End If
        If ConfRDvih.conf_rtd = 2 Then
            TabLinO = (New Integer(NbrPt, 1) {})
            For i As Integer = 0 To NbrPt
                TabLinO(i, 0) = DataGridView1.Rows(i).Cells(1).Value * 1000
                ' Ohm inputs keep one decimal, so they are scaled by 10, e.g. 123,4 is stored as
                ' 1234, matching the "0.0" format and the division by 10 in Load.
                TabLinO(i, 1) = DataGridView1.Rows(i).Cells(0).Value * 10
            Next
        End If
        Close()
    End Sub

    Private Sub FormTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim selectedRowData As String()
        Dim inputType As Integer = 0
        Dim limit As Integer = 0

        DataGridView1.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter

        ' With AllowUserToAddRows turned on after clearing, the grid holds only the placeholder
        ' row, which the fill loop inserts in front of.
        DataGridView1.Rows.Clear()
        DataGridView1.AllowUserToAddRows = True

        DataGridView1.Columns(1).HeaderText = "OUTPUT (mA)"
        If ConfRDvih.conf_rtd = 0 Then
            inputType = 0
            ' Length counts both columns, so halving it and subtracting one gives the last row
            ' index, e.g. a 6-row table has Length 12 and limit 5.
            limit = TabLinV.Length / 2 - 1
            DataGridView1.Columns(0).HeaderText = "INPUT (V)"
        End If
        If ConfRDvih.conf_rtd = 1 Then
            inputType = 1
            limit = TabLinI.Length / 2 - 1
            DataGridView1.Columns(0).HeaderText = "INPUT (mA)"
        End If
        If ConfRDvih.conf_rtd = 2 Then
            limit = TabLinO.Length / 2 - 1
            inputType = 2
            DataGridView1.Columns(0).HeaderText = "INPUT (Ohm)"
        End If

        ' TabRdOnly locks both columns, blocks deletion and disables Button2, so the table can be
        ' viewed but not replaced.
        If TabRdOnly Then
            DataGridView1.Columns(0).ReadOnly = True
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.AllowUserToDeleteRows = False
            Button2.Enabled = False
        Else
            DataGridView1.Columns(0).ReadOnly = False
            DataGridView1.Columns(1).ReadOnly = False
            DataGridView1.AllowUserToDeleteRows = True
            Button2.Enabled = True
        End If

        For j As Integer = 0 To limit
            Select Case inputType
                Case 0
                    selectedRowData = New String() {Format(TabLinV(j, 1) / 1000, "0.000"), Format(TabLinV(j, 0) / 1000, "0.000")}
                Case 1
                    selectedRowData = New String() {Format(TabLinI(j, 1) / 1000, "0.000"), Format(TabLinI(j, 0) / 1000, "0.000")}
                Case 2
                    selectedRowData = New String() {Format(TabLinO(j, 1) / 10, "0.0"), Format(TabLinO(j, 0) / 1000, "0.000")}
            End Select
            ' Inserting at Count - 1 puts each row just above the placeholder, keeping the rows in
            ' table order.
            DataGridView1.Rows.Insert(DataGridView1.Rows.Count - 1, selectedRowData)
        Next
        ' Ten data rows plus the placeholder make 11, so the placeholder is removed to stop an
        ' eleventh row.
        If DataGridView1.Rows.Count = 11 Then
            DataGridView1.AllowUserToAddRows = False
        Else
            DataGridView1.AllowUserToAddRows = True
        End If
    End Sub

    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim val As String
        Try
            ' Mono ends the edit of the row typed in while it is still the new-row line, whose
            ' Value reads Nothing: the check runs once the grid has made it a data row.
            If DataGridView1.Rows(e.RowIndex).IsNewRow Then
                ' The deferred call repeats the whole check only if the row still exists and has
                ' become a data row.
                BeginInvoke(Sub() If e.RowIndex < DataGridView1.Rows.Count AndAlso Not DataGridView1.Rows(e.RowIndex).IsNewRow Then DataGridView1_CellValueChanged(sender, e))
                Exit Sub
            End If
            val = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            ' A dot is turned into a comma so that either can be typed as the decimal separator;
            ' the loop below then accepts only digits and commas, so a minus sign or letter clears
            ' the cell.
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(val, ".", ",")
            val = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString()
            For Each c As Char In val
                If Not Char.IsDigit(c) Then
                    If c = "," Then
                        Continue For
                    End If
                    MsgBox("Please enter numeric value.", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    Exit Sub
                End If
            Next
            If e.ColumnIndex = 0 Then
                If ConfRDvih.conf_rtd = 0 Then
                    ' Input limits depend on conf_rtd: 0 to 10 V, 0 to 20 mA, or 0 to 4000,0 Ohm,
                    ' with the Ohm value scaled by 10; e.g. typing 12,5 in V mode gives 12500,
                    ' which is above 10000, so the cell is cleared.
                    Dim value1 As Integer = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value * 1000
                    If value1 > 10000 Then
                        MsgBox("The value is greater than the limit (max 10,000 V)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                    If value1 < 0 Then
                        MsgBox("The value is less than the limit (min 0,000 V)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                End If
                If ConfRDvih.conf_rtd = 1 Then
                    Dim value1 As Integer = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value * 1000
                    If value1 > 20000 Then
                        MsgBox("The value is greater than the limit (max 20,000 mA)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                    If value1 < 0 Then
                        MsgBox("The value is less than the limit (min 0,000 mA)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                End If
                If ConfRDvih.conf_rtd = 2 Then
                    Dim value1 As Integer = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value * 10
                    If value1 > 40000 Then
                        MsgBox("The value is greater than the limit (max 4000,0 Hom)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                    If value1 < 0 Then
                        MsgBox("The value is less than the limit (min 0,0 Hom)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                    End If
                End If
            End If
            If e.ColumnIndex = 1 Then
                ' Output must lie from 4 to 20 mA; e.g. 3,9 becomes 3900, below 4000, and the cell
                ' is cleared.
                Dim value2 As Integer = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value * 1000
                If value2 > 20000 Then
                    MsgBox("The value is greater than the limit (max 20,000 mA)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                End If
                If value2 < 4000 Then
                    MsgBox("The value is less than the limit (min 4,000 mA)", vbCritical, DataGridView1.Columns(e.ColumnIndex).HeaderText)
                    DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = String.Empty
                End If
            End If
            ' This keeps the 10-point cap after an edit, once the grid has finished the edit.
            If DataGridView1.Rows.Count >= 11 Then
                BeginInvoke(Sub() DataGridView1.AllowUserToAddRows = False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the user starts a new row, while the placeholder is being turned into a data row.
    ''' </summary>
    Private Sub DataGridView1_UserAddedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs) Handles DataGridView1.UserAddedRow
        ' Once the added row brings Count to 11, the placeholder is removed so no further row can
        ' be added, after the grid has finished adding the row being typed in.
        If DataGridView1.Rows.Count < 11 Then
        Else
            BeginInvoke(Sub()
                            ' Leaving the new-row line first lets a later Load bring it back.
                            DataGridView1.CancelEdit()
                            DataGridView1.AllowUserToAddRows = False
                        End Sub)
        End If
    End Sub

    ''' <summary>
    ''' Deleting a row drops below the cap, so the placeholder is restored and another row can be
    ''' added.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        DataGridView1.AllowUserToAddRows = True
    End Sub
End Class

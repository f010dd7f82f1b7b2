' Handles the services page of a reservation form. It picks the visit fee from the fee fields and
' the patient's last completed test, and keeps a list of added service items in table1. Every
' change to that list recomputes totals through calc_tot and calc_pat_per. Two pop-up grids, dg1
' and DG5, fill ComboBox6 and ComboBox5 when a row is chosen. A print button loads a Crystal
' Reports file, points its tables at the configured database, fills three text objects and prints
' one page.
Imports ADODB
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Runtime.InteropServices
Partial Public Class reserv2
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents d2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' dg1 and DG5 act as pop-up pick lists: choosing a row copies its second cell into a combo box
    ''' and hides the grid.
    ''' </summary>
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Dg3 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents DG5 As System.Windows.Forms.DataGridView
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Rows are written by position: 0 code, 1 name, 2 price, 3 quantity, 4 line total, 5 the
    ''' running number that Button6 reads as column "index".
    ''' </summary>
    Dim table1 As New DataTable
    ''' <summary>
    ''' chk_rept chooses among these fees. yprs and yprs2 apply when RadioButton10 is checked, yprs3
    ''' and yprs4 otherwise. The second of each pair is used only for a recent, not-new repeat.
    ''' </summary>
    Dim yprs, yprs2, yprs3, yprs4 As Single

    ''' <summary>
    ''' Takes the row of the first selected cell, so with several cells selected the earliest one in
    ''' the selection wins.
    ''' </summary>
    Private Sub dg1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dg1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ComboBox6.Text = dg1.Rows(dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            dg1.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Looks up the patient's completed tests ordered by date and judges only the last one. With no
    ''' test, a last rdate more than 7 days old, or new_rep = 1, the full fee is used; otherwise the
    ''' repeat fee. Example: rdate 3 days ago and new_rep null gives yprs2 when RadioButton10 is
    ''' checked.
    ''' </summary>
    Sub chk_rept()
        Dim rs As New Recordset
        ' Val turns empty or non-numeric patient code text into 0, so the query then asks for
        ' pcode 0.
        rs.Open("select * from test_data where done = 1 " & " and pcode = " & Val(TextBox1.Text) & " order by date", db)

        If rs.RecordCount = 0 Then
            If RadioButton10.Checked = True Then
                TextBox9.Text = yprs
            Else
                TextBox9.Text = yprs3
            End If
        Else
            rs.MoveLast()


            ' The test is strictly greater, so a test exactly 7 days old still counts as recent.
            ' Example: rdate 7 days before today makes both sides equal and leads to the
            ' repeat-fee branch.
            If Today.Date > DateAdd(DateInterval.Day, 7, rs.Fields("rdate").Value) Then
                If RadioButton10.Checked = True Then
                    TextBox9.Text = yprs
                Else
                    TextBox9.Text = yprs3
                End If
            Else
                ' IIf evaluates both arms, but only the null check decides. A null new_rep becomes
                ' 0 and is treated as not new, so the repeat fee can apply.
                If IIf(IsDBNull(rs.Fields("new_rep").Value), 0, rs.Fields("new_rep").Value) = 1 Then

                    If RadioButton10.Checked = True Then
                        TextBox9.Text = yprs
                    Else
                        TextBox9.Text = yprs3
                    End If
                Else
                    If RadioButton10.Checked = True Then
                        TextBox9.Text = yprs2
                    Else
                        TextBox9.Text = yprs4
                    End If

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' RadioButton8 means the full fee with no history check, and other choices go through
    ''' chk_rept. Checking RadioButton9 also checks RadioButton8, so it ends on the full-fee path.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton7.CheckedChanged, RadioButton8.CheckedChanged, RadioButton9.CheckedChanged
        If RadioButton9.Checked = True Then RadioButton8.Checked = True
        If RadioButton10.Checked = True Then
            If RadioButton8.Checked = True Then
                TextBox9.Text = yprs
            Else
                chk_rept()
            End If
        Else
            If RadioButton8.Checked = True Then
                TextBox9.Text = yprs3
            Else
                chk_rept()
            End If
        End If

    End Sub

    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged

    End Sub
    'PAGE 3
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown, TextBox21.KeyDown, TextBox23.KeyDown
        ' Enter is turned into a Tab keystroke so the user can move through the item inputs with
        ' Enter.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB }")
    End Sub

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' Every edit of the search text calls put_combo_data.
        put_combo_data()
    End Sub

    Private Sub ComboBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox7.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB }")
    End Sub
    ''' <summary>
    ''' A nonzero selected code loads that item's price with two decimals and sets quantity to 1. A
    ''' zero selection clears both boxes.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Dim rs As New Recordset
        If ComboBox7.SelectedValue <> 0 Then
            rs.Open("select * from items where code = " & Val(ComboBox7.SelectedValue), db)
            If rs.RecordCount > 0 Then
                TextBox22.Text = Format(rs.Fields("price").Value, "0.00")
                TextBox23.Text = 1
            End If
            rs.Close()
        Else
            TextBox22.Text = ""
            TextBox23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as the selection handler, so the price is refreshed whichever of the two events
    ''' fires.
    ''' </summary>
    Private Sub ComboBox7_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedValueChanged
        Dim rs As New Recordset
        If ComboBox7.SelectedValue <> 0 Then
            rs.Open("select * from items where code = " & Val(ComboBox7.SelectedValue), db)
            If rs.RecordCount > 0 Then
                TextBox22.Text = Format(rs.Fields("price").Value, "0.00")
                TextBox23.Text = 1
            End If
            rs.Close()
        Else
            TextBox22.Text = ""
            TextBox23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other two lookups, a zero selection here leaves the quantity at 1 rather than
    ''' empty.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        Dim rs As New Recordset
        If ComboBox7.SelectedValue <> 0 Then
            rs.Open("select * from items where code = " & Val(ComboBox7.SelectedValue), db)
            If rs.RecordCount > 0 Then
                TextBox22.Text = Format(rs.Fields("price").Value, "0.00")
                TextBox23.Text = 1
            End If
            rs.Close()
        Else
            TextBox22.Text = ""
            TextBox23.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' The price follows the current item, and the quantity is reset to 1 whether or not an item is
    ''' selected.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim rs As New Recordset
        If ComboBox7.SelectedValue <> 0 Then
            rs.Open("select * from items where code = " & Val(ComboBox7.SelectedValue), db)
            If rs.RecordCount > 0 Then TextBox22.Text = Format(rs.Fields("price").Value, "0.00")
            rs.Close()
        Else
            TextBox22.Text = ""
        End If
        TextBox23.Text = 1
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' No item selected (value 0) means nothing is added.
        If ComboBox7.SelectedValue = 0 Then Exit Sub

        Dim row As DataRow = table1.NewRow()
        row(0) = ComboBox7.SelectedValue
        row(1) = ComboBox7.Text
        row(2) = TextBox22.Text
        row(3) = TextBox23.Text
        ' Line total is price times quantity, for example 12.5 and 2 give 25.00. Non-numeric text
        ' counts as 0.
        row(4) = Format(Val(TextBox22.Text) * Val(TextBox23.Text), "0.00")
        ' Button6 uses this index column to find the row to remove, so it is one above the last row's.
        row(5) = 1
        If table1.Rows.Count > 0 Then row(5) = Val(table1.Rows(table1.Rows.Count - 1)(5)) + 1
        table1.Rows.Add(row)
        ' Inputs are cleared, and setting SelectedIndex to -1 also raises the ComboBox7 change
        ' handlers for an empty selection.
        TextBox21.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
        ComboBox7.SelectedIndex = -1
        calc_tot()
        calc_pat_per()
    End Sub
    ''' <summary>
    ''' Services total plus the patient's share of the visit fee gives TextBox24. TextBox25 is that
    ''' amount less TextBox17. For example, a share of 100 and services of 25 give 125.00, and with
    ''' 20 in TextBox17 the result is 105.
    ''' </summary>
    Sub calc_tot()
        Dim s As Single
        ' Adds column 4 of every grid row. Val makes a non-numeric cell count as 0.
        For i As Integer = 0 To (Dg3.Rows.Count - 1)
            s = s + Val(Dg3.Rows(i).Cells(4).Value.ToString)
        Next
        Label34.Text = Format(s, "0.00")
        ' This reads Label34 and the patient's share (calc_pat_per), so both must be written first.
        TextBox24.Text = Format(Val(TextBox10.Text) + Val(Label34.Text), "0.00")
        TextBox25.Text = Val(TextBox24.Text) - Val(TextBox17.Text)
    End Sub
    Private Sub TextBox22_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox22.TextChanged

    End Sub

    ''' <summary>
    ''' Finds the table1 row whose index equals column 5 of the grid row holding the first selected
    ''' cell. Exit For is required because removing a row while enumerating would break the For
    ''' Each, and it also means only the first match is removed.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim row As DataRow
        For Each row In table1.Rows
            If row("index").ToString = Dg3.Rows(Dg3.SelectedCells(0).RowIndex).Cells(5).Value.ToString Then
                table1.Rows.Remove(row)
                Exit For
            End If
        Next
        calc_tot()
        calc_pat_per()

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Shows, in a message box, the string Code128 returns for a fixed input.
        MsgBox(Code128("100000", 0, False))
    End Sub

    Private Sub Dg3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dg3.CellContentClick

    End Sub

    ''' <summary>
    ''' Only edits to the quantity column recompute the line. Example: price 10 and quantity 3 set
    ''' column 4 to 30, and then the totals are recalculated.
    ''' </summary>
    Private Sub Dg3_CellValidated(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles Dg3.CellValidated
        If e.ColumnIndex = 3 Then
            Dg3.Rows(e.RowIndex).Cells(4).Value = Dg3.Rows(e.RowIndex).Cells(2).Value * Dg3.Rows(e.RowIndex).Cells(3).Value
            calc_tot()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked = True Then
            ' Without permission 14 a message is shown and the choice reverts to RadioButton2, so
            ' RadioButton3 cannot stay selected.
            If xalow(xuser_perm, 14) = False Then
                MsgBox("غير مصرح بهذا البند", , xapp)
                RadioButton3.Checked = False
                RadioButton2.Checked = True
            End If
        End If
    End Sub

    Private Sub TextBox26_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox26.KeyDown
        ' Down arrow moves focus into the DG5 list so a row can be picked with the keyboard. Enter
        ' hides the list and moves on.
        If e.KeyCode = Keys.Down Then
            DG5.Focus()
        ElseIf e.KeyCode = Keys.OemQuotes Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            DG5.Visible = False
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TextBox26_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox26.KeyPress
        ' Quote, percent and square brackets are discarded before they reach the text. These
        ' characters have special meaning inside SQL string literals and LIKE patterns.
        If e.KeyChar = "'" Or e.KeyChar = "%" Or e.KeyChar = "]" Or e.KeyChar = "[" Then e.Handled = True
    End Sub

    Private Sub TextBox26_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox26.TextChanged
        ' Each change reruns sear3.
        sear3()
    End Sub

    Private Sub DG5_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG5.CellContentClick

    End Sub

    Private Sub DG5_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG5.DoubleClick
        ' Double-click and Enter both copy the second cell of the selected row into ComboBox5.
        ComboBox5.Text = DG5.Rows(DG5.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        DG5.Visible = False
    End Sub

    Private Sub DG5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG5.KeyDown
        If e.KeyCode = Keys.Enter Then
            ComboBox5.Text = DG5.Rows(DG5.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            DG5.Visible = False
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim CR As CrystalDecisions.Shared.ConnectionInfo
        Dim crtableLogoninfos As CrystalDecisions.Shared.TableLogOnInfos
        Dim crtableLogoninfo As CrystalDecisions.Shared.TableLogOnInfo
        Dim crTables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim crtable As CrystalDecisions.CrystalReports.Engine.Table
        Dim rs1 As New Recordset
        ' print2 is emptied before every print run.
        db.Execute("delete from print2")
        rs1.Open("select * from print2", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        write_log("clinic ---1")
        Dim rep As ReportDocument
        Dim txt As TextObject
        write_log("clinic ---2 " & "---" & xC_printer)
        ' The configured printer is made the default and the code waits two seconds before the
        ' report is loaded and printed.
        SetDefaultPrinter(Trim(xC_printer))
        Threading.Thread.Sleep(2000)
        write_log("clinic ---4 ")

        rep = New ReportDocument
        ' prn2.rpt must sit in the application folder.
        rep.Load(My.Application.Info.DirectoryPath & "\prn2.rpt")
        crtableLogoninfos = New CrystalDecisions.Shared.TableLogOnInfos()
        crtableLogoninfo = New CrystalDecisions.Shared.TableLogOnInfo()
        CR = New CrystalDecisions.Shared.ConnectionInfo()

        With CR

            .DatabaseName = Trim(xsqldata)

            .UserID = "sa"

            .Password = xnet_pass

        End With
        crTables = rep.Database.Tables
        ' Connection details are applied table by table, because logon info is held on each report
        ' table; every table gets the same ConnectionInfo.
        For Each crtable In crTables
            crtableLogoninfo = crtable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = CR
            crtable.ApplyLogOnInfo(crtableLogoninfo)
        Next


        write_log("clinic ---4 ")
        ' text9, text1 and text3 must exist as text objects in the report. They receive TextBox2,
        ' the date part of d2 and ComboBox6.
        txt = rep.ReportDefinition.ReportObjects.Item("text9")
        txt.Text = TextBox2.Text

        txt = rep.ReportDefinition.ReportObjects.Item("text1")
        txt.Text = d2.Value.Date

        txt = rep.ReportDefinition.ReportObjects.Item("text3")
        txt.Text = ComboBox6.Text

        rep.Refresh()
        ' One copy, not collated, pages 1 to 1, sent to the default printer set above.
        rep.PrintToPrinter(1, False, 1, 1)

        ' This handler leaves the button disabled after printing, so it cannot print twice in a
        ' row.
        Button8.Enabled = False
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Panel1.Visible = True
    End Sub

    Private Sub TextBox27_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox27.TextChanged

    End Sub

    Private Sub TextBox27_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox27.Validated
        ' When pub_def_dr is 1, a notice is shown in onlin_wr and the count is forced back to 1.
        If pub_def_dr = 1 Then
            onlin_wr.Label1.Text = "لتفعيل (الخدمه/البند) الرجاء التواصل مع شركة مثال للحلول للاشتراك وشكراً."
            onlin_wr.ShowDialog()
            TextBox27.Text = 1
        End If


        ' Fee is TextBox28 times the count. The discount is TextBox13 percent of it, and TextBox16
        ' is the fee less the discount. Example: 150 × 2 = 300, 10 percent gives 30.00, and the
        ' net is 270.00.
        TextBox9.Text = Val(TextBox28.Text) * Val(TextBox27.Text)
        TextBox12.Text = Format(Val(TextBox9.Text) * Val(TextBox13.Text) / 100, "0.00")
        TextBox16.Text = Format(Val(TextBox9.Text) - Val(TextBox12.Text), "0.00")
        calc_pat_per()
    End Sub

    Private Sub Label37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label37.Click

    End Sub


End Class

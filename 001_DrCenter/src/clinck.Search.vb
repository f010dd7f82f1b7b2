' Drives the patient and prescription entry part of the clinck form. A patient is found by code in
' TextBox2 or by typing a name prefix into TextBox3, which opens the d1 pick list, and either path
' loads that patient's visits into dg2 through put_t_data. Drug text in TextBox6 and dosage text
' in TextBox7 are searched by sear2 into the shared D3 pick list, whose columns and position
' change with xsr_typ, and a pick fills the fields that Button1 appends to D2. Every query goes
' through the single recordset r1, which each method opens and closes itself. The flags xv and xv2
' are raised while code writes into the search boxes, so their TextChanged handlers do not start a
' new search.
Imports ADODB

Partial Public Class clinck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every lookup in the form. Each method opens it with a full SQL string and closes
    ''' it on every exit path, because an ADODB recordset cannot be opened again while it is still
    ''' open.
    ''' </summary>
    Dim r1 As Recordset
    ''' <summary>
    ''' xv suppresses the name search and xv2 the drug search while code writes into TextBox3 or
    ''' TextBox6. xdrug_way 0 searches the drugs table in db, and any other value searches stock
    ''' totals in db2. xty chooses code or exact name in sear1.
    ''' </summary>
    Dim xty, xv, xv2, xdrug_way As Short
    Dim xsav As Boolean
    ''' <summary>
    ''' xsr_typ 1 points sear2 and the D3 handlers at drug search, and 2 points them at dosage
    ''' search. An xstk_q above 0 adds a minimum summed stock to the stock query.
    ''' </summary>
    Dim xsr_typ, xstk_q As Integer

    ''' <summary>
    ''' d1 lists patients matching the typed name, dg2 the chosen patient's visits, D3 drug or
    ''' dosage matches, and D2 the drugs added by Button1.
    ''' </summary>
    Friend WithEvents dg2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents D2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents d1 As System.Windows.Forms.DataGridView
    Friend WithEvents D3 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox


    ''' <summary>
    ''' Down moves into the D3 pick list, and Enter is turned into a Tab so that Enter steps through
    ''' the fields.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown, TextBox1.KeyDown, TextBox5.KeyDown, TextBox2.KeyDown, TextBox8.KeyDown, TextBox7.KeyDown
        If e.KeyCode = Keys.Down Then
            D3.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB }")
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated


    End Sub

    Private Sub TextBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox2.Validating

        ' An empty code clears the name and returns without touching dg2.
        If TextBox2.Text = "" Then
            TextBox3.Text = ""

            Exit Sub
        End If
        ' Raised before any name is written, so that TextBox3_TextChanged does not run sear and
        ' open d1.
        xv = 1
        ' Val keeps the leading number, so 12a looks up 12 and non-numeric text looks up 0. Only a
        ' number reaches the SQL text.
        r1.Open("SELECT patient.*, gender.gname AS Expr1, company.cname, " & _
                "comp_cat.cat_name FROM patient LEFT OUTER JOIN " & _
                "company ON patient.bran = company.bran AND patient.comp = company.ccode LEFT OUTER JOIN " & _
                "comp_cat ON patient.bran = comp_cat.bran AND patient.comp_cat = comp_cat.cat_code AND " & _
                "patient.comp = comp_cat.ccode LEFT OUTER JOIN " & _
                "gender ON patient.gender = gender.gcode " & _
                " where pcode = " & Val(Me.TextBox2.Text), db)
        If r1.RecordCount = 0 Then
            MsgBox("Invalid Code", , xapp)
            TextBox3.Text = ""
            TextBox2.Text = ""
            r1.Close()
            ' Cancelling keeps focus in TextBox2. put_t_data then sees the cleared code and
            ' empties dg2.
            e.Cancel = True
            xv = 0
            put_t_data()
            Exit Sub
        End If
        Me.TextBox3.Text = r1("pname").Value
        Me.TextBox5.Text = r1("age").Value
        ' Expr1 is the gender name from the joined gender table. A patient without a match gives
        ' null, which is shown as empty.
        ComboBox1.Text = Trim(IIf(IsDBNull(r1("expr1").Value), "", r1("expr1").Value))
        r1.Close()
        xv = 0
        put_t_data()

    End Sub
    ''' <summary>
    ''' Fills dg2 with one row per p_data row for the code in TextBox2, in the order returned.
    ''' TextBox4 is cleared whenever the query runs.
    ''' </summary>
    Sub put_t_data()
        Dim i As Integer


        If TextBox2.Text = "" Then
            dg2.Rows.Clear()



            Exit Sub
        End If
        r1.Open("select * from p_data where pcode =" & Val(TextBox2.Text), db)
        If r1.RecordCount = 0 Then
            dg2.Rows.Clear()

            TextBox4.Text = ""
            r1.Close()
            Exit Sub
        End If

        ' i tracks the row just added, which holds only because dg2 is cleared before the loop.
        i = 0
        dg2.Rows.Clear()
        Do While Not r1.EOF
            dg2.Rows.Add()
            dg2.Rows(i).Cells(0).Value = Format(r1.Fields("date").Value, "yyyy/MM/dd")
            dg2.Rows(i).Cells(1).Value = r1.Fields("ser_").Value
            ' The visit's reservation serial; a null value shows as 0.
            dg2.Rows(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("r_ser").Value), 0, r1.Fields("r_ser").Value)
            i = i + 1
            r1.MoveNext()
        Loop
        TextBox4.Text = ""
        r1.Close()

    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Down Then
            d1.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB }")
        End If
    End Sub

    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        ' xv is 1 only while a code lookup or a pick in d1 writes the name. Typing always searches.
        If xv = 0 Then
            sear()

        End If

    End Sub
    ''' <summary>
    ''' Lists patients whose name starts with the text in TextBox3 and selects the first row, so
    ''' that Enter or a click can pick it. Empty text or no match hides d1.
    ''' </summary>
    Sub sear()
        Dim i As Integer
        Dim xdoc As String
        If TextBox3.Text = "" Then
            xdoc = ""
            d1.Rows.Clear()
            d1.Visible = False
            Exit Sub
        End If
        ' Quotes are doubled for the SQL literal, so O'Ne becomes like 'O''Ne%', a prefix match.
        xdoc = " Where pname like '" & Replace(TextBox3.Text, "'", "''") & "%'"

        r1.Open("select * from patient " & xdoc, db)
        If r1.RecordCount = 0 Then
            d1.Rows.Clear()
            d1.Visible = False
            r1.Close()
            Exit Sub
        End If
        i = 0
        d1.Rows.Clear()
        Do While Not r1.EOF
            d1.Rows.Add()
            d1.Rows(i).Cells(1).Value = r1.Fields("pcode").Value
            d1.Rows(i).Cells(0).Value = r1.Fields("pname").Value
            d1.Rows(i).Cells(2).Value = r1.Fields("age").Value

            i = i + 1
            r1.MoveNext()
        Loop

        d1.CurrentCell = d1.Item(0, 0)
        d1.Visible = True

        r1.Close()

    End Sub

    Private Sub d1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles d1.CellContentClick

    End Sub

    Private Sub d1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles d1.Click
        ' d1 columns are 0 name, 1 code, 2 age. The guard keeps the name written into TextBox3
        ' from rerunning sear, which would refill d1 and move the selection to its first row.
        xv = 1
        TextBox3.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
        TextBox2.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
        TextBox5.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(2).Value.ToString
        xv = 0

        d1.Visible = False
        ' put_t_data reads the code just written to TextBox2 to load the visit list for the picked
        ' patient.
        put_t_data()
        TextBox4.Focus()
    End Sub
    Private Sub d1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles d1.KeyDown
        ' Enter does the same as a click, using the row of the first selected cell.
        If e.KeyCode = Keys.Enter Then
            xv = 1
            TextBox3.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
            TextBox2.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            TextBox5.Text = d1.Rows(d1.SelectedCells(0).RowIndex).Cells(2).Value.ToString
            xv = 0

            d1.Visible = False
            put_t_data()
            TextBox4.Focus()
        End If
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated


    End Sub
    ''' <summary>
    ''' Loads one patient into the code, name and age boxes: by the code in TextBox1 when xty is 0,
    ''' otherwise by the exact name in TextBox3. If several rows match, only the first is used.
    ''' </summary>
    Sub sear1()
        Dim xdoc As String
        If xty = 0 Then
            xdoc = " Where pcode = " & Val(TextBox1.Text)
        Else
            xdoc = " Where pname = '" & Replace(TextBox3.Text, "'", "''") & "'"
        End If

        r1.Open("SELECT patient.*, gender.gname AS Expr1, company.cname, " & _
                "comp_cat.cat_name FROM patient LEFT OUTER JOIN " & _
                "company ON patient.comp = company.ccode LEFT OUTER JOIN " & _
                "comp_cat ON patient.comp_cat = comp_cat.cat_code AND " & _
                "patient.comp = comp_cat.ccode LEFT OUTER JOIN " & _
                "gender ON patient.gender = gender.gcode " & xdoc, db)
        If r1.RecordCount = 0 Then
            MsgBox("Patients not present")
            TextBox2.Text = ""
            TextBox4.Text = ""
            TextBox3.Text = ""
            r1.Close()
            Exit Sub
        End If

        ' xv is not raised here, so while it is 0 the name written below runs sear and fills d1
        ' with matching names.
        TextBox2.Text = r1("pcode").Value
        TextBox3.Text = Trim(r1("pname").Value)
        TextBox5.Text = Trim(r1("age").Value)

        r1.Close()
        TextBox4.Focus()
    End Sub
    Private Sub TextBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.GotFocus
        ' Moving on to the age box closes any open patient pick list.
        d1.Visible = False
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Enter
        SetKbLayout(LANG_EN_US)
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Down Then
            D3.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB }")
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        ' Only typing starts a search, because picks from D3 raise xv2 first. Typing always
        ' switches D3 back to drug mode.
        If xv2 = 0 Then
            xsr_typ = 1
            sear2()
        End If
    End Sub
    ''' <summary>
    ''' Fills D3 from TextBox6 for drugs when xsr_typ is 1, or from TextBox7 for dosages when it is
    ''' 2. Each mode sets its own column layout and position and selects the first visible cell.
    ''' Empty text or no match hides D3 without leaving r1 open.
    ''' </summary>
    Sub sear2()
        Dim i As Integer
        Dim xdoc, xstr, xname As String
        If xsr_typ = 1 Then
            If TextBox6.Text = "" Then
                xdoc = ""
                D3.Rows.Clear()
                D3.Visible = False

                Exit Sub

            Else
                ' RadioButton8 matches the drug name from its start. Otherwise the text may occur
                ' anywhere in the indication.
                If RadioButton8.Checked Then
                    If xdrug_way = 0 Then ' by drug name
                        xdoc = " Where drg_name like '" & Replace(TextBox6.Text, "'", "''") & "%'"
                    Else
                        ' The stock query filters after GROUP BY, so its condition goes into
                        ' HAVING, on columns that are grouped.
                        xdoc = " having itemname like '" & Replace(TextBox6.Text, "'", "''") & "%'"
                    End If
                Else
                    If xdrug_way = 0 Then
                        xdoc = " Where Diagnosise like '%" & Replace(TextBox6.Text, "'", "''") & "%'"
                    Else
                        xdoc = " having Diagnosise like '%" & Replace(TextBox6.Text, "'", "''") & "%'"
                    End If
                End If


            End If
            If xdrug_way = 0 Then
                r1.Open("select * from drugs " & xdoc, db)
            Else
                If xstk_q > 0 Then
                    ' With xstk_q 5 and text ab, the tail reads having itemname like 'ab%' and
                    ' Sum(stk.quan) >= 5. Items whose total stock is below 5, or that have no stk
                    ' rows, are left out.
                    xstr = " and  Sum(stk.quan) >= " & xstk_q
                Else
                    xstr = ""

                End If

                ' nitemcode is aliased as drg_code and itemname as drg_name, so the loop below
                ' reads both sources with the same field names.
                r1.Open("SELECT stk.itemcode,items.strips,items.nitemcode as drg_code,items.Concentration,items.Form,items.Diagnosise,items.Dose,items.[Type],items.[Group],items.Instructions,stk.vencode, " & _
                        "Sum(stk.quan) AS x1, Sum(isnull(stk.quan1,0)) AS x2, Items.itemname as drg_name, Items.strips FROM stk RIGHT OUTER JOIN " & _
                      "Items ON stk.itemcode = Items.itemcode AND stk.vencode = Items.vencode GROUP BY stk.itemcode, stk.vencode, Items.itemname, " & _
                      "Items.strips,items.nitemcode,items.Concentration,items.Form,items.Diagnosise,items.Dose,items.Type,items.[Group],items.Instructions  " & xdoc & xstr, db2)

            End If
            ' Drug layout: name, hidden code, hidden dose, indication and stock, with the list
            ' placed at 110,64.
            D3.Columns(0).Width = 250
            D3.Columns(1).Width = 5
            D3.Columns(2).Width = 5
            D3.Columns(3).Width = 250
            D3.Columns(4).Width = 50
            D3.Columns(1).Visible = False
            D3.Columns(2).Visible = False
            D3.Columns(0).Visible = True
            D3.Columns(3).Visible = True
            D3.Columns(4).Visible = True
            D3.Location = New System.Drawing.Point(110, 64)

            If r1.RecordCount = 0 Then
                D3.Rows.Clear()
                D3.Visible = False
                r1.Close()
                Exit Sub
            End If
            i = 0
            D3.Rows.Clear()
            Do While Not r1.EOF
                D3.Rows.Add()
                ' Column 1 holds the code that a pick copies to TextBox9, and column 2 holds the
                ' dose that Enter copies to TextBox7.
                D3.Rows(i).Cells(1).Value = r1.Fields("drg_code").Value
                D3.Rows(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("dose").Value), "", r1.Fields("dose").Value)
                D3.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("diagnosise").Value), "", r1.Fields("diagnosise").Value)
                ' Name, concentration and form are joined by " - ", skipping empty parts. X, 10 mg
                ' and Tab give X - 10 mg - Tab, and X with no form gives X - 10 mg.
                xname = r1("drg_name").Value
                If IIf(IsDBNull(r1.Fields("Concentration").Value), "", r1.Fields("Concentration").Value) <> "" Then
                    xname = xname & " - " & r1.Fields("Concentration").Value
                End If
                If IIf(IsDBNull(r1.Fields("Form").Value), "", r1.Fields("Form").Value) <> "" Then
                    xname = xname & " - " & r1.Fields("form").Value
                End If
                D3.Rows(i).Cells(0).Value = xname
                If xdrug_way = 1 Then
                    D3.Columns(4).Visible = False
                    ' Summed stock x1 from the stock query. It is null for an item with no stk
                    ' rows and is then shown as empty.
                    D3.Rows(i).Cells(4).Value = IIf(IsDBNull(r1.Fields("x1").Value), "", (r1.Fields("x1").Value))
                Else
                    D3.Columns(4).Visible = False
                End If
                i = i + 1

                r1.MoveNext()

            Loop
            ' Column 0 is visible in this layout, so its first cell can be made current.
            D3.CurrentCell = D3.Item(0, 0)
            D3.Visible = True
            r1.Close()

        ElseIf xsr_typ = 2 Then
            ' Dosage layout: only the name column shows, the code sits hidden in column 0, and the
            ' list is placed at 650,64.
            D3.Columns(0).Width = 5
            D3.Columns(1).Width = 400
            D3.Columns(2).Width = 5
            D3.Columns(3).Width = 5
            D3.Columns(4).Width = 5
            D3.Columns(0).Visible = False
            D3.Columns(1).Visible = True
            D3.Columns(2).Visible = False
            D3.Columns(3).Visible = False
            D3.Columns(4).Visible = False
            D3.Location = New System.Drawing.Point(650, 64)
            If TextBox7.Text = "" Then
                xdoc = ""
                D3.Rows.Clear()
                D3.Visible = False
                Exit Sub
            End If
            ' Contains match on the dosage name, with quotes doubled.
            xdoc = " Where name like '%" & Replace(TextBox7.Text, "'", "''") & "%'"
            r1.Open("select * from dosage " & xdoc, db)
            If r1.RecordCount = 0 Then
                D3.Rows.Clear()

                D3.Visible = False
                r1.Close()
                Exit Sub

            End If

            i = 0
            D3.Rows.Clear()

            Do While Not r1.EOF

                D3.Rows.Add()
                D3.Rows(i).Cells(0).Value = r1.Fields("code").Value
                D3.Rows(i).Cells(1).Value = IIf(IsDBNull(r1.Fields("name").Value), "", r1.Fields("name").Value)
                i = i + 1
                r1.MoveNext()
            Loop

            ' Starts at column 1 because column 0 is hidden, and a DataGridView cannot make a
            ' hidden cell current.
            D3.CurrentCell = D3.Item(1, 0)
            D3.Visible = True
            r1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Switching between search by name and by indication searches the drug text again.
    ''' </summary>
    Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged, RadioButton6.CheckedChanged
        ' CheckedChanged fires both for the button being cleared and for the one being checked.
        ' Only the checked one reruns the search, so each switch searches once.
        If sender.Checked Then
            xsr_typ = 1
            sear2()
        End If
    End Sub
    Private Sub D3_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles D3.CellContentClick

    End Sub

    Private Sub D3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles D3.Click

        ' Drug pick: the shown name goes to TextBox6 and the hidden code to TextBox9, which
        ' Button1 requires. xv2 keeps sear2 from running on the write.
        If xsr_typ = 1 Then
            xv2 = 1
            TextBox6.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
            TextBox9.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            xv2 = 0
            D3.Visible = False
            TextBox4.Focus()
        ElseIf xsr_typ = 2 Then
            xv2 = 1
            TextBox7.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
            xv2 = 0
            D3.Visible = False

            TextBox4.Focus()

        End If

    End Sub

    Private Sub D3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles D3.KeyDown
        If e.KeyCode = Keys.Enter Then
            If xsr_typ = 1 Then
                xv2 = 1
                TextBox6.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                ' Unlike a click, Enter also copies the drug's dose from column 2 into TextBox7.
                TextBox7.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(2).Value.ToString
                TextBox9.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                xv2 = 0
                D3.Visible = False
                TextBox4.Focus()
            ElseIf xsr_typ = 2 Then
                xv2 = 1
                TextBox7.Text = D3.Rows(D3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                xv2 = 0
                D3.Visible = False

                TextBox4.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Appends the picked drug to D2 as name, dosage, TextBox8 value and code. An empty code or a
    ''' code already listed is refused.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox9.Text = "" Then
            MsgBox("enter the drug", , xapp)
            Exit Sub
        End If
        Dim i, j As Short
        For i = 0 To D2.RowCount - 1
            ' Codes compare as numbers through Val, so 12 and 012 count as the same drug.
            If Val(TextBox9.Text) = Val(D2.Rows(i).Cells(3).Value) Then
                MsgBox("Repeted Drug")
                Exit Sub
            End If
        Next
        D2.Rows.Add()
        j = D2.RowCount - 1

        D2.Rows(j).Cells(1).Value = TextBox7.Text
        D2.Rows(j).Cells(0).Value = TextBox6.Text
        D2.Rows(j).Cells(2).Value = TextBox8.Text
        D2.Rows(j).Cells(3).Value = TextBox9.Text
        D2.Rows(j).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Clearing TextBox6 runs its TextChanged handler, which calls sear2 with empty text and
        ' only hides D3.
        TextBox7.Text = ""
        TextBox6.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        xsav = False

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        save_data()

    End Sub


End Class

' Records a clinic visit and its prescribed drugs, reloads saved visits, prints the prescription
' and opens the related test, session and picture screens for the current patient. save_data
' writes the visit row to p_data, updates the test_data row whose serial is in xr_ser, then
' replaces the visit's d_data rows with the rows of D2. Double-clicking a row of dg2 loads a saved
' visit, and Button5 prepares a new one. The recordset r2 is shared, so each Open must be matched
' by a Close before the next Open. xnew and xsav carry the new-visit and saved state between the
' handlers.
Imports System.Drawing.Printing
Imports ADODB
Imports System.IO
Imports Tmkfun

Partial Public Class clinck
    Inherits System.Windows.Forms.Form

    Friend WithEvents Date1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' One recordset reused by every handler in turn. Opening it while it is still open fails,
    ''' which is why each block below closes it before the next query.
    ''' </summary>
    Dim r2 As New Recordset
    Dim r3 As New Recordset
    Dim xopen, xload As Short
    Dim xnew As Boolean
    Dim r_print As Recordset
    ''' <summary>
    ''' Serial of the test_data row this visit belongs to. It comes from column 2 of the selected
    ''' dg2 row, is reset to 0 for a new visit, and is used both to update that row and to print its
    ''' barcode.
    ''' </summary>
    Dim xr_ser As Integer
    ''' <summary>
    ''' Leaves xsav True only after every write has run. An early exit on a missing patient code or
    ''' doctor sets it False, which is what Button3 checks before printing.
    ''' </summary>
    Public Sub save_data()
        Dim I As Short
        Dim xper As Single
        If TextBox2.Text = "" Then
            MsgBox("من  فضلك اختار المريض")
            xsav = False
            Exit Sub
        End If
        If ComboBox2.Text = "" Then
            MsgBox("من فضلك حدد الطبيب")
            xsav = False
            Exit Sub
        End If
        If xnew Then
            ' The serial is computed again at save time instead of trusting the number Button5
            ' showed, so it reflects visits saved since then.
            r2.Open("select max(ser_) as ls from p_data", db)
            If r2.RecordCount = 0 Then
                TextBox1.Text = 1
            Else
                ' MAX over an empty table gives a single NULL, which is taken as 0, so the first
                ' visit gets 1. If the largest ser_ is 41, the new visit gets 42.
                TextBox1.Text = IIf(IsDBNull(r2.Fields("ls").Value), 0, r2.Fields("ls").Value) + 1
            End If
            r2.Close()
            r2.Open("select * from p_data", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            r2.Addnew()
        Else
            r2.Open("select * from p_data where ser_ = " & Val(TextBox1.Text), db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        ' For an existing visit this writes back the same ser_ the row was selected by.
        r2.Fields("ser_").Value = Val(TextBox1.Text)
        r2.Fields("pcode").Value = Val(TextBox2.Text)
        r2.Fields("date").Value = Date1.Value.Date
        r2.Fields("diag").Value = TextBox4.Text
        r2.Fields("drcode").Value = ComboBox2.SelectedValue
        r2.Fields("r_ser").Value = xr_ser

        r2.Update()
        r2.Close()
        Dim cmd As New Command
        cmd.ActiveConnection = db
        ' Exactly one of done and hng becomes 1. An unchecked CheckBox2 gives done = 1, hng = 0,
        ' and a checked one gives done = 0, hng = 1. tdate is passed as a parameter from the full
        ' Date1 value, time included, while p_data stores only the date.
        cmd.CommandText = "Update test_data set done = " & IIf(CheckBox2.Checked = False, 1, 0) & ", hng = " & IIf(CheckBox2.Checked = False, 0, 1) & " , tdate = ? where serial = " & xr_ser
        cmd.Parameters.Append(cmd.CreateParameter("tdate", DataTypeEnum.adDBTimeStamp, ParameterDirectionEnum.adParamInput, 0, Date1.Value))
        cmd.Execute()

        ' Doctor code, the doctor's pers value and the visit serial are written to the test row
        ' only when the visit is created. Later edits that change the doctor leave these test_data
        ' fields as they were.
        If xnew Then
            r2.Open("select * from dr_data where drcode = " & ComboBox2.SelectedValue, db)
            ' A NULL pers counts as 0.
            xper = IIf(IsDBNull(r2.Fields("pers").Value), 0, r2.Fields("pers").Value)
            r2.Close()
            db.Execute("Update test_data set  drcode = " & ComboBox2.SelectedValue & ",dr_pers=" & xper & ",p_d_serial=" & Val(TextBox1.Text) & " where serial = " & xr_ser)
        End If

        ' The drug list is replaced as a whole. Deleting every existing row first means that rows
        ' removed from D2 with Button2 also disappear from the table.
        db.Execute("delete  from d_data where ser_ = " & Val(TextBox1.Text))
        r2.Open("select * from d_data", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' D2's rows are 0-based while the loop is 1-based, hence I - 1. Column 3 holds the drug
        ' code, 1 the dose and 2 the duration. In ADO, each Addnew saves the previous pending row,
        ' and the Update after the loop saves the last one.
        For I = 1 To D2.RowCount
            r2.Addnew()
            r2.Fields("ser_").Value = Val(TextBox1.Text)
            r2.Fields("d_code").Value = D2.Rows(I - 1).Cells(3).Value
            r2.Fields("dos").Value = D2.Rows(I - 1).Cells(1).Value.ToString
            r2.Fields("dur").Value = D2.Rows(I - 1).Cells(2).Value.ToString
        Next I
        r2.Update()
        r2.Close()
        xnew = False
        xsav = True
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        ' The search runs with xsr_typ 2 only while xv2 is 0.
        If xv2 = 0 Then
            xsr_typ = 2
            sear2()
        End If
    End Sub

    Private Sub dg2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.CellContentClick

    End Sub

    ''' <summary>
    ''' Loads the visit whose serial is in column 1 of the row holding the first selected cell,
    ''' together with the patient's name and age and the doctor's name from joins.
    ''' </summary>
    Private Sub dg2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dg2.DoubleClick
        Dim r12 As Recordset
        Dim J As Integer
        If dg2.RowCount = 0 Then
            Exit Sub
        End If
        r2.Open("select p_data.*, patient.pname , patient.age,dr_data.drname  FROM p_data LEFT OUTER JOIN dr_data ON p_data.drcode = dr_data.drcode LEFT OUTER JOIN patient ON p_data.pcode = patient.pcode where ser_ = " & Val(dg2.Rows(dg2.SelectedCells.Item(0).RowIndex).Cells(1).Value.ToString), db)

        xr_ser = Val(dg2.Rows(dg2.SelectedCells.Item(0).RowIndex).Cells(2).Value.ToString)
        TextBox1.Text = r2.Fields("ser_").Value
        TextBox2.Text = r2.Fields("pcode").Value
        TextBox3.Text = r2.Fields("pname").Value
        TextBox5.Text = r2.Fields("age").Value
        ' Setting TextBox4 raises its TextChanged handler, which clears xsav. The xsav = True at
        ' the end of this method has to come after these assignments, or a freshly loaded visit
        ' would count as unsaved.
        TextBox4.Text = r2.Fields("diag").Value
        Date1.Value = r2.Fields("date").Value
        ' A visit with no matching doctor leaves the combo text empty.
        ComboBox2.Text = IIf(IsDBNull(r2.Fields("drname").Value), "", r2.Fields("drname").Value)
        r12 = New Recordset
        r2.Close()
        r2.Open("SELECT d_data.*, drugs.drg_name  FROM d_data LEFT OUTER JOIN drugs ON d_data.d_code = drugs.drg_code  where ser_ = " & Val(dg2.Rows(dg2.SelectedCells.Item(0).RowIndex).Cells(1).Value.ToString), db)
        J = 0
        D2.Rows.Clear()
        While Not r2.EOF
            D2.Rows.Add()
            D2.Rows(J).Cells(3).Value = r2.Fields("d_code").Value
            ' When xdrug_way is 1, each drug name is looked up by code in items on db2, and a code
            ' with no match leaves column 0 empty. Otherwise the name comes from the drugs join.
            If xdrug_way = 1 Then
                r12.Open("select * from items where nitemcode = " & r2.Fields("d_code").Value, db2)
                If r12.RecordCount > 0 Then D2.Rows(J).Cells(0).Value = r12.Fields("itemname").Value
                r12.Close()
            Else
                D2.Rows(J).Cells(0).Value = r2.Fields("drg_name").Value
            End If
            D2.Rows(J).Cells(1).Value = r2.Fields("dos").Value
            D2.Rows(J).Cells(2).Value = r2.Fields("dur").Value
            J += 1
            r2.MoveNext()
        End While
        r2.Close()
        ' A loaded visit is treated as an existing, saved one, so saving updates it in place and
        ' the buttons that require a saved visit work.
        xnew = False
        xsav = True

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        xsav = False
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        TextBox4.Text = ""
        D2.Rows.Clear()
        xnew = True
        ' Clearing xr_ser detaches the new visit from any test row loaded before.
        xr_ser = 0
        Date1.Value = Now
        ' The serial shown here is only a preview. save_data recomputes it when the visit is
        ' saved.
        r2.Open("select max(ser_) as ls from p_data", db)
        If r2.RecordCount = 0 Then
            TextBox1.Text = 1
        Else
            TextBox1.Text = IIf(IsDBNull(r2.Fields("ls").Value), 0, r2.Fields("ls").Value) + 1
        End If
        r2.Close()
        TextBox4.Focus()
    End Sub

    Private Sub TextBox3_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox3.Validating
        ' An emptied patient name also clears the patient code and age, so save_data will refuse
        ' to save without a patient.
        If TextBox3.Text = "" Then
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox5.Text = ""
        End If
        ' A non-empty name triggers the search with xty 1, followed by put_t_data, but only while
        ' d1 is hidden.
        If d1.Visible = False And TextBox3.Text <> "" Then
            xty = 1
            sear1()
            put_t_data()
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' The skin test form receives the visit serial, so it needs a saved visit. xnew is False
        ' only after a save or a load.
        If xnew Then
            MsgBox("Please save clinic visit first")
            Exit Sub
        End If
        If xalow(xuser_perm, 51) Then
            skin_test.xser = Val(TextBox1.Text)
            skin_test.xpcode = Val(TextBox2.Text)
            skin_test.xdate = Date1.Value.Date
            skin_test.MdiParent = MDIParent1
            skin_test.Show()
            skin_test.BringToFront()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If xnew Then
            MsgBox("Please save clinic visit first")
            Exit Sub
        End If
        ' Same flow as Button7, passing the visit serial, patient code and date to the blood form
        ' under a different permission number.
        If xalow(xuser_perm, 46) Then
            blood.xser = Val(TextBox1.Text)
            blood.xpcode = Val(TextBox2.Text)
            blood.xdate = Date1.Value.Date
            blood.MdiParent = MDIParent1
            blood.Show()
            blood.BringToFront()
        Else
            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim I As Short
        ' xsav is cleared first, so only a save that runs to the end leaves it True and allows
        ' printing.
        xsav = False
        save_data()
        If xsav = False Then
            Exit Sub
        End If
        ' A visit with no drug rows is saved but not printed.
        If D2.RowCount = 0 Then
            Exit Sub
        End If
        ' print2 is emptied and refilled with the name, dose and duration of every D2 row. Both
        ' print routes below read the prescription from it.
        db.Execute("delete from print2")
        r_print.Open("select * from print2", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        write_log("clinic ---1")
        For I = 0 To D2.RowCount - 1
            r_print.Addnew()
            r_print.Fields("f1").Value = D2.Rows(I).Cells(0).Value
            r_print.Fields("f2").Value = D2.Rows(I).Cells(1).Value
            r_print.Fields("f3").Value = D2.Rows(I).Cells(2).Value
            write_log("clinic ---2 ---" & I)
        Next I
        r_print.Update()
        r_print.Close()

        write_log("clinic ---2 ---" & xC_printer)
        ' The default printer is switched before either print route runs.
        SetDefaultPrinter(Trim(xC_printer))
        ' With CheckBox1 checked, the header values and a Code128 barcode of xr_ser go to frm_prn.
        ' Otherwise the Crystal report prn1.rpt in the application folder is printed directly.
        If CheckBox1.Checked Then
            frm_prn.xvar1 = TextBox3.Text
            frm_prn.xvar2 = Date1.Value.Date
            frm_prn.xvar3 = TextBox5.Text
            frm_prn.xvar4 = ComboBox2.Text
            frm_prn.xvar5 = TextBox2.Text
            frm_prn.xvar6 = Code128(xr_ser, 0, False)
            frm_prn.xtype = 1
            frm_prn.Show()
            write_log("clinic ---3 ")
        Else
            Threading.Thread.Sleep(2000)
            write_log("clinic ---4 ")
            Dim repo As New CrystalDecisions.CrystalReports.Engine.ReportDocument()

            repo.Load(My.Application.Info.DirectoryPath & "\prn1.rpt")
            Dim logoninfos As New CrystalDecisions.Shared.TableLogOnInfos()
            Dim logoninfo As New CrystalDecisions.Shared.TableLogOnInfo()
            Dim connectioninfo As New CrystalDecisions.Shared.ConnectionInfo()
            With connectioninfo
                .DatabaseName = Trim(xsqldata)
                .UserID = "sa"
                .Password = xnet_pass
            End With
            Dim table As CrystalDecisions.CrystalReports.Engine.Table
            Dim tables As CrystalDecisions.CrystalReports.Engine.Tables
            tables = repo.Database.Tables
            ' Every table in the report receives the same database name and credentials before it
            ' is refreshed.
            For Each table In tables
                logoninfo = table.LogOnInfo
                logoninfo.ConnectionInfo = connectioninfo
                table.ApplyLogOnInfo(logoninfo)
            Next table
            write_log("clinic ---4 ")
            Dim txt As CrystalDecisions.CrystalReports.Engine.TextObject

            txt = CType(repo.ReportDefinition.ReportObjects("text9"), CrystalDecisions.CrystalReports.Engine.TextObject)
            txt.Text = TextBox3.Text
            txt = CType(repo.ReportDefinition.ReportObjects("text1"), CrystalDecisions.CrystalReports.Engine.TextObject)
            txt.Text = Date1.Value.Date
            txt = CType(repo.ReportDefinition.ReportObjects("text2"), CrystalDecisions.CrystalReports.Engine.TextObject)
            txt.Text = TextBox5.Text
            txt = CType(repo.ReportDefinition.ReportObjects("text3"), CrystalDecisions.CrystalReports.Engine.TextObject)
            txt.Text = ComboBox2.Text
            write_log("clinic ---5 ")
            txt = CType(repo.ReportDefinition.ReportObjects("text10"), CrystalDecisions.CrystalReports.Engine.TextObject)
            txt.Text = TextBox2.Text
            txt = CType(repo.ReportDefinition.ReportObjects("text11"), CrystalDecisions.CrystalReports.Engine.TextObject)
            ' The test serial wrapped in asterisks, for example *42*.
            txt.Text = "*" & Trim(xr_ser) & "*"
            write_log("clinic ---6 ")

            repo.Refresh()
            ' Prints one copy, uncollated, from page 1 to page 1.
            repo.PrintToPrinter(1, 0, 1, 1)
        End If


    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.Close()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If TextBox2.Text = "" Then
            MsgBox("Please ... Select patient")
        Else
            subcutrep.MdiParent = MDIParent1
            subcutrep.Show()
            subcutrep.put_data()
            subcutrep.BringToFront()
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim xfile, todir As String
        If xnew Then
            MsgBox("Please save clinic visit first")
            Exit Sub
        End If
        OpenFileDialog1.Title = "Select Picture File"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName <> "" Then
            ' Each visit's pictures go into a folder under the application directory named after
            ' the visit serial. Str gives " 42" for "42", and Trim removes the leading space.
            todir = My.Application.Info.DirectoryPath & "\" & Trim(Str(TextBox1.Text))
            If Not Directory.Exists(todir) Then
                Directory.CreateDirectory(todir)
            End If
            xfile = todir & "\" & GetFileName(OpenFileDialog1.FileName)
            ' A file with the same name already in the folder is overwritten.
            My.Computer.FileSystem.CopyFile(OpenFileDialog1.FileName, xfile, True)
        End If

    End Sub
    ''' <summary>
    ''' Returns the text after the last backslash or slash (the file dialog gives slashes under Mono);
    ''' a path with neither comes back whole, since LastIndexOfAny gives -1 and the substring starts at 0.
    ''' </summary>
    Public Function GetFileName(ByVal filepath As String) As String
        'C:\myfile.txt --> myfile.txt
        Dim xBeginLoc As Integer
        Dim xEndPos As Integer
        xBeginLoc = filepath.LastIndexOfAny({"\"c, "/"c})
        xEndPos = filepath.Length
        Return filepath.Substring(xBeginLoc + 1, xEndPos - xBeginLoc - 1)

    End Function
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim todir As String
        ' The folder path is built exactly as in Button11, so it finds the pictures copied there.
        todir = My.Application.Info.DirectoryPath & "\" & Trim(Str(TextBox1.Text))
        If Not Directory.Exists(todir) Then
            MsgBox("There is No Data")
            Exit Sub
        End If
        ' The path is quoted so that folder names containing spaces reach explorer as one
        ' argument.
        Process.Start("explorer.exe", """" & todir & """")
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If D2.Rows.Count > 0 Then
            ' Removes the row holding the current cell and marks the visit unsaved. The database
            ' still holds the row until the next save replaces the list.
            D2.Rows.RemoveAt(D2.CurrentRow.Index)
            xsav = False
        End If
    End Sub


    Private Sub D2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles D2.CellContentClick

    End Sub

    Private Sub D2_CellPainting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles D2.CellPainting
        ' Text in column 1, the dose, is drawn right to left within the cell bounds.
        If e.ColumnIndex = 1 Then
            TextRenderer.DrawText(e.Graphics, _
                                  e.FormattedValue.ToString, _
                                  e.CellStyle.Font, _
                                  e.CellBounds, _
                                  e.CellStyle.ForeColor, _
                                  TextFormatFlags.RightToLeft)
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If TextBox2.Text = "" Then
            MsgBox("Please ... Select patient")
        Else
            sublingrep.MdiParent = MDIParent1
            sublingrep.Show()
            sublingrep.put_data()
            sublingrep.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Opens a sessions list with this patient's name in its search box, which lists the patient's
    ''' sessions between the list's dates.
    ''' </summary>
    Private Sub show_sessions(ByVal frm As Form, ByVal search As TextBox)
        If TextBox2.Text = "" Then
            MsgBox("Please ... Select patient")
            Exit Sub
        End If
        frm.MdiParent = MDIParent1
        frm.Show()
        search.Text = TextBox3.Text
        frm.BringToFront()
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Each of these three buttons opens a sessions list through show_sessions, passing that
        ' form and its TextBox1 as the search box.
        show_sessions(subcut1, subcut1.TextBox1)
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        show_sessions(subling1, subling1.TextBox1)
    End Sub

    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        show_sessions(blazma, blazma.TextBox1)
    End Sub

    Private Sub Label10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label10.Click

    End Sub
End Class

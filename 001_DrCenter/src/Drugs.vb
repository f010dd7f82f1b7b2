''' <summary>
''' Shows a read-only, searchable grid of drugs taken from one of two sources, chosen by the
''' drug_way value in the basic table. When the value is 0 or NULL, rows come from the drugs table
''' through db. When it is 1, rows come from an items table through a second SQL Server connection,
''' db2, which Load opens and extends with extra columns. Load reads the mode, prepares the grid and
''' then calls put_data. Typing in the search box or clicking either radio button calls put_data
''' again, reusing the recordset r1 that Load creates. delete_drug works only in the local mode.
''' </summary>
Public Class DRUGS
    Dim r1 As ADODB.Recordset
    Dim xopen As Integer
    Public xdrug_way As Int16
    Private Sub DRUGS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' xfrm is set to 6 on every activation and back to 0 when the form closes.
        xfrm = 6
        ' xopen makes the form move to the top-left corner only on its first activation, so later
        ' moves by the user stay in place.
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub DRUGS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        xfrm = 0
    End Sub

    Private Sub DRUGS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        select_key(e.KeyCode)
    End Sub

    Private Sub DRUGS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If xar_en = 1 Then
            Me.Text = "بيانات الادويه"
            Me.RadioButton8.Text = "بالاسم"
            Me.RadioButton6.Text = "بدواعي الاستخدام"
            Me.Label1.Text = "بحث"
            Me.Button4.Text = "إغلاق"
        End If
        r1 = New ADODB.Recordset
        r1.Open("select * from basic", db)
        ' A NULL drug_way counts as 0, which selects the local drugs table.
        xdrug_way = IIf(IsDBNull(r1.Fields("drug_way").Value), 0, r1.Fields("drug_way").Value)
        r1.Close()
        If xdrug_way = 1 Then
            Dim xcatalog, xsource As String

            Dim fileno As Integer
            Dim ss As ztype
            fileno = FreeFile()
            ' The file is opened for random access with a record length equal to the size of
            ' ztype, and record 1 supplies the catalog and the server name for db2.
            FileOpen(fileno, My.Application.Info.DirectoryPath + "\" + "datacontmp.stk", OpenMode.Random, , , Len(ss))
            FileGet(fileno, ss, 1)
            xcatalog = ss.xdata
            xsource = ss.xserver
            FileClose(fileno)


            db2 = New ADODB.Connection
            db2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            db2.CommandTimeout = 0
            db2.Open("Provider=SQLOLEDB.1;Password=" + xnet_pass + ";Persist Security Info=True;User ID=sa;Initial Catalog= " + xcatalog + ";Data Source=" + xsource)
            ' With errors ignored, each ALTER that fails, for example because the column already
            ' exists, is skipped, so Load can run again without stopping.
            On Error Resume Next
            db2.Execute("ALTER TABLE [items] add [Type] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Concentration] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Form] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Diagnosise] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Group] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Dose] [nvarchar](255) NULL")
            db2.Execute("ALTER TABLE [items] add [Instructions] [nvarchar](255) NULL")
            On Error GoTo 0
        End If
        ' The five columns line up with the five fields that put_data copies, at indices 0 to 4.
        dg2.ColumnCount = 5
        dg2.DefaultCellStyle.BackColor = Color.Wheat
        dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.Columns(4).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dg2.Columns(0).Width = 100
        dg2.Columns(1).Width = 180
        dg2.Columns(2).Width = 80
        dg2.Columns(3).Width = 80
        dg2.Columns(4).Width = 350
        dg2.Columns(0).HeaderText = IIf(xar_en = 1, "كود", "Code")
        dg2.Columns(1).HeaderText = IIf(xar_en = 1, "الاسم", "Name")
        dg2.Columns(2).HeaderText = IIf(xar_en = 1, "التركيز", "Cons.")
        dg2.Columns(3).HeaderText = IIf(xar_en = 1, "العبوه", "Form")
        dg2.Columns(4).HeaderText = IIf(xar_en = 1, "دواعي الاستخدام", "Dignos.")
        dg2.Columns(0).ReadOnly = True
        dg2.Columns(1).ReadOnly = True
        dg2.Columns(2).ReadOnly = True
        dg2.Columns(3).ReadOnly = True
        dg2.Columns(4).ReadOnly = True
        put_data()
    End Sub
    ''' <summary>
    ''' An empty search box means no filter. Otherwise the where clause matches either the start of
    ''' the name or any part of the Diagnosise text, depending on which radio button is checked.
    ''' </summary>
    Sub put_data()
        Dim ss As String
        If TextBox1.Text = "" Then
            ss = ""
        Else
            ' Single quotes are doubled so the text stays inside the SQL literal, for example
            ' O'Neil becomes O''Neil.
            Dim xsearch As String = Replace(TextBox1.Text, "'", "''")
            If RadioButton8.Checked Then
                If xdrug_way = 0 Then

                    ' This is a prefix match, so "para" finds names that start with "para".
                    ss = " Where drg_name like '" + xsearch + "%'"
                Else
                    ss = " Where itemname like '" + xsearch + "%'"

                End If
            Else
                ' With % on both sides, the text may appear anywhere in Diagnosise.
                ss = " Where Diagnosise like '%" + xsearch + "%'"

            End If
        End If
        If xdrug_way = 0 Then
            r1.Open("select * from drugs " + ss, db)
        Else
            ' The aliases give the items columns the drugs field names, so the loop below reads
            ' the same fields in either mode.
            r1.Open("select nitemcode as drg_code,itemname as drg_name,Concentration,Form,Diagnosise from items " + ss, db2)

        End If
        Dim n As Int32 = 0
        ' The grid is cleared before filling, so n always equals the index of the row just added.
        dg2.Rows.Clear()
        Do Until r1.EOF
            dg2.Rows.Add()
            dg2.Rows(n).Cells(0).Value = r1.Fields("drg_code").Value
            dg2.Rows(n).Cells(1).Value = r1.Fields("drg_name").Value
            ' NULL values show as empty text instead of DBNull.
            dg2.Rows(n).Cells(2).Value = IIf(IsDBNull(r1.Fields("Concentration").Value), "", r1.Fields("Concentration").Value)
            dg2.Rows(n).Cells(3).Value = IIf(IsDBNull(r1.Fields("Form").Value), "", r1.Fields("Form").Value)
            dg2.Rows(n).Cells(4).Value = IIf(IsDBNull(r1.Fields("Diagnosise").Value), "", r1.Fields("Diagnosise").Value)
            n = n + 1
            r1.MoveNext()
        Loop
        r1.Close()
    End Sub
    Sub delete_drug()
        If xdrug_way = 1 Then
            MsgBox("لا يمكن إلغاء ادويه من البرنامج")
        Else

            ' Permission code 79 must be allowed for the current user before anything is deleted.
            If xalow(xuser_perm, 79) = False Then
                MsgBox("غير مصرح باستخدام هذا البند", vbCritical, xapp)
                Exit Sub
            End If
            If dg2.SelectedCells.Count = 0 Then Exit Sub

            Dim resp As Int16
            resp = MsgBox("Do you to Delete this Drug?", vbYesNo + vbCritical)
            Dim rr As ADODB.Recordset
            Dim xused As Boolean = False
            If resp = vbYes Then
                rr = New ADODB.Recordset
                ' The code is the first cell of the selected row, passed through Val, so text that
                ' is not numeric becomes 0. Any d_data row that uses this code blocks the delete.
                rr.Open("select * from d_data where d_code = " & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString), db)
                If rr.RecordCount > 0 Then
                    xused = True
                End If
                rr.Close()
                If xused = False Then
                    db.Execute("Delete from drugs where  drg_code = " & Val(dg2.Rows(dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
                Else
                    MsgBox("لا يمكن الغاء هذه العياده")
                End If

                ' The grid is reloaded after a delete or a refusal, using the current search text.
                put_data()
            End If
        End If
    End Sub


    Private Sub dg2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dg2.CellContentClick

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Each change to the text runs a new query, so the grid follows every keystroke.
        put_data()
    End Sub

    Private Sub RadioButton8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.CheckedChanged

    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so changing the search field requeries at once.
    ''' </summary>
    Private Sub RadioButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton8.Click, RadioButton6.Click
        put_data()
    End Sub
End Class

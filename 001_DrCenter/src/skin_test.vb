Public Class skin_test
    ''' <summary>
    ''' Recordset used for the skin table, both to read an existing result in put_data and to append
    ''' a new row in save_skin; each method opens and closes it, so it is never open between calls.
    ''' </summary>
    Dim r1 As ADODB.Recordset
    ''' <summary>
    ''' Second recordset, used only inside save_skin to read the patient's company and category
    ''' pricing data; it is opened and closed within that method.
    ''' </summary>
    Dim r2 As ADODB.Recordset
    ''' <summary>
    ''' Public values that the caller sets before showing the form: xser identifies the skin record
    ''' to load and replace, and xpcode selects the patient whose pricing rules apply; both are
    ''' concatenated straight into SQL text as numbers.
    ''' </summary>
    Public xser, xpcode As Integer
    ''' <summary>
    ''' Written unchanged into the date field of the saved skin row.
    ''' </summary>
    Public xdate As DateTime
    ''' <summary>
    ''' Flag that stays 0 until the first activation, so the form is positioned only once.
    ''' </summary>
    Dim xopen As Short
    ''' <summary>
    ''' Activated fires every time the form regains focus; the xopen check limits the move to the
    ''' top-left corner to the first activation, so a later user move of the window is kept.
    ''' </summary>
    Private Sub skin_test_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' After the first pass xopen is 1, so later activations skip the repositioning.
        If xopen = 0 Then
            Me.Location = New Point(0, 0)
            xopen = 1
        End If

    End Sub

    ''' <summary>
    ''' Builds a fixed 34-row, 4-column grid (number, allergen, checkbox result, text result) and
    ''' then fills it from the database; the row order created here is the contract that put_data
    ''' and save_skin rely on by index.
    ''' </summary>
    Private Sub skin_test_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both recordsets are created here, so put_data and save_skin must not run before Load.
        r2 = New ADODB.Recordset
        r1 = New ADODB.Recordset
        ' Setting ColumnCount to 2 creates the two text columns 0 and 1; the checkbox and second
        ' text column are appended after them, becoming indexes 2 and 3.
        Dg2.ColumnCount = 2
        ' The checkbox column becomes column 2 (Result1), which holds a True/False result per
        ' allergen.
        Dim chk_col As New DataGridViewCheckBoxColumn()
        Dg2.DefaultCellStyle.BackColor = Color.Khaki

        Dg2.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.Raised
        Dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        ' Adding the checkbox now makes it index 2, and the next Add makes the text column index
        ' 3; styling of Columns(2) and Columns(3) below depends on this order.
        Dg2.Columns.Add(chk_col)
        ' The name and header given here are placeholders; the header is replaced with "Result2"
        ' further down.
        Dg2.Columns.Add("dd", "ddd")

        Dg2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg2.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg2.Columns(0).Width = 50
        Dg2.Columns(1).Width = 250
        Dg2.Columns(2).Width = 120
        Dg2.Columns(3).Width = 120
        Dg2.Columns(0).HeaderText = "No"
        Dg2.Columns(1).HeaderText = "Allergen"
        Dg2.Columns(2).HeaderText = "Result1"
        Dg2.Columns(3).HeaderText = "Result2"
        ' Number and allergen name are fixed labels; only the two result columns stay editable.
        Dg2.Columns(0).ReadOnly = True
        Dg2.Columns(1).ReadOnly = True
        Dg2.Columns(2).ReadOnly = False
        Dg2.Columns(3).ReadOnly = False
        ' i tracks the current row index; each block adds a row, writes its 1-based number (i + 1)
        ' and the allergen name, then advances i, so after the last block i is 34.
        Dim i As Integer = 0
        ' Clearing first makes row indexes start at 0 even if the grid already had rows.
        Dg2.Rows.Clear()
        Dg2.Rows.Add()
        ' Row 0 shows number 1, row 1 shows number 2, and so on; the displayed number is always
        ' the index plus one.
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Control +ve (Histamine )"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Control –ve "
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mix Mites"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mixed Pollens"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mixed Moulds"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mixed Grasses"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Ragweed Poll"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Cockroach"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "House Dust   "
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Hay Dust"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Tobacco"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mugwort (artimisia)"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Pigeon"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Chenopodium"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Camel epith"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Cat epith."
        i += 1


        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Dog epith."
        i += 1


        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Horse hair"
        i += 1


        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mix Feathers"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Sheep Wool"
        i += 1


        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Candida"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Aspergillus SP."
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Latix"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Mixed Nuts"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Pea Nut"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Cow Milk"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Cacao"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Red Sea Fish"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Shrimps"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Wheat"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Soya"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Maize"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Strawberry"
        i += 1

        Dg2.Rows.Add()
        Dg2.Rows(i).Cells(0).Value = i + 1
        Dg2.Rows(i).Cells(1).Value = "Banana"
        i += 1
        ' Called only after all 34 rows exist, because put_data writes into rows 0 to 33 by index.
        put_data()
    End Sub
    ''' <summary>
    ''' Loads the saved skin row for xser into the grid; each row i reads a pair of fields whose
    ''' name ending in 1 feeds the checkbox (column 2) and ending in 2 feeds the text cell (column
    ''' 3), in the same row order Load created.
    ''' </summary>
    Sub put_data()
        ' Opened with default cursor options for reading only; the serial is appended as a number
        ' with no quoting.
        r1.Open("select * from skin where serial = " & xser, db)
        ' i starts at 0, so the first pair of fields goes into row 0, the positive control.
        Dim i As Integer
        ' When no record matches, the grid keeps the empty result cells and the price box is left
        ' unchanged.
        If r1.RecordCount > 0 Then
            ' A null price shows as an empty box; the saved text later passes through Val, so an
            ' empty box counts as 0.
            TextBox1.Text = IIf(IsDBNull(r1.Fields("price").Value), "", r1.Fields("price").Value)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("ctrlp2").Value), "", r1.Fields("ctrlp2").Value)
            ' The flag field is mapped to a checkbox: null is treated as 0, and any value other
            ' than 0 gives True, so a stored 0 or null leaves the box unchecked and, for example,
            ' 1 or -1 checks it.
            Dg2.Rows(i).Cells(2).Value = If(IIf(IsDBNull(r1.Fields("ctrlp1").Value), 0, r1.Fields("ctrlp1").Value) = 0, False, True)
            i += 1

            Dg2.Rows(i).Cells(2).Value = If(IIf(IsDBNull(r1.Fields("ctrln1").Value), 0, r1.Fields("ctrln1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("ctrln2").Value), "", r1.Fields("ctrln2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("m_m1").Value), 0, r1.Fields("m_m1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("m_m2").Value), "", r1.Fields("m_m2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("m_p1").Value), 0, r1.Fields("m_p1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("m_p2").Value), "", r1.Fields("m_p2").Value)
            i += 1

            ' Within each row the order of the two assignments does not matter; each writes a
            ' different column of the same row.
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("m_d2").Value), "", r1.Fields("m_d2").Value)
            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("m_d1").Value), 0, r1.Fields("m_d1").Value) = 0, False, True)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("m_g1").Value), 0, r1.Fields("m_g1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("m_g2").Value), "", r1.Fields("m_g2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("r_p1").Value), 0, r1.Fields("r_p1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("r_p2").Value), "", r1.Fields("R_p2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("co1").Value), 0, r1.Fields("co1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("co2").Value), "", r1.Fields("co2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("h_d1").Value), 0, r1.Fields("h_d1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("h_d2").Value), "", r1.Fields("h_d2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("ha_d1").Value), 0, r1.Fields("ha_d1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("ha_d2").Value), "", r1.Fields("ha_d2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("tobc1").Value), 0, r1.Fields("tobc1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("tobc2").Value), "", r1.Fields("tobc2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("mug1").Value), 0, r1.Fields("mug1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("mug2").Value), "", r1.Fields("mug2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("pigeon1").Value), 0, r1.Fields("pigeon1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("pigeon2").Value), "", r1.Fields("pigeon2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("cheno1").Value), 0, r1.Fields("cheno1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("cheno2").Value), "", r1.Fields("cheno2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("camel1").Value), 0, r1.Fields("camel1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("camel2").Value), "", r1.Fields("camel2").Value)
            i += 1


            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("cat1").Value), 0, r1.Fields("cat1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("cat2").Value), "", r1.Fields("cat2").Value)
            i += 1


            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("dog1").Value), 0, r1.Fields("dog1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("dog2").Value), "", r1.Fields("dog2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("hors1").Value), 0, r1.Fields("hors1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("hors2").Value), "", r1.Fields("hors2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("mix1").Value), 0, r1.Fields("mix1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("mix2").Value), "", r1.Fields("mix2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("sheep1").Value), 0, r1.Fields("sheep1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("sheep2").Value), "", r1.Fields("sheep2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("candi1").Value), 0, r1.Fields("candi1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("candi2").Value), "", r1.Fields("candi2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("asper1").Value), 0, r1.Fields("asper1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("asper2").Value), "", r1.Fields("asper2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("latix1").Value), 0, r1.Fields("latix1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("latix2").Value), "", r1.Fields("latix2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("mix_n1").Value), 0, r1.Fields("mix_n1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("mix_n2").Value), "", r1.Fields("mix_n2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("pea_n1").Value), 0, r1.Fields("pea_n1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("pea_n2").Value), "", r1.Fields("pea_n2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("cow1").Value), 0, r1.Fields("cow1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("cow2").Value), "", r1.Fields("cow2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("cacao1").Value), 0, r1.Fields("cacao1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("cacao2").Value), "", r1.Fields("cacao2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("fish1").Value), 0, r1.Fields("fish1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("fish2").Value), "", r1.Fields("fish2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("shrimp1").Value), 0, r1.Fields("shrimp1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("shrimp2").Value), "", r1.Fields("shrimp2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("wheat1").Value), 0, r1.Fields("wheat1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("wheat2").Value), "", r1.Fields("wheat2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("soya1").Value), 0, r1.Fields("soya1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("soya2").Value), "", r1.Fields("soya2").Value)
            i += 1


            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("maiz1").Value), 0, r1.Fields("maiz1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("maiz2").Value), "", r1.Fields("maiz2").Value)
            i += 1


            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("straw1").Value), 0, r1.Fields("straw1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("straw2").Value), "", r1.Fields("straw2").Value)
            i += 1

            Dg2.Rows(i).Cells(2).Value = IIf(IIf(IsDBNull(r1.Fields("banana1").Value), 0, r1.Fields("banana1").Value) = 0, False, True)
            Dg2.Rows(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("banana2").Value), "", r1.Fields("banana2").Value)
            i += 1
        End If
        ' Closing here lets save_skin reopen the same recordset object with different cursor and
        ' lock options.
        r1.Close()
    End Sub

    ''' <summary>
    ''' Closes the form without saving; grid edits not yet saved are discarded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saving does not close the form, so the user can keep editing and save again.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        save_skin()
    End Sub
    ''' <summary>
    ''' Writes the grid and price as a new skin row for xser, computes the patient and company
    ''' shares from the patient's company discount and category percentage, removes any earlier rows
    ''' with the same serial, then commits the new row.
    ''' </summary>
    Sub save_skin()
        ' A dynamic cursor with optimistic locking is needed so AddNew and Update can write to the
        ' table through this recordset.
        r1.Open("select * from skin ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The new row stays pending until Update at the end of the method, so every field
        ' assignment and the delete below happen before it is stored.
        r1.AddNew()
        ' Each field pair is read from the grid by fixed row index, 0 to 33, matching the row
        ' order built in Load and read in put_data; inserting or reordering a grid row requires
        ' the same change in all three places.
        r1.Fields("ctrlp2").Value = Dg2.Rows(0).Cells(3).Value
        r1.Fields("ctrlp1").Value = Dg2.Rows(0).Cells(2).Value
        r1.Fields("ctrln1").Value = Dg2.Rows(1).Cells(2).Value
        r1.Fields("ctrln2").Value = Dg2.Rows(1).Cells(3).Value
        r1.Fields("m_m1").Value = Dg2.Rows(2).Cells(2).Value
        r1.Fields("m_m2").Value = Dg2.Rows(2).Cells(3).Value
        r1.Fields("m_p1").Value = Dg2.Rows(3).Cells(2).Value
        r1.Fields("m_p2").Value = Dg2.Rows(3).Cells(3).Value
        r1.Fields("m_d1").Value = Dg2.Rows(4).Cells(2).Value
        r1.Fields("m_d2").Value = Dg2.Rows(4).Cells(3).Value
        r1.Fields("m_g1").Value = Dg2.Rows(5).Cells(2).Value
        r1.Fields("m_g2").Value = Dg2.Rows(5).Cells(3).Value
        r1.Fields("r_p1").Value = Dg2.Rows(6).Cells(2).Value
        r1.Fields("r_p2").Value = Dg2.Rows(6).Cells(3).Value
        r1.Fields("co1").Value = Dg2.Rows(7).Cells(2).Value
        r1.Fields("co2").Value = Dg2.Rows(7).Cells(3).Value
        r1.Fields("h_d1").Value = Dg2.Rows(8).Cells(2).Value
        r1.Fields("h_d2").Value = Dg2.Rows(8).Cells(3).Value
        r1.Fields("ha_d1").Value = Dg2.Rows(9).Cells(2).Value
        r1.Fields("ha_d2").Value = Dg2.Rows(9).Cells(3).Value
        r1.Fields("tobc1").Value = Dg2.Rows(10).Cells(2).Value
        r1.Fields("tobc2").Value = Dg2.Rows(10).Cells(3).Value
        r1.Fields("mug1").Value = Dg2.Rows(11).Cells(2).Value
        r1.Fields("mug2").Value = Dg2.Rows(11).Cells(3).Value
        r1.Fields("pigeon1").Value = Dg2.Rows(12).Cells(2).Value
        r1.Fields("pigeon2").Value = Dg2.Rows(12).Cells(3).Value
        r1.Fields("cheno1").Value = Dg2.Rows(13).Cells(2).Value
        r1.Fields("cheno2").Value = Dg2.Rows(13).Cells(3).Value
        r1.Fields("camel1").Value = Dg2.Rows(14).Cells(2).Value
        r1.Fields("camel2").Value = Dg2.Rows(14).Cells(3).Value
        r1.Fields("cat1").Value = Dg2.Rows(15).Cells(2).Value
        r1.Fields("cat2").Value = Dg2.Rows(15).Cells(3).Value
        r1.Fields("dog1").Value = Dg2.Rows(16).Cells(2).Value
        r1.Fields("dog2").Value = Dg2.Rows(16).Cells(3).Value
        r1.Fields("hors1").Value = Dg2.Rows(17).Cells(2).Value
        r1.Fields("hors2").Value = Dg2.Rows(17).Cells(3).Value
        r1.Fields("mix1").Value = Dg2.Rows(18).Cells(2).Value
        r1.Fields("mix2").Value = Dg2.Rows(18).Cells(3).Value
        r1.Fields("sheep1").Value = Dg2.Rows(19).Cells(2).Value
        r1.Fields("sheep2").Value = Dg2.Rows(19).Cells(3).Value
        r1.Fields("candi1").Value = Dg2.Rows(20).Cells(2).Value
        r1.Fields("candi2").Value = Dg2.Rows(20).Cells(3).Value
        r1.Fields("asper1").Value = Dg2.Rows(21).Cells(2).Value
        r1.Fields("asper2").Value = Dg2.Rows(21).Cells(3).Value
        r1.Fields("latix1").Value = Dg2.Rows(22).Cells(2).Value
        r1.Fields("latix2").Value = Dg2.Rows(22).Cells(3).Value
        r1.Fields("mix_n1").Value = Dg2.Rows(23).Cells(2).Value
        r1.Fields("mix_n2").Value = Dg2.Rows(23).Cells(3).Value
        r1.Fields("pea_n1").Value = Dg2.Rows(24).Cells(2).Value
        r1.Fields("pea_n2").Value = Dg2.Rows(24).Cells(3).Value
        r1.Fields("cow1").Value = Dg2.Rows(25).Cells(2).Value
        r1.Fields("cow2").Value = Dg2.Rows(25).Cells(3).Value
        r1.Fields("cacao1").Value = Dg2.Rows(26).Cells(2).Value
        r1.Fields("cacao2").Value = Dg2.Rows(26).Cells(3).Value
        r1.Fields("fish1").Value = Dg2.Rows(27).Cells(2).Value
        r1.Fields("fish2").Value = Dg2.Rows(27).Cells(3).Value
        r1.Fields("shrimp1").Value = Dg2.Rows(28).Cells(2).Value
        r1.Fields("shrimp2").Value = Dg2.Rows(28).Cells(3).Value
        r1.Fields("wheat1").Value = Dg2.Rows(29).Cells(2).Value
        r1.Fields("wheat2").Value = Dg2.Rows(29).Cells(3).Value
        r1.Fields("soya1").Value = Dg2.Rows(30).Cells(2).Value
        r1.Fields("soya2").Value = Dg2.Rows(30).Cells(3).Value
        r1.Fields("maiz1").Value = Dg2.Rows(31).Cells(2).Value
        r1.Fields("maiz2").Value = Dg2.Rows(31).Cells(3).Value
        r1.Fields("straw1").Value = Dg2.Rows(32).Cells(2).Value
        r1.Fields("straw2").Value = Dg2.Rows(32).Cells(3).Value
        r1.Fields("banana1").Value = Dg2.Rows(33).Cells(2).Value
        r1.Fields("banana2").Value = Dg2.Rows(33).Cells(3).Value
        ' Identity of the record: serial, patient code and date come from the public fields set by
        ' the caller.
        r1.Fields("serial").Value = xser
        r1.Fields("pcode").Value = xpcode
        r1.Fields("date").Value = xdate


        ' Left outer joins keep the patient row even when no company or category matches; in that
        ' case skin, disc and cat_pers come back null and are handled below.
        r2.Open("SELECT patient.*,  company.disc,  company.skin ,  comp_cat.cat_pers  " & _
            "FROM patient LEFT OUTER JOIN comp_cat ON " & _
            "patient.comp = comp_cat.ccode AND patient.comp_cat = comp_cat.cat_code LEFT OUTER JOIN " & _
            "company ON patient.comp = company.ccode where patient.pcode = " & xpcode, db)
        Dim mydisc As Integer
        Dim xcomp As Short
        Dim x_net, x_pat As Single
        Dim pat_pers As Single

        ' With no patient row the patient pays the whole net price and no discount is applied.
        If r2.RecordCount = 0 Then
            pat_pers = 100
            mydisc = 0
        Else
            ' The company discount and category share apply only when the company's skin flag
            ' equals 1; a null flag counts as 0, so a patient with no company also pays full
            ' price.
            If IIf(IsDBNull(r2.Fields("skin").Value), 0, r2.Fields("skin").Value) <> 1 Then
                pat_pers = 100
                mydisc = 0
            Else
                ' A null category percentage becomes 0, which later makes the patient share 0 and
                ' puts the whole net amount on the company.
                pat_pers = IIf(IsDBNull(r2.Fields("cat_pers").Value), 0, r2.Fields("cat_pers").Value)
                mydisc = IIf(IsDBNull(r2.Fields("disc").Value), 0, r2.Fields("disc").Value)
                ' xcomp is only set on this path; on the two full-price paths it stays at its
                ' default 0, and that 0 is what gets stored in cocode.
                xcomp = r2.Fields("comp").Value
            End If
        End If
        ' r2 is closed before the price math so the same object can be reopened on the next save.
        r2.Close()
        ' Net price is the entered price minus the discount percentage; for example price 200 with
        ' disc 10 gives 200 - 20 = 180. Val turns an empty or non-numeric box into 0, so
        ' everything then computes to 0.
        x_net = Val(TextBox1.Text) - (Val(TextBox1.Text) * mydisc / 100)
        ' Patient share is pat_pers percent of the net; with net 180 and cat_pers 30 the patient
        ' pays 54. On the full-price paths pat_pers is 100, so x_pat equals x_net.
        x_pat = (x_net * pat_pers / 100)
        ' The company code, price and discount are stored alongside the split so the row records
        ' how the shares were derived.
        r1.Fields("cocode").Value = xcomp
        ' The stored price is the gross figure before discount, read again from the text box with
        ' Val.
        r1.Fields("price").Value = Val(TextBox1.Text)
        r1.Fields("disc").Value = mydisc
        r1.Fields("prs_pat").Value = x_pat
        ' Company share is whatever the patient does not pay: 180 - 54 = 126 in the example above,
        ' and 0 whenever pat_pers is 100.
        r1.Fields("prs_com").Value = x_net - x_pat
        ' Existing rows for this serial are removed before the pending row is committed, so after
        ' Update only the new row carries this serial; the pending row is not yet in the table and
        ' is unaffected by the delete.
        db.Execute("delete from skin where serial = " & xser)
        ' Update stores the new row with all values set above; if it fails, the earlier rows for
        ' this serial are already deleted.
        r1.Update()
        ' Closing frees r1 so put_data or another save can reopen it.
        r1.Close()
    End Sub

End Class

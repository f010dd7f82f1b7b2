' Shows and records a blood allergy panel for one serial: two grids list 31 allergens each, and
' every row has editable IU/ml and Class cells. Load fills both grids with fixed rows and then
' calls put_data. put_data reads the stored type 1 row into the first grid and the type 2 row into
' the second, two fields per grid row. Saving writes both grids back as two new rows of the blood
' table, and the type 1 row also carries the price and its split between patient and company,
' worked out from the patient's company terms. Row order is the shared contract: in both reading
' and saving, grid index k maps to fields f(2k+1) and f(2k+2).
Imports ADODB
Public Class blood
    ''' <summary>
    ''' r1 and r2 are created once in Load and then reused. Each method opens one, reads or writes,
    ''' and closes it, because an ADO Recordset cannot be opened again while it is still open. r1
    ''' serves both loading and saving the blood rows; r2 serves only the patient lookup in
    ''' save_blood.
    ''' </summary>
    Dim r1, r2 As Recordset
    ''' <summary>
    ''' xser selects the blood rows to show and to replace, xpcode selects the patient whose company
    ''' terms price the test, and xdate is stamped on the saved rows. xser must hold its value
    ''' before the form loads, because Load ends in put_data; xpcode and xdate are only read when
    ''' saving.
    ''' </summary>
    Public xser, xpcode As Integer
    Public xdate As Date
    ''' <summary>
    ''' Stays 0 until the first activation. After that, Activated no longer moves the form, so a
    ''' window the user has dragged elsewhere is not snapped back each time it regains focus.
    ''' </summary>
    Dim xopen As Integer
    ''' <summary>
    ''' Activated fires every time the form regains focus, not only once, so the xopen check is what
    ''' limits the repositioning to the first activation.
    ''' </summary>
    Private Sub blood_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New System.Drawing.Point(0, 0)
            xopen = 1
        End If
    End Sub

    Private Sub blood_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The recordsets are created here rather than at declaration, so put_data at the end of
        ' this handler and save_blood later both find live objects to open.
        r1 = New Recordset
        r2 = New Recordset
        ' Four columns: row number, allergen description, then the IU/ml and Class cells that hold
        ' the stored values.
        Dg2.ColumnCount = 4
        Dg2.DefaultCellStyle.BackColor = Color.LightBlue
        Dg2.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg2.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)

        ' Only the two value columns are centred; the number and description columns keep the
        ' default alignment.
        Dg2.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg2.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg2.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Widths add up to 540 pixels: 50 + 250 + 120 + 120.
        Dg2.Columns(0).Width = 50
        Dg2.Columns(1).Width = 250
        Dg2.Columns(2).Width = 120
        Dg2.Columns(3).Width = 120
        Dg2.Columns(0).HeaderText = "No"
        Dg2.Columns(1).HeaderText = "Allergen Description"
        Dg2.Columns(2).HeaderText = "IU/ml"
        Dg2.Columns(3).HeaderText = "Class"
        ' Number and description are fixed text; only the two value columns accept input. Users
        ' can therefore change results but not the list that the field mapping depends on.
        Dg2.Columns(0).ReadOnly = True
        Dg2.Columns(1).ReadOnly = True
        Dg2.Columns(2).ReadOnly = False
        Dg2.Columns(3).ReadOnly = False
        ' i is the row index passed to Rows.Item, and i + 1 is the number shown in column 0, so
        ' index 0 is displayed as 1.
        Dim i As Integer = 0
        ' Clearing first makes the grid start empty, so the first Rows.Add below becomes index 0
        ' and the numbering matches the field mapping.
        Dg2.Rows.Clear()

        ' Each block adds one row and fills it through index i, so every block must end with i = i
        ' + 1. Without the increment, the next block would overwrite the previous row and leave
        ' its own new row blank.
        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        ' The control row sits at index 0, which put_data and save_blood pair with f1 and f2.
        Dg2.Rows.Item(i).Cells(1).Value = "Control [Ctrl]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Desert Palm Pollen [t214]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Elder [t205]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Mesquite tree [t20]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Birch [t3]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        ' Bermuda grass is index 5, so its IU/ml value goes to f11 and its Class to f12 (2×5+1 and
        ' 2×5+2).
        Dg2.Rows.Item(i).Cells(1).Value = "Bermuda grass [g2]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Timothy grass [g6]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Rye (Pollen) [g12]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Mixed grasses [gx]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Rag weed/Mugwort Mix [W1_W6]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Plantain [w9]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Chenopodium Album [w10]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Russian thistle [w11]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Sunflower [w204]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        ' Index 14, so this row's values live in f29 and f30.
        Dg2.Rows.Item(i).Cells(1).Value = "Cladosporium herbarum [m2]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Alternaria alternate [m6]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Penicillium notatum [m1]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Aspergillus niger [m207]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Aspergillus fumigatus [m3]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Candida albicans [m5]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Cat epithel [e1]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Dog epithel [e5]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Feather-Mix [ex70]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "House dust [hx]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Derm. farinae [d2]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Derm. Pteronyssinus [d1]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Honey bee – venom [i1]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Cockroach [i6]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Common wasp- venom [i3]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        Dg2.Rows.Item(i).Cells(1).Value = "Mosquito [i52]"
        i = i + 1

        Dg2.Rows.Add()
        Dg2.Rows.Item(i).Cells(0).Value = i + 1
        ' Latex is index 30, the last row, paired with f61 and f62. save_blood copies indices 0 to
        ' 30 by fixed number. A row appended here would never be saved, a removed row would leave
        ' an index that save_blood cannot find, and a row inserted mid-list would shift every
        ' later allergen onto another allergen's stored fields.
        Dg2.Rows.Item(i).Cells(1).Value = "Latex [k82]"
        i = i + 1

        ' The second grid is configured the same way as the first; only its background colour
        ' differs. The same read-only rule and the same index-to-field mapping apply to it.
        Dg3.ColumnCount = 4
        Dg3.DefaultCellStyle.BackColor = Color.LightGreen
        Dg3.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        Dg3.Columns(0).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(1).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(2).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.Columns(3).DefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)

        Dg3.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dg3.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", 9, FontStyle.Bold)
        Dg3.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Dg3.Columns(0).Width = 50
        Dg3.Columns(1).Width = 250
        Dg3.Columns(2).Width = 120
        Dg3.Columns(3).Width = 120
        Dg3.Columns(0).HeaderText = "No"
        Dg3.Columns(1).HeaderText = "Allergen Description"
        Dg3.Columns(2).HeaderText = "IU/ml"
        Dg3.Columns(3).HeaderText = "Class"
        Dg3.Columns(0).ReadOnly = True
        Dg3.Columns(1).ReadOnly = True
        Dg3.Columns(2).ReadOnly = False
        Dg3.Columns(3).ReadOnly = False

        ' i is reset so the second grid's rows also start at index 0, displayed as 1.
        i = 0
        Dg3.Rows.Clear()

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        ' The control row is again index 0, so the type 2 row stores its own control values in f1
        ' and f2, separate from the first grid's.
        Dg3.Rows.Item(i).Cells(1).Value = "Control [Ctrl]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Vanilla [f234]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Cacao [f93]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Salmon [f41]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Tuna [f40]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Sardines [f160]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Cod fish [f3]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Crab meat [f23]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Shrimps [f24]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Chicken [f83]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Baker’s Yeast [f45]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Oat flour [f7]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        ' Wheat flour is index 12, read from and written to f25 and f26 of the type 2 row.
        Dg3.Rows.Item(i).Cells(1).Value = "Wheat flour [f4]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Gluten [f79]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Almond [f20]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Peanut [f13]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Hazelnut [f17]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Sesame seed [f10]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Soy Bean [f14]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Champignon [f212]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Tomato [f25]]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Dog ePepper [f263]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Citrus mix (Lemon, Orange, Lime) [fx10]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Mango [f91]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Apple [f49]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Banana [f92]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Strawberry [f44]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Egg White [f1]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Egg Yolk [f75]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        Dg3.Rows.Item(i).Cells(1).Value = "Milk [f2]"
        i = i + 1

        Dg3.Rows.Add()
        Dg3.Rows.Item(i).Cells(0).Value = i + 1
        ' Casein, index 30, closes the list at 31 rows, the count that put_data and save_blood
        ' both rely on.
        Dg3.Rows.Item(i).Cells(1).Value = "Casein [f78]"
        i = i + 1

        ' Runs only after both grids hold all 31 rows, because put_data writes into Rows.Item by
        ' index and would fail on rows that were not yet added.
        put_data()
    End Sub

    ''' <summary>
    ''' Closes the form without saving; anything not yet written through Button1 is discarded with
    ''' the form.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub
    ''' <summary>
    ''' Copies at most one record of each type for the serial in xser, taking the first record the
    ''' query returns, into the value cells. Columns 0 and 1 are not touched. A NULL field becomes
    ''' an empty string, so the cell shows blank rather than DBNull. When no record of a type
    ''' exists, that grid's value cells stay as Load left them, which is empty.
    ''' </summary>
    Sub put_data()
        ' The serial is appended straight into the query text, so xser must already hold a number
        ' when this runs.
        r1.Open("select * from blood where type =1 and serial = " & xser, db)
        ' i and j start at 0, as VB locals do; i walks the first grid and j the second.
        Dim i, j As Integer
        ' With no type 1 record, the first grid stays blank and TextBox1 keeps whatever text it
        ' already had.
        If r1.RecordCount > 0 Then
            ' The price shown comes only from the type 1 record; save_blood later writes this box
            ' back as the list price.
            TextBox1.Text = IIf(IsDBNull(r1.Fields("price").Value), "", r1.Fields("price").Value)
            ' IIf evaluates both branches before choosing one. That is harmless here, because
            ' reading Value of a NULL field yields DBNull without throwing.
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f1").Value), "", r1.Fields("f1").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f2").Value), "", r1.Fields("f2").Value)
            i = i + 1
            ' Field numbers run two ahead per row: index 1 gets f3 and f4, and index 10 gets f21
            ' and f22.
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f3").Value), "", r1.Fields("f3").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f4").Value), "", r1.Fields("f4").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f5").Value), "", r1.Fields("f5").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f6").Value), "", r1.Fields("f6").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f7").Value), "", r1.Fields("f7").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f8").Value), "", r1.Fields("f8").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f9").Value), "", r1.Fields("f9").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f10").Value), "", r1.Fields("f10").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f11").Value), "", r1.Fields("f11").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f12").Value), "", r1.Fields("f12").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f13").Value), "", r1.Fields("f13").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f14").Value), "", r1.Fields("f14").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f15").Value), "", r1.Fields("f15").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f16").Value), "", r1.Fields("f16").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f17").Value), "", r1.Fields("f17").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f18").Value), "", r1.Fields("f18").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f19").Value), "", r1.Fields("f19").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f20").Value), "", r1.Fields("f20").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f21").Value), "", r1.Fields("f21").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f22").Value), "", r1.Fields("f22").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f23").Value), "", r1.Fields("f23").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f24").Value), "", r1.Fields("f24").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f25").Value), "", r1.Fields("f25").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f26").Value), "", r1.Fields("f26").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f27").Value), "", r1.Fields("f27").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f28").Value), "", r1.Fields("f28").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f29").Value), "", r1.Fields("f29").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f30").Value), "", r1.Fields("f30").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f31").Value), "", r1.Fields("f31").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f32").Value), "", r1.Fields("f32").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f33").Value), "", r1.Fields("f33").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f34").Value), "", r1.Fields("f34").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f35").Value), "", r1.Fields("f35").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f36").Value), "", r1.Fields("f36").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f37").Value), "", r1.Fields("f37").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f38").Value), "", r1.Fields("f38").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f39").Value), "", r1.Fields("f39").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f40").Value), "", r1.Fields("f40").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f41").Value), "", r1.Fields("f41").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f42").Value), "", r1.Fields("f42").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f43").Value), "", r1.Fields("f43").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f44").Value), "", r1.Fields("f44").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f45").Value), "", r1.Fields("f45").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f46").Value), "", r1.Fields("f46").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f47").Value), "", r1.Fields("f47").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f48").Value), "", r1.Fields("f48").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f49").Value), "", r1.Fields("f49").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f50").Value), "", r1.Fields("f50").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f51").Value), "", r1.Fields("f51").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f52").Value), "", r1.Fields("f52").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f53").Value), "", r1.Fields("f53").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f54").Value), "", r1.Fields("f54").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f55").Value), "", r1.Fields("f55").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f56").Value), "", r1.Fields("f56").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f57").Value), "", r1.Fields("f57").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f58").Value), "", r1.Fields("f58").Value)
            i = i + 1
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f59").Value), "", r1.Fields("f59").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f60").Value), "", r1.Fields("f60").Value)
            i = i + 1
            ' The last pair, f61 and f62, fills index 30; 62 fields cover exactly the 31 rows.
            Dg2.Rows.Item(i).Cells(2).Value = IIf(IsDBNull(r1.Fields("f61").Value), "", r1.Fields("f61").Value)
            Dg2.Rows.Item(i).Cells(3).Value = IIf(IsDBNull(r1.Fields("f62").Value), "", r1.Fields("f62").Value)
            i = i + 1

        End If
        ' r1 must be closed before it is opened for the type 2 query, because the same recordset
        ' object is reused.
        r1.Close()
        ' The type 2 record feeds only the second grid, and no price is read from it.
        r1.Open("select * from blood where type =2 and serial = " & xser, db)
        If r1.RecordCount > 0 Then
            ' j follows the same pattern as i above: index j receives f(2j+1) and f(2j+2),
            ' starting with the control row.
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f1").Value), "", r1.Fields("f1").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f2").Value), "", r1.Fields("f2").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f3").Value), "", r1.Fields("f3").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f4").Value), "", r1.Fields("f4").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f5").Value), "", r1.Fields("f5").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f6").Value), "", r1.Fields("f6").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f7").Value), "", r1.Fields("f7").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f8").Value), "", r1.Fields("f8").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f9").Value), "", r1.Fields("f9").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f10").Value), "", r1.Fields("f10").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f11").Value), "", r1.Fields("f11").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f12").Value), "", r1.Fields("f12").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f13").Value), "", r1.Fields("f13").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f14").Value), "", r1.Fields("f14").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f15").Value), "", r1.Fields("f15").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f16").Value), "", r1.Fields("f16").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f17").Value), "", r1.Fields("f17").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f18").Value), "", r1.Fields("f18").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f19").Value), "", r1.Fields("f19").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f20").Value), "", r1.Fields("f20").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f21").Value), "", r1.Fields("f21").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f22").Value), "", r1.Fields("f22").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f23").Value), "", r1.Fields("f23").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f24").Value), "", r1.Fields("f24").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f25").Value), "", r1.Fields("f25").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f26").Value), "", r1.Fields("f26").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f27").Value), "", r1.Fields("f27").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f28").Value), "", r1.Fields("f28").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f29").Value), "", r1.Fields("f29").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f30").Value), "", r1.Fields("f30").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f31").Value), "", r1.Fields("f31").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f32").Value), "", r1.Fields("f32").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f33").Value), "", r1.Fields("f33").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f34").Value), "", r1.Fields("f34").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f35").Value), "", r1.Fields("f35").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f36").Value), "", r1.Fields("f36").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f37").Value), "", r1.Fields("f37").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f38").Value), "", r1.Fields("f38").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f39").Value), "", r1.Fields("f39").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f40").Value), "", r1.Fields("f40").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f41").Value), "", r1.Fields("f41").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f42").Value), "", r1.Fields("f42").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f43").Value), "", r1.Fields("f43").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f44").Value), "", r1.Fields("f44").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f45").Value), "", r1.Fields("f45").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f46").Value), "", r1.Fields("f46").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f47").Value), "", r1.Fields("f47").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f48").Value), "", r1.Fields("f48").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f49").Value), "", r1.Fields("f49").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f50").Value), "", r1.Fields("f50").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f51").Value), "", r1.Fields("f51").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f52").Value), "", r1.Fields("f52").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f53").Value), "", r1.Fields("f53").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f54").Value), "", r1.Fields("f54").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f55").Value), "", r1.Fields("f55").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f56").Value), "", r1.Fields("f56").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f57").Value), "", r1.Fields("f57").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f58").Value), "", r1.Fields("f58").Value)
            j = j + 1
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f59").Value), "", r1.Fields("f59").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f60").Value), "", r1.Fields("f60").Value)
            j = j + 1
            ' The final pair, f61 and f62, lands on Casein at index 30 of the second grid.
            Dg3.Rows.Item(j).Cells(2).Value = IIf(IsDBNull(r1.Fields("f61").Value), "", r1.Fields("f61").Value)
            Dg3.Rows.Item(j).Cells(3).Value = IIf(IsDBNull(r1.Fields("f62").Value), "", r1.Fields("f62").Value)
            j = j + 1
        End If
        ' Closing here leaves r1 free for save_blood to open.
        r1.Close()
    End Sub

    ''' <summary>
    ''' Saving neither closes the form nor reloads the grids; the grids already show what was
    ''' written.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        save_blood()
    End Sub
    ''' <summary>
    ''' Writes the two grids as two fresh rows for xser, type 1 with pricing and type 2 without. The
    ''' steps run in this order: fill the type 1 row, look up the patient's company terms, compute
    ''' the split, delete the old rows for the serial, store the type 1 row, then fill and store the
    ''' type 2 row.
    ''' </summary>
    Sub save_blood()
        ' comm stays 0 unless the patient's company covers blood tests, so cocode is 0 for
        ' patients who pay in full.
        Dim comm As Short
        ' pr is the price after the company discount, pr1 is the patient's share in percent, and
        ' pr2 is the patient's amount.
        Dim pr, pr1, pr2 As Single
        ' dis is the company discount in whole percent; it stays 0 unless the company covers blood
        ' tests.
        Dim dis As Integer
        ' Opening the whole table with a dynamic cursor and optimistic locking gives an updatable
        ' recordset to add rows through. No existing row is read or changed through it.
        r1.Open("select * from blood ", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' AddNew starts the type 1 row in memory; nothing reaches the table until the Update
        ' further down.
        r1.AddNew()
        ' Cell values are copied as they are (typed text, or the empty strings put_data set), in
        ' the same index-to-field order that put_data reads.
        r1.Fields("f1").Value = Dg2.Rows.Item(0).Cells(2).Value
        r1.Fields("f2").Value = Dg2.Rows.Item(0).Cells(3).Value
        r1.Fields("f3").Value = Dg2.Rows.Item(1).Cells(2).Value
        r1.Fields("f4").Value = Dg2.Rows.Item(1).Cells(3).Value
        r1.Fields("f5").Value = Dg2.Rows.Item(2).Cells(2).Value
        r1.Fields("f6").Value = Dg2.Rows.Item(2).Cells(3).Value
        r1.Fields("f7").Value = Dg2.Rows.Item(3).Cells(2).Value
        r1.Fields("f8").Value = Dg2.Rows.Item(3).Cells(3).Value
        r1.Fields("f9").Value = Dg2.Rows.Item(4).Cells(2).Value
        r1.Fields("f10").Value = Dg2.Rows.Item(4).Cells(3).Value
        r1.Fields("f11").Value = Dg2.Rows.Item(5).Cells(2).Value
        r1.Fields("f12").Value = Dg2.Rows.Item(5).Cells(3).Value
        r1.Fields("f13").Value = Dg2.Rows.Item(6).Cells(2).Value
        r1.Fields("f14").Value = Dg2.Rows.Item(6).Cells(3).Value
        r1.Fields("f15").Value = Dg2.Rows.Item(7).Cells(2).Value
        r1.Fields("f16").Value = Dg2.Rows.Item(7).Cells(3).Value
        r1.Fields("f17").Value = Dg2.Rows.Item(8).Cells(2).Value
        r1.Fields("f18").Value = Dg2.Rows.Item(8).Cells(3).Value
        r1.Fields("f19").Value = Dg2.Rows.Item(9).Cells(2).Value
        r1.Fields("f20").Value = Dg2.Rows.Item(9).Cells(3).Value
        r1.Fields("f21").Value = Dg2.Rows.Item(10).Cells(2).Value
        r1.Fields("f22").Value = Dg2.Rows.Item(10).Cells(3).Value
        r1.Fields("f23").Value = Dg2.Rows.Item(11).Cells(2).Value
        r1.Fields("f24").Value = Dg2.Rows.Item(11).Cells(3).Value
        r1.Fields("f25").Value = Dg2.Rows.Item(12).Cells(2).Value
        r1.Fields("f26").Value = Dg2.Rows.Item(12).Cells(3).Value
        r1.Fields("f27").Value = Dg2.Rows.Item(13).Cells(2).Value
        r1.Fields("f28").Value = Dg2.Rows.Item(13).Cells(3).Value
        r1.Fields("f29").Value = Dg2.Rows.Item(14).Cells(2).Value
        r1.Fields("f30").Value = Dg2.Rows.Item(14).Cells(3).Value
        r1.Fields("f31").Value = Dg2.Rows.Item(15).Cells(2).Value
        r1.Fields("f32").Value = Dg2.Rows.Item(15).Cells(3).Value
        r1.Fields("f33").Value = Dg2.Rows.Item(16).Cells(2).Value
        r1.Fields("f34").Value = Dg2.Rows.Item(16).Cells(3).Value
        r1.Fields("f35").Value = Dg2.Rows.Item(17).Cells(2).Value
        r1.Fields("f36").Value = Dg2.Rows.Item(17).Cells(3).Value
        r1.Fields("f37").Value = Dg2.Rows.Item(18).Cells(2).Value
        r1.Fields("f38").Value = Dg2.Rows.Item(18).Cells(3).Value
        r1.Fields("f39").Value = Dg2.Rows.Item(19).Cells(2).Value
        r1.Fields("f40").Value = Dg2.Rows.Item(19).Cells(3).Value
        r1.Fields("f41").Value = Dg2.Rows.Item(20).Cells(2).Value
        r1.Fields("f42").Value = Dg2.Rows.Item(20).Cells(3).Value
        r1.Fields("f43").Value = Dg2.Rows.Item(21).Cells(2).Value
        r1.Fields("f44").Value = Dg2.Rows.Item(21).Cells(3).Value
        r1.Fields("f45").Value = Dg2.Rows.Item(22).Cells(2).Value
        r1.Fields("f46").Value = Dg2.Rows.Item(22).Cells(3).Value
        r1.Fields("f47").Value = Dg2.Rows.Item(23).Cells(2).Value
        r1.Fields("f48").Value = Dg2.Rows.Item(23).Cells(3).Value
        r1.Fields("f49").Value = Dg2.Rows.Item(24).Cells(2).Value
        r1.Fields("f50").Value = Dg2.Rows.Item(24).Cells(3).Value
        r1.Fields("f51").Value = Dg2.Rows.Item(25).Cells(2).Value
        r1.Fields("f52").Value = Dg2.Rows.Item(25).Cells(3).Value
        r1.Fields("f53").Value = Dg2.Rows.Item(26).Cells(2).Value
        r1.Fields("f54").Value = Dg2.Rows.Item(26).Cells(3).Value
        r1.Fields("f55").Value = Dg2.Rows.Item(27).Cells(2).Value
        r1.Fields("f56").Value = Dg2.Rows.Item(27).Cells(3).Value
        r1.Fields("f57").Value = Dg2.Rows.Item(28).Cells(2).Value
        r1.Fields("f58").Value = Dg2.Rows.Item(28).Cells(3).Value
        r1.Fields("f59").Value = Dg2.Rows.Item(29).Cells(2).Value
        r1.Fields("f60").Value = Dg2.Rows.Item(29).Cells(3).Value
        r1.Fields("f61").Value = Dg2.Rows.Item(30).Cells(2).Value
        r1.Fields("f62").Value = Dg2.Rows.Item(30).Cells(3).Value
        ' serial ties the row to this visit, which is how put_data and the delete below find it;
        ' type 1 marks it as the first grid's row.
        r1.Fields("serial").Value = xser
        r1.Fields("pcode").Value = xpcode
        r1.Fields("date").Value = xdate
        r1.Fields("type").Value = 1
        ' The LEFT OUTER JOINs keep the patient row even without a matching company or category,
        ' in which case blood, cdisc and cat_pers come back NULL. The category row must match both
        ' the patient's company code and the patient's category code.
        r2.Open("SELECT patient.*,  company.disc AS cdisc,  company.blood,  comp_cat.cat_pers  FROM patient LEFT OUTER JOIN comp_cat ON patient.comp = comp_cat.ccode AND patient.comp_cat = comp_cat.cat_code LEFT OUTER JOIN company ON patient.comp = company.ccode where patient.pcode = " & xpcode, db)
        ' There are three outcomes. With no patient row, or with a company whose blood flag is not
        ' 1 (NULL counts as 0), the patient pays in full with no discount. Only blood = 1 applies
        ' the category share and the company discount.
        If r2.RecordCount = 0 Then
            pr1 = 100
            dis = 0
        ElseIf IIf(IsDBNull(r2.Fields("blood").Value), 0, r2.Fields("blood").Value) = 1 Then
            ' cat_pers is the patient's percentage of the discounted price. A NULL reads as 0, so
            ' the company then carries the whole discounted amount.
            pr1 = IIf(IsDBNull(r2.Fields("cat_pers").Value), 0, r2.Fields("cat_pers").Value)
            dis = IIf(IsDBNull(r2.Fields("cdisc").Value), 0, r2.Fields("cdisc").Value)
            ' comp comes from patient.* and is recorded as cocode only in this covered case.
            comm = r2.Fields("comp").Value
        Else
            ' Full-pay default: the patient's share is 100 percent, so the company share works out
            ' to 0.
            pr1 = 100
            dis = 0
        End If
        ' r2 is closed right after reading, before any write, so the next save can open it again.
        r2.Close()
        ' Val reads the leading number in the box and gives 0 for text that does not start with
        ' one, so a blank box prices everything at 0. With 200 and a 10 percent discount, pr = 200
        ' - 200×10/100 = 180.
        pr = Val(TextBox1.Text) - Val(TextBox1.Text) * dis / 100
        ' Patient share: with pr 180 and cat_pers 20, pr2 = 180×20/100 = 36. In the full-pay case
        ' pr1 is 100, so pr2 equals pr.
        pr2 = pr * (pr1) / 100
        ' Holds the patient's company code when covered and 0 otherwise.
        r1.Fields("cocode").Value = comm
        ' price stores the undiscounted figure from the box, not pr, so put_data shows the list
        ' price again on reload.
        r1.Fields("price").Value = Val(TextBox1.Text)
        r1.Fields("disc").Value = dis
        r1.Fields("prs_pat").Value = pr2
        ' The company share is the remainder: 180 - 36 = 144. It is 0 whenever the patient pays in
        ' full.
        r1.Fields("prs_com").Value = pr - pr2
        ' Every row for this serial is removed, whatever its type, before the two new rows are
        ' added. Saving again therefore replaces the pair instead of adding a second pair that
        ' put_data could read first. It runs once the row is filled and priced, so an error in
        ' those steps leaves the old pair as it was.
        db.Execute("delete from blood where serial = " & xser)
        ' Update runs after the delete, so the freshly written type 1 row is not among the rows
        ' removed.
        r1.Update()
        ' AddNew on the same open recordset starts the type 2 row.
        r1.AddNew()

        ' Same index-to-field mapping as the type 1 row, taken from the second grid.
        r1.Fields("f1").Value = Dg3.Rows.Item(0).Cells(2).Value
        r1.Fields("f2").Value = Dg3.Rows.Item(0).Cells(3).Value
        r1.Fields("f3").Value = Dg3.Rows.Item(1).Cells(2).Value
        r1.Fields("f4").Value = Dg3.Rows.Item(1).Cells(3).Value
        r1.Fields("f5").Value = Dg3.Rows.Item(2).Cells(2).Value
        r1.Fields("f6").Value = Dg3.Rows.Item(2).Cells(3).Value
        r1.Fields("f7").Value = Dg3.Rows.Item(3).Cells(2).Value
        r1.Fields("f8").Value = Dg3.Rows.Item(3).Cells(3).Value
        r1.Fields("f9").Value = Dg3.Rows.Item(4).Cells(2).Value
        r1.Fields("f10").Value = Dg3.Rows.Item(4).Cells(3).Value
        r1.Fields("f11").Value = Dg3.Rows.Item(5).Cells(2).Value
        r1.Fields("f12").Value = Dg3.Rows.Item(5).Cells(3).Value
        r1.Fields("f13").Value = Dg3.Rows.Item(6).Cells(2).Value
        r1.Fields("f14").Value = Dg3.Rows.Item(6).Cells(3).Value
        r1.Fields("f15").Value = Dg3.Rows.Item(7).Cells(2).Value
        r1.Fields("f16").Value = Dg3.Rows.Item(7).Cells(3).Value
        r1.Fields("f17").Value = Dg3.Rows.Item(8).Cells(2).Value
        r1.Fields("f18").Value = Dg3.Rows.Item(8).Cells(3).Value
        r1.Fields("f19").Value = Dg3.Rows.Item(9).Cells(2).Value
        r1.Fields("f20").Value = Dg3.Rows.Item(9).Cells(3).Value
        r1.Fields("f21").Value = Dg3.Rows.Item(10).Cells(2).Value
        r1.Fields("f22").Value = Dg3.Rows.Item(10).Cells(3).Value
        r1.Fields("f23").Value = Dg3.Rows.Item(11).Cells(2).Value
        r1.Fields("f24").Value = Dg3.Rows.Item(11).Cells(3).Value
        r1.Fields("f25").Value = Dg3.Rows.Item(12).Cells(2).Value
        r1.Fields("f26").Value = Dg3.Rows.Item(12).Cells(3).Value
        r1.Fields("f27").Value = Dg3.Rows.Item(13).Cells(2).Value
        r1.Fields("f28").Value = Dg3.Rows.Item(13).Cells(3).Value
        r1.Fields("f29").Value = Dg3.Rows.Item(14).Cells(2).Value
        r1.Fields("f30").Value = Dg3.Rows.Item(14).Cells(3).Value
        r1.Fields("f31").Value = Dg3.Rows.Item(15).Cells(2).Value
        r1.Fields("f32").Value = Dg3.Rows.Item(15).Cells(3).Value
        r1.Fields("f33").Value = Dg3.Rows.Item(16).Cells(2).Value
        r1.Fields("f34").Value = Dg3.Rows.Item(16).Cells(3).Value
        r1.Fields("f35").Value = Dg3.Rows.Item(17).Cells(2).Value
        r1.Fields("f36").Value = Dg3.Rows.Item(17).Cells(3).Value
        r1.Fields("f37").Value = Dg3.Rows.Item(18).Cells(2).Value
        r1.Fields("f38").Value = Dg3.Rows.Item(18).Cells(3).Value
        r1.Fields("f39").Value = Dg3.Rows.Item(19).Cells(2).Value
        r1.Fields("f40").Value = Dg3.Rows.Item(19).Cells(3).Value

        r1.Fields("f41").Value = Dg3.Rows.Item(20).Cells(2).Value
        r1.Fields("f42").Value = Dg3.Rows.Item(20).Cells(3).Value
        r1.Fields("f43").Value = Dg3.Rows.Item(21).Cells(2).Value
        r1.Fields("f44").Value = Dg3.Rows.Item(21).Cells(3).Value
        r1.Fields("f45").Value = Dg3.Rows.Item(22).Cells(2).Value
        r1.Fields("f46").Value = Dg3.Rows.Item(22).Cells(3).Value
        r1.Fields("f47").Value = Dg3.Rows.Item(23).Cells(2).Value
        r1.Fields("f48").Value = Dg3.Rows.Item(23).Cells(3).Value
        r1.Fields("f49").Value = Dg3.Rows.Item(24).Cells(2).Value
        r1.Fields("f50").Value = Dg3.Rows.Item(24).Cells(3).Value
        r1.Fields("f51").Value = Dg3.Rows.Item(25).Cells(2).Value
        r1.Fields("f52").Value = Dg3.Rows.Item(25).Cells(3).Value
        r1.Fields("f53").Value = Dg3.Rows.Item(26).Cells(2).Value
        r1.Fields("f54").Value = Dg3.Rows.Item(26).Cells(3).Value
        r1.Fields("f55").Value = Dg3.Rows.Item(27).Cells(2).Value
        r1.Fields("f56").Value = Dg3.Rows.Item(27).Cells(3).Value
        r1.Fields("f57").Value = Dg3.Rows.Item(28).Cells(2).Value
        r1.Fields("f58").Value = Dg3.Rows.Item(28).Cells(3).Value
        r1.Fields("f59").Value = Dg3.Rows.Item(29).Cells(2).Value
        r1.Fields("f60").Value = Dg3.Rows.Item(29).Cells(3).Value
        r1.Fields("f61").Value = Dg3.Rows.Item(30).Cells(2).Value
        r1.Fields("f62").Value = Dg3.Rows.Item(30).Cells(3).Value

        ' Apart from the grid fields, only serial, pcode, date and type are set. cocode, price,
        ' disc and the two shares are left unset on the type 2 row, since pricing is read only
        ' from type 1.
        r1.Fields("serial").Value = xser
        r1.Fields("pcode").Value = xpcode
        r1.Fields("date").Value = xdate
        r1.Fields("type").Value = 2
        ' The second Update stores the type 2 row. If it fails, the type 1 row is already stored
        ' and the earlier rows for the serial are already gone.
        r1.Update()

        ' Closing releases r1, so a later save or reload can open it again.
        r1.Close()
    End Sub
End Class

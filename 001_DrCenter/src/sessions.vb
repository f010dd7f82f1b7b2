Imports ADODB
''' <summary>
''' What the session editors (subling, subcut, blasma1) share: the patient and concentration
''' lists, one session row of a table, and its price split as skin_test and blood compute it.
''' </summary>
Module sessions
    ''' <summary>Fills a combo from a query, each item's data holding the code at its index.</summary>
    Sub fill_combo(ByVal c As ComboBox, ByVal sql As String, ByVal xname As String, ByVal xcode As String)
        Dim r As New Recordset, x As Integer
        r.Open(sql, db)
        c.Items.Clear()
        Do While Not r.EOF
            c.Items.Add(Trim(IIf(IsDBNull(r.Fields(xname).Value), " ", r.Fields(xname).Value)))
            VB6.SetItemData(c, x, r.Fields(xcode).Value)
            x = x + 1
            r.MoveNext()
        Loop
        r.Close()
    End Sub

    ''' <summary>Selects the item whose data is v (none when v is null or not listed).</summary>
    Sub set_item(ByVal c As ComboBox, ByVal v As Object)
        c.SelectedIndex = -1
        If IsDBNull(v) Then Exit Sub
        For x As Integer = 0 To c.Items.Count - 1
            If VB6.GetItemData(c, x) = v Then c.SelectedIndex = x
        Next
    End Sub

    ''' <summary>The session ser of table tbl, open for update (no row when ser is new).</summary>
    Function sess_rec(ByVal tbl As String, ByVal ser As Integer) As Recordset
        Dim cmd As New Command
        cmd.ActiveConnection = db
        cmd.CommandText = "select * from " & tbl & " where ser = ?"
        cmd.Parameters.Append(cmd.CreateParameter("ser", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, ser))
        sess_rec = New Recordset
        sess_rec.Open(cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Function

    ''' <summary>A new session takes the highest ser + 1.</summary>
    Function sess_ser(ByVal tbl As String) As Integer
        Dim r As New Recordset
        r.Open("select isnull(max(ser),0) + 1 as m from " & tbl, db)
        sess_ser = r.Fields("m").Value
        r.Close()
    End Function

    ''' <summary>
    ''' Writes price, disc, prs_pat, prs_com and cocode as skin_test and blood do: when the
    ''' patient's company covers this kind (its flag column = 1), the company's discount comes off
    ''' the price and the patient pays the category's percent of the rest; otherwise the patient
    ''' pays the whole price.
    ''' </summary>
    Sub sess_prices(ByVal r As Recordset, ByVal pcode As Integer, ByVal price As Single, ByVal flag As String)
        Dim cmd As New Command, r2 As New Recordset
        Dim comm As Short, dis As Integer, pr1 As Single = 100, pr As Single
        cmd.ActiveConnection = db
        cmd.CommandText = "SELECT patient.comp, company.disc AS cdisc, company." & flag & " AS flag, comp_cat.cat_pers FROM patient LEFT OUTER JOIN comp_cat ON patient.comp = comp_cat.ccode AND patient.comp_cat = comp_cat.cat_code LEFT OUTER JOIN company ON patient.comp = company.ccode where patient.pcode = ?"
        cmd.Parameters.Append(cmd.CreateParameter("pcode", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 4, pcode))
        r2.Open(cmd)
        If r2.RecordCount > 0 AndAlso IIf(IsDBNull(r2.Fields("flag").Value), 0, r2.Fields("flag").Value) = 1 Then
            pr1 = IIf(IsDBNull(r2.Fields("cat_pers").Value), 0, r2.Fields("cat_pers").Value)
            dis = IIf(IsDBNull(r2.Fields("cdisc").Value), 0, r2.Fields("cdisc").Value)
            comm = r2.Fields("comp").Value
        End If
        r2.Close()
        pr = price - price * dis / 100
        r.Fields("cocode").Value = comm
        r.Fields("price").Value = price
        r.Fields("disc").Value = dis
        r.Fields("prs_pat").Value = pr * pr1 / 100
        r.Fields("prs_com").Value = pr - pr * pr1 / 100
    End Sub
End Module

Imports ADODB
''' <summary>
''' Edit form for one row of table subcut. Load fills both lists and, when editing, shows the stored
''' session. Button2 writes the row with its price split through the sessions module and then
''' closes.
''' </summary>
Public Class subcut
    ''' <summary>
    ''' xnew is True when adding a session, and False when editing the session whose ser is xser.
    ''' </summary>
    Public xnew As Boolean
    Public xser As Integer
    ''' <summary>
    ''' Counts activations so the form is placed at 470,0 only the first time; later activations
    ''' keep where the user moved it.
    ''' </summary>
    Dim xopen As Integer
    Private Sub subcut_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If xopen = 0 Then
            Me.Location = New Point(470, 0)
            xopen = 1
        End If
    End Sub

    Private Sub subcut_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        xfrm = 0
        fill_combo(ComboBox1, "select * from patient order by pname", "pname", "pcode")
        fill_combo(ComboBox2, "select * from conc order by vlc", "vln", "vlc")
        If xnew = False Then
            ' xser must name an existing row here, because the fields are read without checking
            ' for an empty recordset.
            Dim r As Recordset = sess_rec("subcut", xser)
            TextBox1.Text = xser
            set_item(ComboBox1, r.Fields("pcode").Value)
            D1.Value = r.Fields("date").Value
            set_item(ComboBox2, r.Fields("type").Value)
            TextBox2.Text = IIf(IsDBNull(r.Fields("dose").Value), "", r.Fields("dose").Value)
            TextBox3.Text = IIf(IsDBNull(r.Fields("sign").Value), "", r.Fields("sign").Value)
            ' Shows the full price as stored; the discount and the patient/company split are
            ' recomputed from it on every save.
            TextBox4.Text = IIf(IsDBNull(r.Fields("price").Value), "", r.Fields("price").Value)
            r.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ComboBox1.SelectedIndex = -1 Then
            MsgBox("اختر المريض", , xapp)
            ComboBox1.Focus()
            Exit Sub
        End If
        Dim r As Recordset
        If xnew = True Then
            ' A new session gets its ser only at save time, as the highest ser + 1 (1 for an empty
            ' table). sess_rec then opens an empty set for that ser so AddNew can insert into it.
            xser = sess_ser("subcut")
            r = sess_rec("subcut", xser)
            r.AddNew()
            r.Fields("ser").Value = xser
        Else
            r = sess_rec("subcut", xser)
        End If
        r.Fields("pcode").Value = VB6.GetItemData(ComboBox1, ComboBox1.SelectedIndex)
        r.Fields("date").Value = D1.Value.Date
        ' The concentration is optional and no selection stores NULL, while a patient is required
        ' above.
        r.Fields("type").Value = If(ComboBox2.SelectedIndex = -1, DBNull.Value, VB6.GetItemData(ComboBox2, ComboBox2.SelectedIndex))
        r.Fields("dose").Value = Val(TextBox2.Text)
        r.Fields("sign").Value = TextBox3.Text
        ' Gives the full price and the company's vacc flag column. For example, price 200, company
        ' discount 10 and category percent 30 give disc 10, prs_pat 54 and prs_com 126.
        sess_prices(r, r.Fields("pcode").Value, Val(TextBox4.Text), "vacc")
        r.Update()
        r.Close()
        ' Runs after Update and Close, so subcut1 reads a table that already holds this row.
        subcut1.put_data()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class

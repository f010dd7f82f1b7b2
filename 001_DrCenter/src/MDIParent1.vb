''' <summary>
''' Main MDI window of the program: on load it runs set_menu, and each menu item or toolbar button
''' handler passes one child form to open_child, which places it inside this window, shows it and
''' activates it. Handlers whose Handles clause names both a menu item and a toolbar button let
''' either control open the same form. ToolStripButton5, 6 and 7 do not open a form here but call
''' tool_click with 1, 2 and 3. The class keeps no state of its own.
''' </summary>
Public Class MDIParent1

    ''' <summary>
    ''' set_menu runs before the window first appears, so whatever it does to the menus is in place
    ''' before any item can be clicked.
    ''' </summary>
    Private Sub MDIParent1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        set_menu()
    End Sub

    Private Sub open_child(ByVal frm As Form)
        ' Setting MdiParent before Show makes the form open inside this window from its first
        ' appearance.
        frm.MdiParent = Me
        frm.Show()
        ' Activate brings a form that is already open behind other children to the front and gives
        ' it focus; Show alone leaves an already visible form where it is.
        frm.Activate()
    End Sub

    ''' <summary>
    ''' The three toolbar buttons share tool_click and differ only in the number passed: button 5
    ''' gives 1, button 6 gives 2 and button 7 gives 3.
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton5.Click
        tool_click(1)
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton6.Click
        tool_click(2)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton7.Click
        tool_click(3)
    End Sub

    ''' <summary>
    ''' The menu item and ToolStripButton14 share this handler, so both open the same patient form.
    ''' </summary>
    Private Sub patient1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PatientDataToolStripMenuItem.Click, ToolStripButton14.Click
        open_child(patient1)
    End Sub

    Private Sub comp1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ComanyDataToolStripMenuItem.Click
        open_child(comp1)
    End Sub

    ''' <summary>
    ''' cash2 calls put_data on this same cash1 after each save.
    ''' </summary>
    Private Sub cash1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CashierDataToolStripMenuItem.Click
        open_child(cash1)
    End Sub

    Private Sub user1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UsersToolStripMenuItem.Click, ToolStripButton2.Click
        open_child(user1)
    End Sub

    Private Sub dr1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DoctorDataToolStripMenuItem.Click
        open_child(dr1)
    End Sub

    Private Sub dep_sort_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DepSortToolStripMenuItem.Click
        open_child(dep_sort)
    End Sub

    Private Sub items1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles بياناتالخدماتوالمستلزماتToolStripMenuItem.Click
        open_child(items1)
    End Sub

    Private Sub work1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles بياناتالعاملينToolStripMenuItem.Click
        open_child(work1)
    End Sub

    Private Sub depart1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DepartDataToolStripMenuItem.Click
        open_child(depart1)
    End Sub

    Private Sub reser1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ReservationToolStripMenuItem.Click, ToolStripButton9.Click
        open_child(reser1)
    End Sub

    Private Sub clinck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClinicDataToolStripMenuItem.Click, ToolStripButton4.Click
        open_child(clinck)
    End Sub

    Private Sub DRUGS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DrugsDataToolStripMenuItem.Click, ToolStripButton15.Click
        open_child(DRUGS)
    End Sub

    Private Sub dosag1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles بياناتالجرعاتToolStripMenuItem.Click
        open_child(dosag1)
    End Sub

    Private Sub pay1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PatientPaymentsToolStripMenuItem.Click, ToolStripButton13.Click
        open_child(pay1)
    End Sub

    Private Sub dailyexp1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExpansesToolStripMenuItem1.Click
        open_child(dailyexp1)
    End Sub

    Private Sub exp1_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExpansesDataToolStripMenuItem.Click, ToolStripButton8.Click
        open_child(exp1_1)
    End Sub

    Private Sub exp_rep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExpansesReportToolStripMenuItem.Click
        open_child(exp_rep)
    End Sub

    Private Sub f_c_rep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetailCashierReportToolStripMenuItem.Click, ToolStripButton12.Click
        open_child(f_c_rep)
    End Sub

    Private Sub acc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyReportToolStripMenuItem.Click
        open_child(acc)
    End Sub

    Private Sub doc_rep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DoctorReportToolStripMenuItem.Click
        open_child(doc_rep)
    End Sub

    Private Sub gen_rep_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClinicReportToolStripMenuItem.Click
        open_child(gen_rep)
    End Sub

    Private Sub report1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles تقريرالكشوفاتToolStripMenuItem.Click
        open_child(report1)
    End Sub

    Private Sub shift1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles الوردياتToolStripMenuItem.Click
        open_child(shift1)
    End Sub

    Private Sub clinc_report_Click(ByVal sender As Object, ByVal e As EventArgs) Handles تقريرالعياداتToolStripMenuItem.Click
        open_child(clinc_report)
    End Sub

    Private Sub loan1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles بياناتالسلفToolStripMenuItem.Click
        open_child(loan1)
    End Sub

    Private Sub subcut1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SubcutToolStripMenuItem.Click
        open_child(subcut1)
    End Sub

    ''' <summary>
    ''' blasma1 calls put_data on this blazma after each save, and the clinic form's Button19 opens
    ''' it with a patient's name in its TextBox1.
    ''' </summary>
    Private Sub blazma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlazmaToolStripMenuItem.Click
        open_child(blazma)
    End Sub

    ''' <summary>
    ''' subling1 is also opened from the clinic form's Button18 through show_sessions, which fills
    ''' its TextBox1 with the patient's name.
    ''' </summary>
    Private Sub subling1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SublingToolStripMenuItem.Click
        open_child(subling1)
    End Sub
End Class

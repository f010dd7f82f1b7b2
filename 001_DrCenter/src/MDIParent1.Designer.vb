<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Timer9 = New System.Windows.Forms.Timer(Me.components)
        Me.MainDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PatientDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComanyDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CashierDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DoctorDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DepartDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DepSortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.بياناتالخدماتوالمستلزماتToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.بياناتالعاملينToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DrugsDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.بياناتالجرعاتToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SittinngsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClinicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReservationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClinicDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SublingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubcutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlazmaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FinancialsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PatientPaymentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpansesDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpansesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.الوردياتToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.بياناتالسلفToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpansesReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailCashierReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CompanyReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DoctorReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ClinicReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.تقريرالكشوفاتToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.تقريرالعياداتToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainDataToolStripMenuItem, Me.ClinicToolStripMenuItem, Me.FinancialsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MainDataToolStripMenuItem
        '
        Me.MainDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PatientDataToolStripMenuItem, Me.ComanyDataToolStripMenuItem, Me.CashierDataToolStripMenuItem, Me.DoctorDataToolStripMenuItem, Me.DepartDataToolStripMenuItem, Me.DepSortToolStripMenuItem, Me.بياناتالخدماتوالمستلزماتToolStripMenuItem, Me.بياناتالعاملينToolStripMenuItem, Me.DrugsDataToolStripMenuItem, Me.بياناتالجرعاتToolStripMenuItem, Me.UsersToolStripMenuItem, Me.SittinngsToolStripMenuItem})
        Me.MainDataToolStripMenuItem.Name = "MainDataToolStripMenuItem"
        Me.MainDataToolStripMenuItem.Text = "البيانات الأساسية"
        '
        'PatientDataToolStripMenuItem
        '
        Me.PatientDataToolStripMenuItem.Name = "PatientDataToolStripMenuItem"
        Me.PatientDataToolStripMenuItem.Text = "بيانات المرضى"
        '
        'ComanyDataToolStripMenuItem
        '
        Me.ComanyDataToolStripMenuItem.Name = "ComanyDataToolStripMenuItem"
        Me.ComanyDataToolStripMenuItem.Text = "بيانات الشركات"
        '
        'CashierDataToolStripMenuItem
        '
        Me.CashierDataToolStripMenuItem.Name = "CashierDataToolStripMenuItem"
        Me.CashierDataToolStripMenuItem.Text = "بيانات الخزائن"
        '
        'DoctorDataToolStripMenuItem
        '
        Me.DoctorDataToolStripMenuItem.Name = "DoctorDataToolStripMenuItem"
        Me.DoctorDataToolStripMenuItem.Text = "بيانات الأطباء"
        '
        'DepartDataToolStripMenuItem
        '
        Me.DepartDataToolStripMenuItem.Name = "DepartDataToolStripMenuItem"
        Me.DepartDataToolStripMenuItem.Text = "بيانات العيادات"
        '
        'DepSortToolStripMenuItem
        '
        Me.DepSortToolStripMenuItem.Name = "DepSortToolStripMenuItem"
        Me.DepSortToolStripMenuItem.Text = "ترتيب العيادات"
        '
        'بياناتالخدماتوالمستلزماتToolStripMenuItem
        '
        Me.بياناتالخدماتوالمستلزماتToolStripMenuItem.Name = "بياناتالخدماتوالمستلزماتToolStripMenuItem"
        Me.بياناتالخدماتوالمستلزماتToolStripMenuItem.Text = "بيانات الخدمات والمستلزمات"
        '
        'بياناتالعاملينToolStripMenuItem
        '
        Me.بياناتالعاملينToolStripMenuItem.Name = "بياناتالعاملينToolStripMenuItem"
        Me.بياناتالعاملينToolStripMenuItem.Text = "بيانات العاملين"
        '
        'DrugsDataToolStripMenuItem
        '
        Me.DrugsDataToolStripMenuItem.Name = "DrugsDataToolStripMenuItem"
        Me.DrugsDataToolStripMenuItem.Text = "بيانات الأدوية"
        '
        'بياناتالجرعاتToolStripMenuItem
        '
        Me.بياناتالجرعاتToolStripMenuItem.Name = "بياناتالجرعاتToolStripMenuItem"
        Me.بياناتالجرعاتToolStripMenuItem.Text = "بيانات الجرعات"
        '
        'UsersToolStripMenuItem
        '
        Me.UsersToolStripMenuItem.Name = "UsersToolStripMenuItem"
        Me.UsersToolStripMenuItem.Text = "المستخدمين"
        '
        'SittinngsToolStripMenuItem
        '
        Me.SittinngsToolStripMenuItem.Name = "SittinngsToolStripMenuItem"
        Me.SittinngsToolStripMenuItem.Text = "الإعدادات"
        '
        'ClinicToolStripMenuItem
        '
        Me.ClinicToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReservationToolStripMenuItem, Me.ClinicDataToolStripMenuItem, Me.SublingToolStripMenuItem, Me.SubcutToolStripMenuItem, Me.BlazmaToolStripMenuItem})
        Me.ClinicToolStripMenuItem.Name = "ClinicToolStripMenuItem"
        Me.ClinicToolStripMenuItem.Text = "العيادة"
        '
        'ReservationToolStripMenuItem
        '
        Me.ReservationToolStripMenuItem.Name = "ReservationToolStripMenuItem"
        Me.ReservationToolStripMenuItem.Text = "الحجز"
        '
        'ClinicDataToolStripMenuItem
        '
        Me.ClinicDataToolStripMenuItem.Name = "ClinicDataToolStripMenuItem"
        Me.ClinicDataToolStripMenuItem.Text = "الكشف"
        '
        'SublingToolStripMenuItem
        '
        Me.SublingToolStripMenuItem.Name = "SublingToolStripMenuItem"
        Me.SublingToolStripMenuItem.Text = "جلسات تحت اللسان"
        '
        'SubcutToolStripMenuItem
        '
        Me.SubcutToolStripMenuItem.Name = "SubcutToolStripMenuItem"
        Me.SubcutToolStripMenuItem.Text = "جلسات تحت الجلد"
        '
        'BlazmaToolStripMenuItem
        '
        Me.BlazmaToolStripMenuItem.Name = "BlazmaToolStripMenuItem"
        Me.BlazmaToolStripMenuItem.Text = "جلسات البلازما"
        '
        'FinancialsToolStripMenuItem
        '
        Me.FinancialsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PatientPaymentsToolStripMenuItem, Me.ExpansesDataToolStripMenuItem, Me.ExpansesToolStripMenuItem1, Me.الوردياتToolStripMenuItem, Me.بياناتالسلفToolStripMenuItem, Me.ExpansesReportToolStripMenuItem, Me.DetailCashierReportToolStripMenuItem, Me.CompanyReportToolStripMenuItem, Me.DoctorReportToolStripMenuItem, Me.ClinicReportToolStripMenuItem, Me.تقريرالكشوفاتToolStripMenuItem, Me.تقريرالعياداتToolStripMenuItem})
        Me.FinancialsToolStripMenuItem.Name = "FinancialsToolStripMenuItem"
        Me.FinancialsToolStripMenuItem.Text = "الحسابات"
        '
        'PatientPaymentsToolStripMenuItem
        '
        Me.PatientPaymentsToolStripMenuItem.Name = "PatientPaymentsToolStripMenuItem"
        Me.PatientPaymentsToolStripMenuItem.Text = "المدفوعات"
        '
        'ExpansesDataToolStripMenuItem
        '
        Me.ExpansesDataToolStripMenuItem.Name = "ExpansesDataToolStripMenuItem"
        Me.ExpansesDataToolStripMenuItem.Text = "بنود المصروفات"
        '
        'ExpansesToolStripMenuItem1
        '
        Me.ExpansesToolStripMenuItem1.Name = "ExpansesToolStripMenuItem1"
        Me.ExpansesToolStripMenuItem1.Text = "المصروفات اليومية"
        '
        'الوردياتToolStripMenuItem
        '
        Me.الوردياتToolStripMenuItem.Name = "الوردياتToolStripMenuItem"
        Me.الوردياتToolStripMenuItem.Text = "الورديات"
        '
        'بياناتالسلفToolStripMenuItem
        '
        Me.بياناتالسلفToolStripMenuItem.Name = "بياناتالسلفToolStripMenuItem"
        Me.بياناتالسلفToolStripMenuItem.Text = "السلف"
        '
        'ExpansesReportToolStripMenuItem
        '
        Me.ExpansesReportToolStripMenuItem.Name = "ExpansesReportToolStripMenuItem"
        Me.ExpansesReportToolStripMenuItem.Text = "تقرير المصروفات"
        '
        'DetailCashierReportToolStripMenuItem
        '
        Me.DetailCashierReportToolStripMenuItem.Name = "DetailCashierReportToolStripMenuItem"
        Me.DetailCashierReportToolStripMenuItem.Text = "تقرير الخزينة"
        '
        'CompanyReportToolStripMenuItem
        '
        Me.CompanyReportToolStripMenuItem.Name = "CompanyReportToolStripMenuItem"
        Me.CompanyReportToolStripMenuItem.Text = "كشف حساب"
        '
        'DoctorReportToolStripMenuItem
        '
        Me.DoctorReportToolStripMenuItem.Name = "DoctorReportToolStripMenuItem"
        Me.DoctorReportToolStripMenuItem.Text = "تقرير الأطباء"
        '
        'ClinicReportToolStripMenuItem
        '
        Me.ClinicReportToolStripMenuItem.Name = "ClinicReportToolStripMenuItem"
        Me.ClinicReportToolStripMenuItem.Text = "تقرير العيادات والخدمات"
        '
        'تقريرالكشوفاتToolStripMenuItem
        '
        Me.تقريرالكشوفاتToolStripMenuItem.Name = "تقريرالكشوفاتToolStripMenuItem"
        Me.تقريرالكشوفاتToolStripMenuItem.Text = "تقرير الكشوفات"
        '
        'تقريرالعياداتToolStripMenuItem
        '
        Me.تقريرالعياداتToolStripMenuItem.Name = "تقريرالعياداتToolStripMenuItem"
        Me.تقريرالعياداتToolStripMenuItem.Text = "تقرير العيادات"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton14, Me.ToolStripButton9, Me.ToolStripButton4, Me.ToolStripButton15, Me.ToolStripButton8, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton16})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStrip1.Size = New System.Drawing.Size(1024, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Text = "إضافة"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Text = "تعديل"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Text = "حذف"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Text = "المرضى"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Text = "الحجز"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Text = "الكشف"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Text = "الأدوية"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Text = "المصروفات"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Text = "الخزينة"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Text = "المدفوعات"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "المستخدمين"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Text = "الإعدادات"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Text = ""
        '
        'Timer9
        '
        Me.Timer9.Interval = 1000
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MDIParent1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "Dr Center"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer9 As System.Windows.Forms.Timer
    Friend WithEvents MainDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClinicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinancialsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PatientDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComanyDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashierDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoctorDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepartDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DepSortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents بياناتالخدماتوالمستلزماتToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents بياناتالعاملينToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrugsDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents بياناتالجرعاتToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SittinngsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReservationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClinicDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SublingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubcutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlazmaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PatientPaymentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpansesDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpansesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents الوردياتToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents بياناتالسلفToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpansesReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailCashierReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoctorReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClinicReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents تقريرالكشوفاتToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents تقريرالعياداتToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
End Class

' Shows one of six Crystal Reports in CrystalReportViewer1, chosen by xtype when the form loads.
' Callers must set xtype and the report's inputs before showing the form. Cases 1 and 3–6 build
' one ConnectionInfo from xsqldata and xnet_pass and apply it to every table of the loaded report.
' Text objects are then filled from the public fields (case 1) or from controls on the report1 and
' doc_rep forms (cases 4–6), and the document is handed to the viewer. Closing the form closes
' whatever ReportDocument the viewer holds.
Imports ADODB
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frm_prn
    ''' <summary>
    ''' Only case 1 reads xvar1–xvar5. It copies them in order into the text objects text9, text1,
    ''' text2, text3 and text10.
    ''' </summary>
    Public xvar1 As String 'اسم العيادة 
    Public xvar2 As String 'اسم الصنف
    Public xvar3 As String 'عنوان 1
    Public xvar4 As String 'عنوان 2 
    Public xvar5 As String 'الفترة 
    Public xtitl As String 'عنوان التقرير
    Public xtit2 As String ' عنوا ن تقرير الحركة 
    ''' <summary>
    ''' Load reads this once, so it must be set before the form is shown. Any value outside 1–6
    ''' matches no case and leaves the viewer with no report.
    ''' </summary>
    Public xtype As Int16 'نوع التقرير
    Public xrem As String ' البحث 
    Public xvar6 As String ' 22400
    Public xvar7 As String '22401
    Public xtot1 As String
    Public xtot2 As String
    Public xtot3 As String
    Public xtot4 As String
    Public xtot5 As String
    Public xtot6 As String
    Public xtot7 As String

    Private Sub CrystalReportViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportViewer1.Load

    End Sub

    ' The report Load opened is closed with the form; the next Load opens a new one.
    Private Sub frm_prn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' When xtype matched no case, ReportSource stays Nothing. The TypeOf test is then false,
        ' so Close is never called on a missing document.
        If TypeOf CrystalReportViewer1.ReportSource Is ReportDocument Then CType(CrystalReportViewer1.ReportSource, ReportDocument).Close()
    End Sub

    ''' <summary>
    ''' Each case creates its own ReportDocument, so nothing carries over between forms. Only the
    ''' chosen case touches the viewer.
    ''' </summary>
    Private Sub frm_prn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case xtype
            Case 1

                ' Blocks the UI thread for 2000 ms before the report is loaded, so the form does
                ' not respond during that time.
                System.Threading.Thread.Sleep(2000)
                Dim aa As New ReportDocument
                ' The .rpt path is built from the application directory, so the report files must
                ' sit next to the executable.
                aa.Load(My.Application.Info.DirectoryPath & "\prn1.rpt")

                Dim crTableLogoninfo As New TableLogOnInfo
                Dim crConnectionInfo As New ConnectionInfo
                ' Trim removes surrounding spaces from the database name before it is used.
                With crConnectionInfo
                    .DatabaseName = Trim(xsqldata)
                    .UserID = "sa"
                    .Password = xnet_pass
                End With

                Dim CrTables As Tables
                Dim CrTable As Table
                CrTables = aa.Database.Tables
                ' Logon info is held per table, so the shared connection is copied into each
                ' table's LogOnInfo and applied one table at a time.
                For Each CrTable In CrTables
                    crTableLogoninfo = CrTable.LogOnInfo
                    crTableLogoninfo.ConnectionInfo = crConnectionInfo
                    CrTable.ApplyLogOnInfo(crTableLogoninfo)
                Next


                ' ReportObjects is looked up by name, so these names must match objects that exist
                ' in prn1.rpt.
                Dim t1 As TextObject = aa.ReportDefinition.ReportObjects("text9")
                t1.Text = xvar1
                Dim t2 As TextObject = aa.ReportDefinition.ReportObjects("text1")
                t2.Text = xvar2
                Dim t3 As TextObject = aa.ReportDefinition.ReportObjects("text2")
                t3.Text = xvar3
                Dim t4 As TextObject = aa.ReportDefinition.ReportObjects("text3")
                t4.Text = xvar4
                Dim t5 As TextObject = aa.ReportDefinition.ReportObjects("text10")
                t5.Text = xvar5
                ' Refresh runs after the texts and logon are set, so the report is fetched with
                ' those values.
                aa.Refresh()
                CrystalReportViewer1.ReportSource = aa
            Case 2

                System.Threading.Thread.Sleep(2000)
                Dim aa As New ReportDocument
                ' No logon info is applied here, so prn2.rpt runs with the connection settings
                ' stored in the file itself.
                aa.Load(My.Application.Info.DirectoryPath & "\prn2.rpt")

                CrystalReportViewer1.ReportSource = aa

            Case 3
                ' The default printer is switched to xR_printer before the report loads. Cases 3–6
                ' all do this; cases 1 and 2 do not.
                SetDefaultPrinter(xR_printer)

                Dim aa As New ReportDocument
                aa.Load(My.Application.Info.DirectoryPath & "\CrystalReport11.rpt")
                Dim crTableLogoninfo_1a As New TableLogOnInfo
                Dim crConnectionInfo_1a As New ConnectionInfo
                With crConnectionInfo_1a
                    .DatabaseName = Trim(xsqldata)
                    .UserID = "sa"
                    .Password = xnet_pass
                End With

                Dim CrTables_1a As Tables
                Dim CrTable_1a As Table
                CrTables_1a = aa.Database.Tables
                For Each CrTable_1a In CrTables_1a
                    crTableLogoninfo_1a = CrTable_1a.LogOnInfo
                    crTableLogoninfo_1a.ConnectionInfo = crConnectionInfo_1a
                    CrTable_1a.ApplyLogOnInfo(crTableLogoninfo_1a)
                Next
                ' Fills the report parameter "xuser" with one discrete value, xuser_code, so the
                ' report receives the current user code.
                Dim arParams As New ParameterValues
                Dim discreteParam As New ParameterDiscreteValue
                discreteParam.Value = xuser_code
                arParams.Add(discreteParam)
                aa.DataDefinition.ParameterFields("xuser").ApplyCurrentValues(arParams)

                CrystalReportViewer1.ReportSource = aa

            Case 4

                SetDefaultPrinter(xR_printer)

                Dim aa As New ReportDocument
                aa.Load(My.Application.Info.DirectoryPath & "\rep_1.rpt")
                Dim crTableLogoninfo_1 As New TableLogOnInfo
                Dim crConnectionInfo_1 As New ConnectionInfo
                With crConnectionInfo_1
                    .DatabaseName = Trim(xsqldata)
                    .UserID = "sa"
                    .Password = xnet_pass
                End With

                Dim CrTables_1 As Tables
                Dim CrTable_1 As Table
                CrTables_1 = aa.Database.Tables
                For Each CrTable_1 In CrTables_1
                    crTableLogoninfo_1 = CrTable_1.LogOnInfo
                    crTableLogoninfo_1.ConnectionInfo = crConnectionInfo_1
                    CrTable_1.ApplyLogOnInfo(crTableLogoninfo_1)
                Next

                ' t21 is reused as a cursor: each assignment points it at another text object
                ' before that object's Text is set.
                Dim t21 As TextObject = aa.ReportDefinition.ReportObjects("text7")


                ' An empty ComboBox5 blanks the doctor-name line and the six summary texts
                ' (text12–15, text18, text20). Otherwise these take the doctor name and the values
                ' of report1's Label8–11, Label13 and Label15.
                If report1.ComboBox5.Text = "" Then
                    t21.Text = ""

                    t21 = aa.ReportDefinition.ReportObjects("text12")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text13")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text14")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text15")
                    t21.Text = ""

                    t21 = aa.ReportDefinition.ReportObjects("text18")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text20")
                    t21.Text = ""

                Else

                    t21.Text = "اسم الطبيب : " & report1.ComboBox5.Text
                    t21 = aa.ReportDefinition.ReportObjects("text12")
                    t21.Text = report1.Label8.Text
                    t21 = aa.ReportDefinition.ReportObjects("text13")
                    t21.Text = report1.Label9.Text
                    t21 = aa.ReportDefinition.ReportObjects("text14")
                    t21.Text = report1.Label10.Text
                    t21 = aa.ReportDefinition.ReportObjects("text15")
                    t21.Text = report1.Label11.Text

                    t21 = aa.ReportDefinition.ReportObjects("text18")
                    t21.Text = report1.Label13.Text
                    t21 = aa.ReportDefinition.ReportObjects("text20")
                    t21.Text = report1.Label15.Text
                End If
                t21 = aa.ReportDefinition.ReportObjects("text16")
                ' The period line uses report1's D1 and D2. Date drops the time of day, but
                ' ToString still prints a midnight time in the current culture's format.
                t21.Text = "الفترة من : " & report1.D1.Value.Date.ToString & " الي : " & report1.D2.Value.Date.ToString

                CrystalReportViewer1.ReportSource = aa

            Case 5

                SetDefaultPrinter(xR_printer)

                Dim aa As New ReportDocument


                aa.Load(My.Application.Info.DirectoryPath & "\rep_2.rpt")
                Dim crTableLogoninfo_2 As New TableLogOnInfo
                Dim crConnectionInfo_2 As New ConnectionInfo
                With crConnectionInfo_2
                    .DatabaseName = Trim(xsqldata)
                    .UserID = "sa"
                    .Password = xnet_pass
                End With

                Dim CrTables_2 As Tables
                Dim CrTable_2 As Table
                CrTables_2 = aa.Database.Tables
                For Each CrTable_2 In CrTables_2
                    crTableLogoninfo_2 = CrTable_2.LogOnInfo
                    crTableLogoninfo_2.ConnectionInfo = crConnectionInfo_2
                    CrTable_2.ApplyLogOnInfo(crTableLogoninfo_2)
                Next

                ' text7 is set from ComboBox5 here. The branch starting below then assigns text7
                ' again under the same condition, so its final value follows the same rule.
                Dim t21 As TextObject = aa.ReportDefinition.ReportObjects("text7")

                If report1.ComboBox5.Text <> "" Then
                    t21.Text = "اسم الطبيب : " & report1.ComboBox5.Text
                Else
                    t21.Text = ""
                End If

                t21 = aa.ReportDefinition.ReportObjects("text9")
                t21.Text = "الفترة من : " & report1.D1.Value.Date.ToString & " الي : " & report1.D2.Value.Date.ToString
                t21 = aa.ReportDefinition.ReportObjects("text7")
                ' Unlike case 4, an empty ComboBox5 here also sets text1 to a fixed "total"
                ' caption and blanks text4 and text5. The other objects follow the same pattern as
                ' case 4.
                If report1.ComboBox5.Text = "" Then
                    t21.Text = ""

                    t21 = aa.ReportDefinition.ReportObjects("text12")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text13")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text14")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text15")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text1")
                    t21.Text = "الاجمالي"
                    t21 = aa.ReportDefinition.ReportObjects("text4")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text5")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text18")
                    t21.Text = ""
                    t21 = aa.ReportDefinition.ReportObjects("text20")
                    t21.Text = ""
                Else

                    t21.Text = "اسم الطبيب : " & report1.ComboBox5.Text
                    t21 = aa.ReportDefinition.ReportObjects("text12")
                    t21.Text = report1.Label8.Text
                    t21 = aa.ReportDefinition.ReportObjects("text13")
                    t21.Text = report1.Label9.Text
                    t21 = aa.ReportDefinition.ReportObjects("text14")
                    t21.Text = report1.Label10.Text
                    t21 = aa.ReportDefinition.ReportObjects("text15")
                    t21.Text = report1.Label11.Text

                    t21 = aa.ReportDefinition.ReportObjects("text18")
                    t21.Text = report1.Label13.Text
                    t21 = aa.ReportDefinition.ReportObjects("text20")
                    t21.Text = report1.Label15.Text
                End If

                CrystalReportViewer1.ReportSource = aa

            Case 6
                SetDefaultPrinter(xR_printer)

                Dim aa As New ReportDocument
                aa.Load(My.Application.Info.DirectoryPath & "\rep_3.rpt")
                Dim crTableLogoninfo_1 As New TableLogOnInfo
                Dim crConnectionInfo_1 As New ConnectionInfo
                With crConnectionInfo_1
                    .DatabaseName = Trim(xsqldata)
                    .UserID = "sa"
                    .Password = xnet_pass
                End With

                Dim CrTables_1 As Tables
                Dim CrTable_1 As Table
                CrTables_1 = aa.Database.Tables
                For Each CrTable_1 In CrTables_1
                    crTableLogoninfo_1 = CrTable_1.LogOnInfo
                    crTableLogoninfo_1.ConnectionInfo = crConnectionInfo_1
                    CrTable_1.ApplyLogOnInfo(crTableLogoninfo_1)
                Next
                Dim t21 As TextObject = aa.ReportDefinition.ReportObjects("text14")
                ' Case 6 takes its period dates from doc_rep's D1 and D2, not from report1. That
                ' form must therefore be populated before this report opens.
                t21.Text = "الفترة من : " & doc_rep.D1.Value.Date.ToString & " الي : " & doc_rep.D2.Value.Date.ToString

                CrystalReportViewer1.ReportSource = aa
        End Select

    End Sub

End Class

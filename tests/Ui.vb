Imports System.Threading
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's forms live on one thread, as in the program; each test body runs there.
''' Message boxes and the program's own modal dialogs are answered by a timer on that thread.
''' </summary>
Friend Module Ui
    Private ctl As Control
    Private ready As New ManualResetEvent(False)
    ''' <summary>The texts of the message boxes shown since the last Run.</summary>
    Public Messages As New List(Of String)
    ''' <summary>How the next message boxes are answered.</summary>
    Public Reply As DialogResult = DialogResult.Yes
    Private dialogs As New Queue(Of Action(Of Form))
    Private seen As New HashSet(Of Form)

    ''' <summary>The program's default form instances (My.Forms).</summary>
    Public Function F() As Dr_Center.My.MyProject.MyForms
        Return Dr_Center.My.MyProject.Forms
    End Function

    Private Sub start()
        If ctl IsNot Nothing Then Return
        Dim t As New Thread(Sub()
                                ' An exception in an event handler fails the test instead of showing a dialog.
                                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                ctl = New Control
                                ctl.CreateControl()
                                ' Two timers: a message box that a dialog's answer brings is answered by
                                ' the other one while the first is busy.
                                For Each h In New EventHandler() {AddressOf answer_messages, AddressOf answer_dialogs}
                                    Dim tm As New System.Windows.Forms.Timer With {.Interval = 200}
                                    AddHandler tm.Tick, h
                                    tm.Start()
                                Next
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs a test body on the forms' thread.</summary>
    Public Sub Run(ByVal body As Action)
        start()
        Dim err As Exception = Nothing
        Messages.Clear()
        Reply = DialogResult.Yes
        dialogs.Clear()
        ctl.Invoke(New MethodInvoker(Sub()
                                         Try
                                             ' Each test starts with no form of an earlier test open.
                                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                 f.Close()
                                             Next
                                             body()
                                         Catch ex As Exception
                                             err = ex
                                         End Try
                                     End Sub))
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>The next modal form the program shows (not a message box) is handed to act.</summary>
    Public Sub OnDialog(ByVal act As Action(Of Form))
        dialogs.Enqueue(act)
    End Sub

    Private Function modal_forms() As List(Of Form)
        Return Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList()
    End Function

    Private Sub answer_messages(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm In modal_forms()
            Dim fi = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi Is Nothing Then Continue For
            Messages.Add(CStr(fi.GetValue(frm)))
            Dim buttons = CType(frm.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), MessageBoxButtons)
            frm.DialogResult = If(buttons = MessageBoxButtons.OK, DialogResult.OK, Reply)
        Next
    End Sub

    Private Sub answer_dialogs(ByVal sender As Object, ByVal e As EventArgs)
        seen.RemoveWhere(Function(x) Not x.Visible)
        For Each frm In modal_forms()
            If frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance) IsNot Nothing Then Continue For
            ' A dialog seen for the first time has a tick to finish loading.
            If dialogs.Count > 0 AndAlso Not seen.Add(frm) Then dialogs.Dequeue()(frm)
        Next
    End Sub

    ''' <summary>
    ''' Points the start's settings record at the test database, opens it through the start's own
    ''' routine, and sets the state a licensed login leaves: this user, all rights on.
    ''' </summary>
    Public Sub Login()
        Dim ss As New Dr_Center.Module1.ztype
        ss.xserver = "127.0.0.1,14330"
        ss.xdata = If(Environment.GetEnvironmentVariable("DRC_TEST_DB"), "drcenter_test")
        Dim f As Integer = FreeFile()
        FileOpen(f, AppDomain.CurrentDomain.BaseDirectory & "/datacon.stk", OpenMode.Random, , , Len(ss))
        FilePut(f, ss, 1)
        FileClose(f)
        If Dr_Center.Module1.db Is Nothing Then Dr_Center.My.MyApplication.open_db()
        ' Each test starts from the schema's own rows: every table emptied, the seed rows put back.
        Dim tables As New List(Of String)
        Using c As New SqlClient.SqlConnection(Dr_Center.Module1.cnn.ConnectionString)
            c.Open()
            Dim r = New SqlClient.SqlCommand("select table_name from information_schema.tables where table_schema = 'public' and table_type = 'BASE TABLE'", c).ExecuteReader()
            While r.Read()
                tables.Add(r.GetString(0))
            End While
        End Using
        Exec("truncate table " & String.Join(", ", tables))
        For Each l In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../001_DrCenter/db/schema.sql"))
            If l.StartsWith("INSERT INTO") Then Exec(l)
        Next
        Dr_Center.Module1.xuser = "test"
        Dr_Center.Module1.xuser_code = 1
        Dr_Center.Module1.xuser_perm = New String("1", 254)
        Dr_Center.Module1.xperm = New String("0", 254)
        Dr_Center.Module1.xapp = "Dr Center"
        Dr_Center.Module1.xR_printer = ""
        Dr_Center.Module1.xC_printer = ""
        Dr_Center.Module1.xD_port = ""
    End Sub

    ''' <summary>The toolbar's add (1), edit (2) and delete (3): tool_click on the active list.</summary>
    Public Sub Tool(ByVal n As Integer)
        Select Case n
            Case 1 : F.MDIParent1.ToolStripButton5.PerformClick()
            Case 2 : F.MDIParent1.ToolStripButton6.PerformClick()
            Case 3 : F.MDIParent1.ToolStripButton7.PerformClick()
        End Select
    End Sub

    ''' <summary>The texts of one grid column, top to bottom.</summary>
    Public Function Column(ByVal g As DataGridView, ByVal c As Integer) As String()
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(c).Value)).ToArray()
    End Function

    ''' <summary>Runs a statement on the test database (a test's setup).</summary>
    Public Sub Exec(ByVal text As String)
        Scalar(text)
    End Sub

    ''' <summary>The first value a query reads from the test database (a test's check).</summary>
    Public Function Scalar(ByVal text As String) As Object
        Using c As New SqlClient.SqlConnection(Dr_Center.Module1.cnn.ConnectionString)
            c.Open()
            Return New SqlClient.SqlCommand(text, c).ExecuteScalar()
        End Using
    End Function
End Module

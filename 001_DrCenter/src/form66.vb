Imports ADODB
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Login form for the application: its Load handler prepares the database and checks dates before
''' the form is shown, and the OK handler decides who the user is and sets the shared user globals
''' before the form closes.
''' </summary>
Friend Class form66
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Shared between the two halves of cmd_ok_Click: first it looks the password up in the users
	''' table, then it is reopened on the basic table after a successful login.
	''' </summary>
	Dim r2 As Recordset
	''' <summary>
	''' Flag read from the we_.www file during Load. It is 0 when that file is absent. When it
	''' equals 1555, the maintenance dialog and the MDIParent1.Timer9 start are both skipped after a
	''' special login.
	''' </summary>
	Dim we_f As Integer
	''' <summary>
	''' Tries three login routes in order: the general password in xgenpass, then a code computed
	''' from zymac and chk_pass, then a lookup in the users table. Only after one of them succeeds
	''' does it compute permission flags, load printer settings and close the form.
	''' </summary>
	Private Sub cmd_ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_ok.Click
		Dim Pshow As print_p
		Dim db_pos As Integer
		Dim q_1 As Recordset
		Dim sg As String
		Dim xsum As Double
		' The Handles clause passes the button as sender, so this empty-text guard only applies
		' when the handler is called with the text box as sender. In that case focus moves to
		' Cancel instead of trying to log in.
		If VB.TypeName(eventSender) = "TextBox" Then
			If Trim(text1.Text) = "" Then
				cmd_cancel.Focus()
				Exit Sub
			End If

		End If
		' ZApass and Tprg_ are set before any check, so they hold the typed text even when the
		' login is then refused.
		ZApass = text1.Text
		Tprg_ = "Employ"

		r2 = New Recordset

		write_log("form66 >>>>> 5 ")
		' Requiring a non-blank xgenpass keeps a blank general password from matching an empty
		' entry.
		If text1.Text = Trim(xgenpass) And Trim(xgenpass) <> "" Then
			write_log("form66 >>>>> qq 1 ")
			If we_f <> 1555 Then
				' The table may already exist; errors are suppressed only around the CREATE and
				' turned back on straight after it.
				On Error Resume Next
				db.Execute("CREATE TABLE [dbo].[pass_per](pass nvarchar(100) NULL,) ")
				On Error GoTo 0
				q_1 = New Recordset

				' pass_per holds refused passwords. If the typed text appears there, the login is
				' rejected even though it matched the general password.
				q_1.Open(PassCommand("select * from pass_per where pass = ?"), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
				If q_1.RecordCount > 0 Then
					MsgBox("كلمه السر خظأ")
					text1.Focus()
					q_1.Close()
					Exit Sub
				Else
					q_1.Close()
				End If
				' maint_src must set ygo to True while it is open. Otherwise End terminates the
				' whole process rather than just closing this form.
				ygo = False
				maint_src.ShowDialog()
				If Not ygo Then
					End
				End If
			End If
			If we_f <> 1555 Then MDIParent1.Timer9.Enabled = True
			write_log("form66 >>>>> qq 2 ")
			xuser = "مدير الحسابات"
			' A general-password login gets a permission string of 254 "1" characters, together
			' with fixed user code 1 and yWdr_code 9999.
			xuser_perm = New String("1", 254)
			xuser_code = 1
			yWdr_code = 9999
			write_log("form66 >>>>> qq 3 ")
		Else
			write_log("form66 >>>>> ww 1 ")
			sg = chk_pass()

			sg = Trim(zymac)

			write_log("form66 >>>>> 5 " & encod_txt(sg))
			xsum = 0
			' Adds up the character codes of the trimmed zymac value. For example, "AB" gives 65 +
			' 66 = 131.
			For db_pos = 1 To Len(Trim(sg))
				xsum = xsum + Asc(Mid(sg, (db_pos), 1))
			Next
			' The expression is evaluated as a number and then stored as text in sg. For example,
			' with xsum = 131 and chk_pass() yielding 5, sg becomes "1310136" (131 + 5 + 1310000).
			sg = xsum + chk_pass() + (xsum * 10000)


			' Leading and trailing spaces in the typed text are ignored here, but the pass_per
			' lookup below binds the untrimmed text.
			If Trim(text1.Text) = sg Then
				write_log("form66 >>>>> www 1 ")
				On Error Resume Next
				db.Execute("CREATE TABLE [dbo].[pass_per](pass nvarchar(100) NULL,) ")
				On Error GoTo 0
				q_1 = New Recordset

				' Same refusal check as the general-password route. The computed code is rejected
				' if it appears in pass_per.
				q_1.Open(PassCommand("select * from pass_per where pass = ?"), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
				If q_1.RecordCount > 0 Then
					MsgBox("كلمة المرور غير صحيحة")
					text1.Focus()
					q_1.Close()
					Exit Sub
				Else
					q_1.Close()
				End If
				If we_f <> 1555 Then MDIParent1.Timer9.Enabled = True
				xuser = "مدير الحسابات"
				xuser_perm = New String("1", 254)
				xuser_code = 1
				yWdr_code = 9999

			Else
				write_log("form66 >>>>> www 2 ")
				' No connection is passed because the Command built by PassCommand already carries
				' db as its ActiveConnection.
				r2.Open(PassCommand("select * from [users] where [pass] = ?"))
				' A record count of zero means no user has this password, so the form stays open
				' with focus back on the text box.
				If r2.RecordCount = 0 Then
					write_log("form66 >>>>> pass wrong ")
					MsgBox("كلمة المرور غير صحيحة")
					text1.Focus()
					r2.Close()
					Exit Sub
				End If
				' When several users share a password, the fields come from whichever row the
				' recordset puts first.
				xuser = r2.Fields("Name").Value
				xuser_perm = r2.Fields("perm").Value
				xuser_code = r2.Fields("code").Value
				' A NULL dr column becomes 0 in yWdr_code.
				yWdr_code = IIf(IsDBNull(r2.Fields("dr").Value), 0, r2.Fields("dr").Value)

				r2.Close()
			End If
		End If
		' These three permission values are computed on every successful route, with category
		' codes 201, 202 and 203, after the user globals have been set.
		pub_xlist_b = get_cat_perm(xperm, 201, 1, xc_c, xdd1, xdd2, xdd3)
		pub_xlis_srt_show = get_cat_perm(xperm, 202, 1, xc_c, xdd1, xdd2, xdd3)
		pub_def_dr = get_cat_perm(xperm, 203, 1, xc_c, xdd1, xdd2, xdd3)


		' Stops the logo animation that Load started.
		Timer1.Enabled = False
		write_log("form66 >>>>> pass ok ")
		r2.Open("SELECT * FROM basic", db)
		Dim iFreeFile As Integer


		iFreeFile = FreeFile()

		' print_path.stk is opened as a random-access file whose record length is the size of one
		' print_p structure. Record 1 supplies the port and the two printer names.
		FileOpen(iFreeFile, My.Application.Info.DirectoryPath & "\print_path.stk", OpenMode.Random, , , Len(Pshow))
		FileGet(iFreeFile, Pshow, 1)
		FileClose(iFreeFile)
		xD_port = Pshow.xport
		xR_printer = Pshow.r_printer
		xC_printer = Pshow.c_printer


		Me.Close()

	End Sub
	''' <summary>
	''' Builds a Command on db that binds the current text box value as a single Unicode input
	''' parameter of up to 100 characters. The SQL passed in must therefore contain exactly one "?"
	''' placeholder.
	''' </summary>
	Private Function PassCommand(ByVal sql As String) As ADODB.Command
		Dim cmd As New ADODB.Command
		cmd.ActiveConnection = db
		cmd.CommandText = sql
		cmd.Parameters.Append(cmd.CreateParameter("pass", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 100, text1.Text))
		Return cmd
	End Function
	''' <summary>
	''' End follows Close, so cancelling the login ends the application rather than returning to any
	''' caller.
	''' </summary>
	Private Sub cmd_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmd_cancel.Click
		Me.Close()
		End
	End Sub

	Private Sub form66_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub
	''' <summary>
	''' Runs before the login can be used. It reads the we_.www flag, checks that a database path is
	''' configured, applies schema additions, validates the version table and the date, logs this
	''' launch, and then starts the animation.
	''' </summary>
	Private Sub form66_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim rstk As Recordset
		Dim rver As Recordset
		Dim q_ven As Recordset
		Dim site_rec As p_r
		Dim ww As String
		Dim aa As String
		Dim FF As Short
		write_log("form66 >>>>> 1")
		xapp = "Solrilio Clinic"


		' Dir returns an empty string when the file does not exist, which leaves we_f at 0.
		ww = Dir(My.Application.Info.DirectoryPath & "\we_.www")
		If ww = "" Then
			we_f = 0
		Else
			FF = FreeFile()

			' we_.www is read as one random-access record the size of p_r, and its ss field
			' becomes we_f.
			FileOpen(FF, My.Application.Info.DirectoryPath & "\we_.www", OpenMode.Random, , , Len(site_rec))
			FileGet(FF, site_rec, 1)
			FileClose(FF)
			we_f = site_rec.ss
		End If
		aa = New String(Chr(0), 50)
		' A database path that still equals 50 NUL characters counts as not configured. The user
		' is told so and the process ends.
		If Trim(xsqldata) = aa Then

			MsgBox("لم يتم اعداد مسار قاعدة البيانات", MsgBoxStyle.OkOnly, xapp)
			End
		End If

		Dim iFreeFile As Short
		iFreeFile = FreeFile()
		' From here until On Error GoTo 0, every failing statement is skipped. This lets CREATE
		' and ALTER statements for tables and columns that already exist fail silently on each
		' launch.
		On Error Resume Next
		db.Execute("CREATE TABLE [dbo].[stk_stk]([itemcode] nvarchar(50) null,[vencode] nvarchar(50) null,[quan] nvarchar(50) null,[date] [datetime] NULL,[price] nvarchar(50) null) ON [PRIMARY]")
		db.Execute("CREATE TABLE [dbo].[ven_rt]([itemcode] nvarchar(50) null,[vencode] nvarchar(50) null,[quan] nvarchar(50) null) ON [PRIMARY]")
		db.Execute("CREATE TABLE [dbo].[maint_log](code int null,date datetime null,reson  nvarchar(500) null,typ int null) ON [PRIMARY]")
		db.Execute("ALTER TABLE stk_stk ADD way nvarchar(50) null")
		db.Execute("ALTER TABLE maint_log ADD prg nvarchar(50) null")
		' Adds an exp_date column to the table whose name is the text form of qver.
		db.Execute("ALTER TABLE [" & Trim(Str(qver)) & "] ADD exp_date datetime null")
		If C_ver <> 0 Then
			' When C_ver is nonzero, a table named after qver is created and then given an
			' exp_date column.
			db.Execute("CREATE TABLE [dbo].[" & Trim(Str(qver)) & "]([itemcode] nvarchar(50) null,[vencode] nvarchar(50) null,[quan] nvarchar(50) null) ON [PRIMARY]")
			db.Execute("ALTER TABLE [" & Trim(Str(qver)) & "] ADD exp_date datetime null")
		End If


		db.Execute("CREATE TABLE [dbo].[users] ( [code] [smallint] NOT NULL ," & "[pass] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[name] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[perm] [nvarchar] (255) COLLATE Arabic_CI_AS NULL )")
		db.Execute("ALTER TABLE [main_t] Add wieght real ")
		db.Execute("ALTER TABLE [main_t] Add length real ")
		db.Execute("ALTER TABLE [main_t] Add head real ")
		db.Execute("ALTER TABLE [main_t] Add suck nvarchar(50) null ")
		db.Execute("ALTER TABLE [main_t] Add head real ")

		db.Execute("ALTER TABLE [p_data] Add R_ser int ")
		db.Execute("ALTER TABLE [test_data] Add done int ")
		db.Execute("ALTER TABLE [subling] Add dose float")
		db.Execute("ALTER TABLE [subcut] Add dose float")
		db.Execute("ALTER TABLE [subling] Add sign nvarchar(50) null ")
		db.Execute("ALTER TABLE [subcut] Add sign nvarchar(50) null ")
		db.Execute("ALTER TABLE [basic] Add Prs float ")
		db.Execute("ALTER TABLE [TEST_DATA] Add r_type int ")

		' Each listed skin column is converted to int. On later launches, when the columns are
		' already int, these statements run again.
		db.Execute("ALTER TABLE [skin] alter column ctrlp1 int ")
		db.Execute("ALTER TABLE [skin] alter column ctrln1 int")
		db.Execute("ALTER TABLE [skin] alter column m_m1 int ")
		db.Execute("ALTER TABLE [skin] alter column m_p1 int ")
		db.Execute("ALTER TABLE [skin] alter column m_d1 int ")
		db.Execute("ALTER TABLE [skin] alter column m_g1 int ")
		db.Execute("ALTER TABLE [skin] alter column r_p1 int ")
		db.Execute("ALTER TABLE [skin] alter column co1 int ")
		db.Execute("ALTER TABLE [skin] alter column h_d1 int ")
		db.Execute("ALTER TABLE [skin] alter column ha_d1 int ")
		db.Execute("ALTER TABLE [skin] alter column tobc1 int ")
		db.Execute("ALTER TABLE [skin] alter column mug1 int ")
		db.Execute("ALTER TABLE [skin] alter column pigeon1 int ")
		db.Execute("ALTER TABLE [skin] alter column cheno1 int ")
		db.Execute("ALTER TABLE [skin] alter column camel1 int ")
		db.Execute("ALTER TABLE [skin] alter column cat1 int ")
		db.Execute("ALTER TABLE [skin] alter column dog1 int ")
		db.Execute("ALTER TABLE [skin] alter column hors1 int ")
		db.Execute("ALTER TABLE [skin] alter column mix1 int ")
		db.Execute("ALTER TABLE [skin] alter column sheep1 int ")
		db.Execute("ALTER TABLE [skin] alter column candi1 int ")
		db.Execute("ALTER TABLE [skin] alter column asper1 int ")
		db.Execute("ALTER TABLE [skin] alter column latix1 int ")
		db.Execute("ALTER TABLE [skin] alter column mix_n1 int ")
		db.Execute("ALTER TABLE [skin] alter column pea_n1 int ")
		db.Execute("ALTER TABLE [skin] alter column cow1 int ")
		db.Execute("ALTER TABLE [skin] alter column cacao1 int ")
		db.Execute("ALTER TABLE [skin] alter column fish1 int ")
		db.Execute("ALTER TABLE [skin] alter column shrimp1 int ")
		db.Execute("ALTER TABLE [skin] alter column wheat1 int ")
		db.Execute("ALTER TABLE [skin] alter column soya1 int ")
		db.Execute("ALTER TABLE [skin] alter column maiz1 int ")
		db.Execute("ALTER TABLE [skin] alter column straw1 int ")
		db.Execute("ALTER TABLE [skin] alter column banana1 int ")

		' res_log is created with its base columns, and the following statements add the user,
		' payment and cash columns one at a time.
		db.Execute("CREATE TABLE res_log ( [date] [datetime] NULL ," & "[serial] [real] NULL ," & "[pcode] [int] NULL ," & "[note] [nvarchar] (250) COLLATE Arabic_CI_AS NULL ," & "[rtype] [int] NULL ," & "[drcode] [real] NULL ," & "[price] [float] NULL," & "[type] [float] NULL " & " ) ON [PRIMARY]")
		db.Execute("ALTER TABLE [res_log] add user_ int ")


		db.Execute("CREATE TABLE [blasma] ( [date] [datetime] NULL ," & "[pcode] [int] NULL ," & "[sign] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "	[type] [int] NULL ," & "	[ser] [real] NULL ," & "	[dose] [float] NULL " & ") ON [PRIMARY]")
		db.Execute("ALTER TABLE [blasma] Add type nvarchar(50) null  ")
		db.Execute("ALTER TABLE [blasma] alter column type nvarchar(50) null  ")
		db.Execute("CREATE TABLE [tmp_acc] ([date] [datetime] NULL , [am1] [real] NULL ," & "[am2] [real] NULL ," & "[note1] [nvarchar] (100) COLLATE Arabic_CI_AS NULL ," & "[note2] [nvarchar] (100) COLLATE Arabic_CI_AS NULL ," & "[ser] [smallint] NULL ," & "[note3] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[f1] [real] NULL ," & "[f2] [real] NULL ," & "[f3] [real] NULL ," & "[f4] [real] NULL ," & "[f5] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[f6] [real] NULL ," & "[f7] [real] NULL ," & "[f8] [real] NULL ," & "[f9] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[xtime] [datetime] NULL ," & "[user_code] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[note4] [nvarchar] (100) COLLATE Arabic_CI_AS NULL " & " )")
		db.Execute("CREATE TABLE [tmp_acc1] ([adate] [datetime] NULL ," & "[db] [float] " & "NULL ,[cr] [float] NULL ," & "[note1] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[note2] [nvarchar] (50) COLLATE Arabic_CI_AS NULL ," & "[type] [int] NULL " & ") ")
		db.Execute("CREATE TABLE [tmp_data] ([serial] [int] NULL ," & "[tdate] [datetime] NULL ,[rdate] [datetime] NULL ,[pcode] [int] NULL ,[cocode] [int] NULL ," & "[csh_code] [int] NULL ,[price] [real] NULL ,[disc] [real] NULL ,[pat_p] [real] NULL ," & "[com_p] [real] NULL ,[payed] [real] NULL ,[stat] [int] NULL ,[can_date] " & "[datetime] NULL ,[date] [datetime] NULL ,[pay_id] [int] NULL ," & "[r_type] [int] NULL ,[done] [int] NULL )")
		db.Execute("CREATE TABLE [worcker] ([wcode] [int] NULL ,[wname] [nvarchar] (50) NULL ,[salary] [real] NULL  )")
		db.Execute("CREATE TABLE [tmp_pay] (serial real NULL ,tot real  NULL )")
		' The same five pricing columns (Price, prs_pat, prs_com, disc, cocode) are added to
		' blood, skin, subling, subcut and blasma.
		db.Execute("ALTER TABLE [company] add clinic int ")
		db.Execute("ALTER TABLE [company] add skin int ")
		db.Execute("ALTER TABLE [company] add blood int ")
		db.Execute("ALTER TABLE [company] add blasma int ")
		db.Execute("ALTER TABLE [company] add vacc int ")
		db.Execute("ALTER TABLE [blood] add Price int ")
		db.Execute("ALTER TABLE [blood] add prs_pat int ")
		db.Execute("ALTER TABLE [blood] add prs_com int ")
		db.Execute("ALTER TABLE [blood] add disc int ")
		db.Execute("ALTER TABLE [blood] add cocode int ")

		db.Execute("ALTER TABLE [skin] add Price int ")
		db.Execute("ALTER TABLE [skin] add prs_pat int ")
		db.Execute("ALTER TABLE [skin] add prs_com int ")
		db.Execute("ALTER TABLE [skin] add disc int ")
		db.Execute("ALTER TABLE [skin] add cocode int ")

		db.Execute("ALTER TABLE [subling] add Price int ")
		db.Execute("ALTER TABLE [subling] add prs_pat int ")
		db.Execute("ALTER TABLE [subling] add prs_com int ")
		db.Execute("ALTER TABLE [subling] add disc int ")
		db.Execute("ALTER TABLE [subling] add cocode int ")

		db.Execute("ALTER TABLE [subcut] add Price int ")
		db.Execute("ALTER TABLE [subcut] add prs_pat int ")
		db.Execute("ALTER TABLE [subcut] add prs_com int ")
		db.Execute("ALTER TABLE [subcut] add disc int ")
		db.Execute("ALTER TABLE [subcut] add cocode int ")

		db.Execute("ALTER TABLE [blasma] add Price int ")
		db.Execute("ALTER TABLE [blasma] add prs_pat int ")
		db.Execute("ALTER TABLE [blasma] add prs_com int ")
		db.Execute("ALTER TABLE [blasma] add disc int ")
		db.Execute("ALTER TABLE [blasma] add cocode int ")


		db.Execute("CREATE TABLE [dr_data] ([drcode] [int] NULL ,[drname] [nvarchar] (90) COLLATE Arabic_CI_AS NULL ,[typ] [int] NULL ,[salery] [real] NULL ,[pers] [real] NULL )")
		db.Execute("ALTER TABLE [dr_data] add [tel] [nvarchar] (90) COLLATE Arabic_CI_AS NULL ")
		db.Execute("ALTER TABLE [p_data] add drcode int ")
		db.Execute("ALTER TABLE [p_data] add dr_pers real ")
		db.Execute("ALTER TABLE [test_data] add dr_pers real ")
		db.Execute("ALTER TABLE [test_data] add drcode real ")
		db.Execute("ALTER TABLE [test_data] add bed_no real ")
		db.Execute("ALTER TABLE [test_data] add pat_lev int ")
		db.Execute("ALTER TABLE [test_data] add in_out int ")
		db.Execute("ALTER TABLE [test_data] add new_rep int ")
		db.Execute("ALTER TABLE [DR_DATA] add pers2 int ")
		db.Execute("ALTER TABLE [DR_DATA] add dr_type int ")
		db.Execute("CREATE TABLE [deprat] ([code] [int] NULL ,[name] [nvarchar] (90) COLLATE Arabic_CI_AS NULL )")
		db.Execute("CREATE TABLE [dosage] ([code] [int] NULL ,[name] [nvarchar] (90) COLLATE Arabic_CI_AS NULL )")
		db.Execute("ALTER TABLE [deprat] add prs real ")
		db.Execute("ALTER TABLE [deprat] add prs2 real ")
		db.Execute("ALTER TABLE [deprat] add prs3 real ")
		db.Execute("ALTER TABLE [deprat] add prs4 real ")
		db.Execute("ALTER TABLE [deprat] add service int ")
		db.Execute("ALTER TABLE [deprat] add def_doc int ")
		db.Execute("ALTER TABLE [deprat] add sort int ")
		db.Execute("ALTER TABLE [deprat] add show int ")
		db.Execute("ALTER TABLE [basic] add drug_way real ")
		db.Execute("ALTER TABLE [test_data] add d_ser real ")
		db.Execute("ALTER TABLE [basic] add d_ser_w real ")
		db.Execute("ALTER TABLE [basic] add cash_d_port [nvarchar] (20) ")
		db.Execute("ALTER TABLE [basic] add rst_printer [nvarchar] (200) ")

		db.Execute("ALTER TABLE [basic] add test_n int ")
		db.Execute("ALTER TABLE [basic] add test_p int ")
		db.Execute("ALTER TABLE [basic] add stk_q int ")
		db.Execute("ALTER TABLE [users] add dr int ")
		db.Execute("ALTER TABLE [test_data] add ch_pay real ")
		db.Execute("ALTER TABLE [p_data] add ph_ok real ")

		db.Execute("ALTER TABLE [deprat] add show_ real ")
		db.Execute("ALTER TABLE [payment] add time_ datetime ")
		db.Execute("ALTER TABLE [dr_data] add auto_d int ")
		db.Execute("ALTER TABLE [dr_data] add day_per int ")
		db.Execute("ALTER TABLE [test_data] add qtyn int ")
		db.Execute("ALTER TABLE [test_data] add prt_prs real ")
		db.Execute("ALTER TABLE [test_data] add hng int ")
		db.Execute("ALTER TABLE [test_data] add p_d_serial real ")

		db.Execute("ALTER TABLE [test_data] add tdate datetime ")
		db.Execute("ALTER TABLE [test_data] add tot_serv real ")
		db.Execute("CREATE TABLE [items] ([code] [int] NULL ,[iname] [nvarchar] (100) COLLATE Arabic_CI_AS NULL ,[price] real  NULL ) ")
		db.Execute("CREATE TABLE [srv_data] ([icode] [int] NULL ,[serial] [int] NULL ,[price] real  NULL ,[quan] real  NULL,pcode real  NULL ,[date] datetime  NULL ) ")
		db.Execute("CREATE TABLE [dbo].[shift]([stcode] [smallint] NULL,[cash_no] [smallint] NULL,[scode] [int] NULL,[s_date] [datetime] NULL,[e_date] [datetime] NULL,[man_] [smallint] NULL,[bran] [int] NULL) ON [PRIMARY]")
		db.Execute("CREATE TABLE [dbo].[loan](lO_id [int] NULL,[drcode] [int] NULL,[aml] [float] NULL,[ldate] [datetime] NULL) ON [PRIMARY]")

		db.Execute("ALTER TABLE [loan] add note [nvarchar] (200) ")
		db.Execute("ALTER TABLE [res_log] add payed real ")
		db.Execute("ALTER TABLE [res_log] add cash_n [nvarchar] (200) ")
		db.Execute("ALTER TABLE [tmp_acc1] add pcode int ")
		' Fills any NULL or zero sort value in deprat with its code. For example, code 7 with a
		' NULL sort gets sort 7, while rows that already have a sort keep it.
		db.Execute("update deprat set sort = code where isnull(sort,0) = 0")
		q_ven = New Recordset
		' A zero C_ver logs a version error and ends the process before the version table is
		' queried.
		If C_ver = 0 Then
			write_err_log("Version Error", "", "")
			End
		End If
		' The table named after C_ver must exist in the dbo schema, or the application logs a
		' version error and exits.
		q_ven.Open("SELECT * From INFORMATION_SCHEMA.TABLES WHERE TABLE_SCHEMA = 'dbo' AND TABLE_NAME = '" & C_ver & "'", db)
		If q_ven.RecordCount = 0 Then
			write_log("form66 >>>>> ver err")
			write_err_log("Version Error", "", "")
			End
		End If
		q_ven.Close()
		' Sorting by exp_date ascending and moving to the last row puts the largest exp_date into
		' la_date. An empty table gives today's date instead.
		q_ven.Open("select * from [" & Trim(Str(C_ver)) & "] order by exp_date", db)
		If q_ven.RecordCount > 0 Then
			q_ven.MoveLast()
			la_date = q_ven.Fields("exp_date").Value
		Else
			la_date = Now.Date
		End If
		q_ven.Close()


		' Every launch appends a row to stk_stk containing z_h, z_m, z_c, the marker "empl" and
		' the machine name, stored in the price column.
		rstk = New Recordset
		rstk.Open("select * from stk_stk", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
		rstk.AddNew()
		rstk.Fields("vencode").Value = z_h
		rstk.Fields("itemcode").Value = z_m
		rstk.Fields("Date").Value = Now
		rstk.Fields("quan").Value = z_c
		rstk.Fields("way").Value = "empl"
		rstk.Fields("price").Value = MachineName
		rstk.Update()
		rstk.Close()
		' If no_date is earlier than la_date, a date error is logged and the process ends, before
		' today's row is written below.
		If no_date < la_date Then
			write_log("form66 >>>>> date err")
			write_err_log("Date Error", "", "")
			End
		End If

		' Appends today's date as a new exp_date row in the table named after qver.
		rver = New Recordset
		rver.Open("select * from [" & qver & "]", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
		rver.AddNew()
		rver.Fields("exp_date").Value = Now.Date
		rver.Update()
		rver.Close()

		' When z_t is 0, ven_rt is kept to a single row. A row is added only when the table is
		' empty; otherwise the current row is overwritten with z_h, z_m and z_c.
		If z_t = 0 Then
			rstk.Open("select * from ven_rt", db, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
			If rstk.RecordCount = 0 Then
				rstk.AddNew()
			End If
			rstk.Fields("vencode").Value = z_h
			rstk.Fields("itemcode").Value = z_m
			rstk.Fields("quan").Value = z_c
			rstk.Update()
			rstk.Close()
		End If

		On Error GoTo 0

		' The animated image starts off to the left, and Timer1 moves it from here.
		img_moving.Left = -3075
		Timer1.Enabled = True


	End Sub
	Private Sub Image1_Click()

	End Sub
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles text1.Enter
		' Selects the whole entry when the box gains focus, so typing replaces the previous
		' password.
		text1.SelectionStart = 0
		text1.SelectionLength = VB.Len(text1.Text)
	End Sub
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles text1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter is turned into a Tab so focus moves on. The key itself is passed through
		' unchanged, because KeyAscii is only reset to 0 by no code in this handler.
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{tab}")
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		' The image moves 200 units per tick. Starting from -3075, it reaches exactly 5125 after
		' 41 ticks and then wraps back. The equality test relies on that exact step.
		img_moving.Left = img_moving.Left + 200
		If img_moving.Left = 5125 Then
			img_moving.Left = -3075
		End If
	End Sub
	''' <summary>
	''' Timer2 and Timer3 ticks do nothing, so enabling either timer has no effect on this form.
	''' </summary>
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
	End Sub
	Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
	End Sub
	Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.Click

	End Sub
	Private Sub lbl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl1.Click

	End Sub
	Private Sub ing_back_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ing_back.Click

	End Sub
	Private Sub img_moving_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles img_moving.Click

	End Sub
	''' <summary>
	''' The empty handlers from here down only satisfy their Handles clauses. Typing, dialog and
	''' tooltip events on this form run no code of their own.
	''' </summary>
	Private Sub text1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles text1.TextChanged

	End Sub
	Private Sub CommonDialog1Font_Apply(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommonDialog1Font.Apply

	End Sub
	Private Sub CommonDialog1Save_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CommonDialog1Save.FileOk

	End Sub
	Private Sub CommonDialog1Open_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CommonDialog1Open.FileOk

	End Sub
	Private Sub ToolTip1_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTip1.Popup

	End Sub
End Class

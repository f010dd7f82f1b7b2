''' <summary>
''' Routes toolbar and function-key commands to the program's MDI forms. select_key turns a key into
''' a command number and hands it to tool_click. tool_click picks the action from that number and
''' the form pair from the shared xfrm value. Command 1 flags the paired form as new and shows it
''' inside MDIParent1. Command 2 flags it as an edit and gives it the key from the selected grid row
''' of the list form. Command 3 runs the list form's delete routine or sends a delete statement
''' through db, and most branches first ask xalow and show a critical message box when it returns
''' False.
''' </summary>
Module Module2
    ''' <summary>
    ''' Shared selector read by every inner Select Case in tool_click; each value from 1 to 20 names
    ''' one list/detail form pair, e.g. 3 makes commands act on cash1 and cash2, so it must be set
    ''' before a key or button reaches tool_click. Inside tool_click the parameter xty hides the
    ''' field of the same name.
    ''' </summary>
    Public xfrm%, xty%
    ''' <summary>
    ''' KeyCode has no declared type and is compared against Keys values. F1 to F4 map straight to
    ''' commands 1 to 4, F8 to 17, F10 to 21 and F12 to 22; any other key, including F5 to F7, F9
    ''' and F11, falls out of the Select with no call.
    ''' </summary>
    Public Sub select_key(ByVal KeyCode)
        Select Case KeyCode
            Case System.Windows.Forms.Keys.F1
                tool_click(1)
            Case System.Windows.Forms.Keys.F2
                tool_click(2)
            Case System.Windows.Forms.Keys.F3
                tool_click(3)
            Case System.Windows.Forms.Keys.F4
                tool_click(4)
            Case System.Windows.Forms.Keys.F8
                tool_click(17)
            Case System.Windows.Forms.Keys.F10
                tool_click(21)
            Case System.Windows.Forms.Keys.F12
                tool_click(22)
        End Select
    End Sub
    ''' <summary>
    ''' The outer Select picks the action from xty (1 new, 2 edit, 3 delete) and the inner Select
    ''' picks the form pair from xfrm; a value with no matching Case at either level leaves the
    ''' method without doing anything. Forms are used through their default instances, so flags set
    ''' here are on the same object that Show then displays.
    ''' </summary>
    Public Sub tool_click(ByVal xty As Short)
        Select Case xty
            ' New record: each branch sets the target form's xnew_ (or xnew) flag to True before
            ' Show, and assigns MdiParent so the form opens inside MDIParent1.
            Case 1
                Select Case xfrm

                    Case 1
                        ' The second xalow argument is fixed per branch; for several pairs new,
                        ' edit and delete use consecutive numbers, e.g. user forms 7, 8, 9 and
                        ' comp forms 57, 58, 59. One number can guard several pairs: 57 gates new
                        ' for xfrm 2, 8 and 9.
                        If xalow(xuser_perm, 7) Then
                            user2.xnew_ = True : user2.MdiParent = MDIParent1 : user2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 2
                        If xalow(xuser_perm, 57) Then
                            comp2.xnew_ = True : comp2.MdiParent = MDIParent1 : comp2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 3
                        If xalow(xuser_perm, 67) Then
                            cash2.xnew_ = True : cash2.MdiParent = MDIParent1 : cash2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 4
                        If xalow(xuser_perm, 72) Then
                            exp2.xnew_ = True : exp2.MdiParent = MDIParent1 : exp2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 5
                        ' No permission check here. The new detail record takes the parent code
                        ' and the Label3 caption currently held by exp3_1, so exp3_1 must already
                        ' show the parent entry.
                        exp4.xnew_ = True : exp4.xmcode = exp3_1.xmcode : exp4.xmname = exp3_1.Label3.Text : exp4.MdiParent = MDIParent1 : exp4.Show()
                    Case 6
                        ' When DRUGS.xdrug_way is nonzero the branch does nothing and shows no
                        ' message, even for a permitted user.
                        If DRUGS.xdrug_way = 0 Then
                            If xalow(xuser_perm, 77) Then
                                drugs2.xnew_ = True : drugs2.MdiParent = MDIParent1 : drugs2.Show()
                            Else
                                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                            End If
                        End If
                    Case 7
                        If xalow(xuser_perm, 32) Then
                            ' Leaves quietly when Dg1 has no rows, before any row index is read.
                            ' SelectedCells(0).RowIndex gives the row of the first selected cell
                            ' and Cells(1) is the second column of that row; Trim drops
                            ' surrounding spaces before the codes reach dailyexp2.
                            If dailyexp1.Dg1.RowCount = 0 Then Exit Sub
                            dailyexp2.xnew_ = True : dailyexp2.xcash = dailyexp1.ComboBox1.Text
                            dailyexp2.ymcode = Trim(dailyexp1.dg2.Rows(dailyexp1.dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                            dailyexp2.xscode = Trim(dailyexp1.Dg1.Rows(dailyexp1.Dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                            dailyexp2.MdiParent = MDIParent1 : dailyexp2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 8
                        If xalow(xuser_perm, 57) Then
                            subling.xnew = True : subling.MdiParent = MDIParent1 : subling.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 9
                        If xalow(xuser_perm, 57) Then
                            subcut.xnew = True : subcut.MdiParent = MDIParent1 : subcut.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 10
                        If xalow(xuser_perm, 12) Then
                            ' The default cash desk number is record 1 of cash_def.stk beside the
                            ' executable, opened in random mode with a record length of Len(cash);
                            ' FreeFile supplies a file number not in use. If FileGet throws, the
                            ' desk falls back to 0 and the file is still closed afterward.
                            Dim cash As New cash_t, ucash As Integer
                            Dim xf1% = FreeFile()
                            FileOpen(xf1, My.Application.Info.DirectoryPath & "\cash_def.stk", OpenMode.Random, , , Len(cash))
                            Try
                                FileGet(xf1, cash, 1)
                            Catch ex As Exception
                                cash.xcash = 0
                            End Try
                            FileClose(xf1)
                            ' ucash is placed unquoted in the SQL text, so the cash_no filter
                            ' compares it as a number.
                            ucash = cash.xcash
                            Dim rsb1 As New ADODB.Recordset
                            ' Rows are ordered by scode, so MoveLast lands on the latest shift of
                            ' this cash desk.
                            rsb1.Open("select * from shift where   cash_no = " & ucash & " order by scode ", db, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            ' A desk with no shift rows is let through. Otherwise the latest shift
                            ' decides: a Null e_date lets the booking go ahead, any e_date value
                            ' blocks it with a message. Example: rows with scode 5 (e_date set)
                            ' and 6 (e_date Null) lead MoveLast to 6, so the form opens.
                            If rsb1.RecordCount = 0 Then
                            Else
                                rsb1.MoveLast()
                                If IsDBNull(rsb1.Fields("e_date").Value) Then
                                Else
                                    MsgBox("لا يمكن تسجيل حجز بدون فتح ورديه جديده", MsgBoxStyle.OkOnly, xapp)
                                    Exit Sub
                                End If
                            End If

                            ' reser1 is disabled while reserv2 is shown, and reser1.xll is set to
                            ' 1 before Show; the edit branch for xfrm 10 does the same, so both
                            ' paths leave reser1 in the same state.
                            reser1.Enabled = False
                            reserv2.xnew = True : reserv2.MdiParent = MDIParent1 : reser1.xll = 1 : reserv2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 11
                        If xalow(xuser_perm, 17) Then
                            ' Both arms of the single-line If sit on one line: xpat_com becomes 0
                            ' when RadioButton1 is checked and 1 otherwise. The name passed to
                            ' pay2 is column 1 of the row selected in Dg3.
                            pay2.xnew_ = True : If pay1.RadioButton1.Checked() = True Then pay2.xpat_com = 0 Else pay2.xpat_com = 1
                            pay2.xp_name = pay1.Dg3.Rows(pay1.Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                            pay2.MdiParent = MDIParent1 : pay2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 12
                        If xalow(xuser_perm, 2) Then
                            ' xshow is cleared on both the new and the edit path for patients.
                            patients.xnew_ = True : patients.xshow = False : patients.MdiParent = MDIParent1 : patients.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 13
                        If xalow(xuser_perm, 62) Then
                            blasma1.xnew = True : blasma1.MdiParent = MDIParent1 : blasma1.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 14

                        If xalow(xuser_perm, 12) Then
                            user2.xnew_ = True : user2.MdiParent = MDIParent1 : user2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 15
                        If xalow(xuser_perm, 62) Then
                            dr2.xnew_ = True : dr2.MdiParent = MDIParent1 : dr2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 16
                        If xalow(xuser_perm, 37) Then
                            depart2.xnew_ = True : depart2.MdiParent = MDIParent1 : depart2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 17
                        dosag2.xnew_ = True : dosag2.MdiParent = MDIParent1 : dosag2.Show()
                    Case 18
                        items2.xnew_ = True : items2.MdiParent = MDIParent1 : items2.Show()
                    Case 19
                        work2.xnew_ = True : work2.MdiParent = MDIParent1 : work2.Show()
                    Case 20
                        ' A new loan gets xid 0 and the code from column 0 of the row selected in
                        ' loan1.Dg1.
                        loan2.xnew = True : loan2.xid = 0
                        loan2.xdrcode = loan1.Dg1.Rows(loan1.Dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                        loan2.MdiParent = MDIParent1 : loan2.Show()
                End Select
            Case 2
                Select Case xfrm
                    ' Edit: the target form's flag is set to False and it receives the key of the
                    ' selected row in the list form's grid. Some branches first check that the
                    ' grid has rows or that cells are selected, and return silently when not.
                    Case 1
                        If xalow(xuser_perm, 8) Then
                            ' The user form gets columns 0, 1 and 2 of the selected row as code,
                            ' name and password.
                            user2.xnew_ = False : user2.xucode = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            user2.xuname = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                            user2.xpass = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(2).Value.ToString
                            user2.MdiParent = MDIParent1 : user2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 2
                        If xalow(xuser_perm, 58) Then
                            If comp1.dg2.Rows.Count > 0 Then
                                ' With an empty dg2 the branch does nothing and shows no message.
                                comp2.xnew_ = False : comp2.xccode = comp1.dg2.Rows(comp1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                                comp2.MdiParent = MDIParent1 : comp2.Show()
                            End If
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 3
                        If xalow(xuser_perm, 68) Then
                            cash2.xnew_ = False : cash2.xccode = cash1.dg2.Rows(cash1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            cash2.MdiParent = MDIParent1 : cash2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 4
                        If xalow(xuser_perm, 73) Then
                            ' Val reads the leading numeric part of the cell text, so "12" gives
                            ' 12 and an empty cell gives 0.
                            exp2.xnew_ = False : exp2.xmcode = Val(exp1_1.dg2.Rows(exp1_1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                            exp2.MdiParent = MDIParent1 : exp2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 5
                        If exp3_1.dg2.Rows.Count > 0 Then
                            exp4.xnew_ = False : exp4.xmcode = exp3_1.xmcode : exp4.xmname = exp3_1.Label3.Text
                            exp4.xscode = Val(exp3_1.dg2.Rows(exp3_1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                            exp4.MdiParent = MDIParent1 : exp4.Show()
                        End If
                    Case 6
                        If xalow(xuser_perm, 78) Then
                            drugs2.xnew_ = False : drugs2.xccode = DRUGS.dg2.Rows(DRUGS.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            drugs2.MdiParent = MDIParent1 : drugs2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 7
                        ' The row check on Dg3 comes before the permission check, so an empty grid
                        ' returns with no message. Three grids locate the edited row: codes from
                        ' column 1 of dg2 and Dg1, and the serial from column 3 of Dg3.
                        If dailyexp1.Dg3.RowCount > 0 Then
                            If xalow(xuser_perm, 33) Then
                                dailyexp2.xnew_ = False
                                dailyexp2.ymcode = Trim(dailyexp1.dg2.Rows(dailyexp1.dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                                dailyexp2.xscode = Trim(dailyexp1.Dg1.Rows(dailyexp1.Dg1.SelectedCells(0).RowIndex).Cells(1).Value.ToString)
                                dailyexp2.xser = Val(dailyexp1.Dg3.Rows(dailyexp1.Dg3.SelectedCells(0).RowIndex).Cells(3).Value.ToString)
                                dailyexp2.MdiParent = MDIParent1 : dailyexp2.Show()
                            Else
                                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                            End If
                        End If
                    Case 8
                        If xalow(xuser_perm, 58) Then
                            subling.xnew = False
                            subling.xser = subling1.Dg3.Rows(subling1.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            subling.MdiParent = MDIParent1 : subling.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 9
                        If xalow(xuser_perm, 58) Then
                            subcut.xnew = False
                            subcut.xser = subcut1.Dg3.Rows(subcut1.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            subcut.MdiParent = MDIParent1 : subcut.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 10
                        If xalow(xuser_perm, 13) Then
                            reser1.Enabled = False
                            ' reserv2 receives the serial from column 0 and the value for ycash
                            ' from column 8 of the selected Dg3 row.
                            reserv2.xnew = False : reserv2.xser = reser1.Dg3.Rows(reser1.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            reserv2.ycash = reser1.Dg3.Rows(reser1.Dg3.SelectedCells(0).RowIndex).Cells(8).Value.ToString
                            reserv2.MdiParent = MDIParent1 : reser1.xll = 1 : reserv2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 11
                        If pay1.Dg2.RowCount > 0 Then
                            If xalow(xuser_perm, 18) Then
                                pay2.xnew_ = False : If pay1.RadioButton1.Checked() = True Then pay2.xpat_com = 0 Else pay2.xpat_com = 1
                                pay2.xp_name = pay1.Dg3.Rows(pay1.Dg3.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                                ' Same as the new branch except that xnew_ is False and xid comes
                                ' from column 0 of the selected Dg2 row.
                                pay2.xid = pay1.Dg2.Rows(pay1.Dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                                pay2.MdiParent = MDIParent1 : pay2.Show()
                            Else
                                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                            End If
                        End If
                    Case 12
                        If patient1.Dg3.RowCount > 0 Then
                            If xalow(xuser_perm, 3) Then
                                patients.xnew_ = False : patients.xpcode = Val(patient1.Dg3.Rows(patient1.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                                patients.xshow = False
                                patients.MdiParent = MDIParent1 : patients.Show()
                            Else
                                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                            End If
                        End If
                    Case 13
                        If xalow(xuser_perm, 63) Then
                            blasma1.xnew = False
                            blasma1.xser = blazma.Dg3.Rows(blazma.Dg3.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            blasma1.MdiParent = MDIParent1 : blasma1.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 14
                        If user1.dg2.RowCount > 0 Then
                            If xalow(xuser_perm, 13) Then
                                MsgBox(user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                                user2.xnew_ = False : user2.xucode = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                                user2.xuname = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(1).Value.ToString
                                user2.xpass = user1.dg2.Rows(user1.dg2.SelectedCells(0).RowIndex).Cells(2).Value.ToString
                                user2.MdiParent = MDIParent1 : user2.Show()
                            Else
                                MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                            End If
                        End If
                    Case 15
                        If xalow(xuser_perm, 63) Then
                            ' Returning when nothing is selected keeps SelectedCells(0) from being
                            ' read on an empty selection; dosag1 uses the same guard in branch 17.
                            If dr1.D2.SelectedCells.Count = 0 Then Exit Sub
                            dr2.xnew_ = False : dr2.xccode = Val(dr1.D2.Rows(dr1.D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString)
                            dr2.MdiParent = MDIParent1 : dr2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 16
                        If xalow(xuser_perm, 38) Then
                            depart2.xnew_ = False : depart2.xccode = depart1.dg2.Rows(depart1.dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                            depart2.MdiParent = MDIParent1 : depart2.Show()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 17
                        If dosag1.D2.SelectedCells.Count = 0 Then Exit Sub
                        dosag2.xnew_ = False : dosag2.xccode = dosag1.D2.Rows(dosag1.D2.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                        dosag2.MdiParent = MDIParent1 : dosag2.Show()
                    Case 18
                        items2.xnew_ = False : items2.xccode = items1.dg1.Rows(items1.dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                        items2.MdiParent = MDIParent1 : items2.Show()
                    Case 19
                        work2.xnew_ = False : work2.xccode = work1.dg1.Rows(work1.dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                        work2.MdiParent = MDIParent1 : work2.Show()
                    Case 20
                        ' Column 3 of loan1.Dg2 holds the loan id; the delete branch for xfrm 20
                        ' reads the same column as lo_id.
                        loan2.xnew = False : loan2.xid = loan1.Dg2.Rows(loan1.Dg2.SelectedCells(0).RowIndex).Cells(3).Value.ToString
                        loan2.xdrcode = loan1.Dg1.Rows(loan1.Dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                        loan2.MdiParent = MDIParent1 : loan2.Show()
                End Select
            ' Delete: most branches call the list form's own delete routine, while branches 11, 18
            ' and 20 confirm with a Yes/No box, run a delete through db and then reload the list.
            ' xfrm values 8, 9, 13 and 17 have no branch here, so the command has no effect for
            ' them. xr is used only by branch 11.
            Case 3
                Dim xr As Short
                Select Case xfrm
                    Case 1
                        If xalow(xuser_perm, 9) Then
                            user1.delete_user()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 2
                        If xalow(xuser_perm, 59) Then
                            comp1.delete_comp()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 3
                        If xalow(xuser_perm, 69) Then
                            cash1.delete_cash()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 4
                        If xalow(xuser_perm, 74) Then
                            exp1_1.delete_exp()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 5
                        exp3_1.delete_sexp()
                    Case 6
                        DRUGS.delete_drug()
                    Case 7
                        If xalow(xuser_perm, 29) Then
                            dailyexp1.delete_exp()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If

                    ' del_reserv is called with no xalow check, as are the delete branches for
                    ' xfrm 5, 6, 12 and 19.
                    Case 10
                        del_reserv()
                    Case 12
                        patient1.delete_pat()
                    Case 14
                        If xalow(xuser_perm, 14) Then
                            user1.delete_user()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    ' Case order does not matter because every value is distinct, so 11 is still
                    ' matched after 14. The Yes/No result is stored in a Short and compared with
                    ' MsgBoxResult.Yes. The payment id is column 0 of the selected Dg2 row, and
                    ' put_pay reloads the list only after a delete.
                    Case 11
                        If xalow(xuser_perm, 19) Then
                            If pay1.Dg2.RowCount > 0 Then
                                xr = MsgBox("هل تريد إلغاء هذا القبض ؟", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                                If xr = MsgBoxResult.Yes Then
                                    db.Execute("delete from payment where  id = " & Val(pay1.Dg2.Rows(pay1.Dg2.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
                                    pay1.put_pay()
                                End If
                            End If
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If

                    Case 15
                        If xalow(xuser_perm, 64) Then
                            dr1.delete_dr()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 16
                        If xalow(xuser_perm, 39) Then
                            depart1.delete_depart()
                        Else
                            MsgBox("غير مصرح باستخدام هذا البند", MsgBoxStyle.Critical, xapp)
                        End If
                    Case 18
                        Dim xrx As Short
                        ' xar_en = 1 picks the Arabic prompt and any other value the English one;
                        ' IIf evaluates both strings either way.
                        xrx = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه الخدمه/المستلزم؟", "Do you to Delete this depart?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                        If xrx = MsgBoxResult.Yes Then
                            ' The item code is Val of column 0 of the selected dg1 row, so the
                            ' statement matches the code as a number.
                            db.Execute("Delete from items where  code = " & Val(items1.dg1.Rows(items1.dg1.SelectedCells(0).RowIndex).Cells(0).Value.ToString))
                        Else
                            MsgBox("لا يمكن الغاء هذه العياده")
                        End If
                        ' put_d reloads the items list whatever the answer.
                        items1.put_d()
                    Case 19
                        work1.delete_work()
                    Case 20

                        ' The loan list is checked for rows first. After the confirm box, put_loan
                        ' reloads it on both Yes and No.
                        If loan1.Dg2.RowCount > 0 Then
                            Dim xrx As Short
                            xrx = MsgBox(IIf(xar_en = 1, "هل تريد إلغاء هذه السلفه؟", "Do you to Delete this depart?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
                            If xrx = MsgBoxResult.Yes Then
                                db.Execute("Delete from loan where  lo_id = " & Val(loan1.Dg2.Rows(loan1.Dg2.SelectedCells(0).RowIndex).Cells(3).Value.ToString))
                            Else
                                MsgBox("لا يمكن الغاء هذه العياده")
                            End If
                            loan1.put_loan()
                        End If

                End Select
        End Select
    End Sub
End Module

Imports System.IO
Imports System.Reflection
Imports Dr_Center

''' <summary>The start, the login (Dr_Center.form66) and the main window's menus.</summary>
Public Class StartTests

    ''' <summary>
    ''' Puts the password in the login box and calls the form's private OK handler by reflection,
    ''' with the OK button as sender.
    ''' </summary>
    Private Sub login_with(ByVal pass As String)
        F.form66.text1.Text = pass
        GetType(Dr_Center.form66).GetMethod("cmd_ok_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.form66, {F.form66.cmd_ok, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub The_start_opens_the_database_and_ends_at_the_version_check()
        ' Login writes the settings record and resets the database before the program is started
        ' on its own.
        Ui.Run(Sub() Ui.Login())
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        ' An error file left by an earlier run is removed, so the check reads only this run's
        ' file.
        File.Delete(Path.Combine(dir, "prg_.err"))
        Dim p = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(dir, "DrCenter.exe") & """") With {.UseShellExecute = False})
        ' The program must exit within 120000 ms, two minutes, or the test fails.
        Assert.True(p.WaitForExit(120000))
        Assert.StartsWith("Version Error", File.ReadAllText(Path.Combine(dir, "prg_.err")))
    End Sub

    <Fact>
    Public Sub Login_sets_the_user_from_users_and_refuses_a_wrong_password()
        Ui.Run(Sub()
                   Ui.Login()
                   Ui.Exec("delete from users; insert into users (code, name, pass, perm, dr) values (7, 'nurse', 'n123', '0101', 3)")
                   ' The user is cleared, so a refused login visibly leaves it empty.
                   Module1.xuser = "" : Module1.xuser_code = 0
                   login_with("wrong")
                   Assert.Equal({"كلمة المرور غير صحيحة"}, Ui.Messages.ToArray())
                   Assert.Equal("", Module1.xuser)
                   login_with("n123")
                   ' A correct password copies the row's name, code, rights and doctor code into
                   ' the program's module fields.
                   Assert.Equal("nurse", Module1.xuser)
                   Assert.Equal(7, CInt(Module1.xuser_code))
                   Assert.Equal("0101", Module1.xuser_perm)
                   Assert.Equal(3, CInt(Module1.yWdr_code))
               End Sub)
    End Sub

    <Fact>
    Public Sub Menus_open_their_forms_and_set_menu_disables_by_xperm()
        Ui.Run(Sub()
                   Ui.Login()
                   ' Clearing the default instance makes the next access build a new main window,
                   ' which applies the xperm set below.
                   F.MDIParent1 = Nothing
                   Module1.xperm = New String("0", 15) & "1" & New String("0", 238)   ' flag (1,1), the 16th, off: patients
                   F.MDIParent1.Show()
                   Assert.False(F.MDIParent1.PatientDataToolStripMenuItem.Enabled)
                   Assert.False(F.MDIParent1.ToolStripButton14.Enabled)
                   Assert.True(F.MDIParent1.UsersToolStripMenuItem.Enabled)
                   F.MDIParent1.UsersToolStripMenuItem.PerformClick()
                   Assert.Same(F.MDIParent1, F.user1.MdiParent)
                   ' Every other item with a screen opens it as a child of the main window.
                   For Each top As ToolStripMenuItem In F.MDIParent1.MenuStrip1.Items
                       For Each item As ToolStripMenuItem In top.DropDownItems
                           ' Children of the previous item are closed first, so the check sees
                           ' only what this item opens.
                           For Each child In F.MDIParent1.MdiChildren
                               child.Close()
                           Next
                           ' Disabled items and the settings item are skipped.
                           If Not item.Enabled OrElse item Is F.MDIParent1.SittinngsToolStripMenuItem Then Continue For
                           item.PerformClick()
                           ' The item's name is the failure message, so a failing item is named.
                           Assert.True(F.MDIParent1.MdiChildren.Any(Function(c) c.Visible), item.Name)
                       Next
                   Next
                   F.MDIParent1.Close()
               End Sub)
    End Sub
End Class

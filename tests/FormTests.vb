Imports System.Reflection

Public Class FormTests

    <Fact>
    Public Sub StartListsEveryWriter()
        Drives("empty")
        Dim form As FrmMain = Start()
        Assert.NotNull(form.Icon)
        Assert.Equal({"STANDIN ' 'CD Writer One ' '1.00' Removable CD-ROM", "STANDIN ' 'CD Writer Two ' '1.00' Removable CD-ROM"}, form.ComboBox2.Items.Cast(Of String)())
        form.ComboBox2.SelectedIndex = 1
        ' Choosing the second writer also selects the bus 1,0,0 entry in ComboBox1, so the two
        ' lists stay paired by index.
        Assert.StartsWith("1,0,0", CStr(form.ComboBox1.SelectedItem))
        Assert.Empty(Messages)
        form.Close()
    End Sub

    <Fact>
    Public Sub SettingsComeBackAtNextStartUnlessNotSaved()
        Drives("empty")
        Dim form As FrmMain = Start()
        ' Every control is set away from the values the last start shows, so any that are not
        ' saved would show up.
        form.CheckBox1.Checked = True
        form.chkDummy.Checked = False
        form.chkEject.Checked = False
        form.CheckBox2.Checked = True
        form.cmbDriveSpeed.Text = "16"
        form.GraceTime.Value = 9
        form.ComboBox2.SelectedIndex = 1
        form.OpenInDefaultBrowserToolStripMenuItem.Checked = False
        form.Close()

        form = Start()
        ' With CheckBox1 left checked, the next start restores each value set above.
        Assert.Equal({False, False, True, True, False}, {form.chkDummy.Checked, form.chkEject.Checked, form.CheckBox2.Checked, form.CheckBox1.Checked, form.OpenInDefaultBrowserToolStripMenuItem.Checked})
        Assert.Equal("16", form.cmbDriveSpeed.Text)
        Assert.Equal(9D, form.GraceTime.Value)
        Assert.StartsWith("1,0,0", CStr(form.ComboBox1.SelectedItem))
        ' With CheckBox1 cleared before closing, the next start shows the defaults instead of the
        ' values just set.
        form.CheckBox1.Checked = False
        form.Close()

        form = Start()
        Assert.Equal({True, True, False, True}, {form.chkDummy.Checked, form.chkEject.Checked, form.CheckBox1.Checked, form.OpenInDefaultBrowserToolStripMenuItem.Checked})
        Assert.Equal("8", form.cmbDriveSpeed.Text)
        Assert.Equal(5D, form.GraceTime.Value)
        Assert.Equal(0, form.ComboBox2.SelectedIndex)
        form.Close()
    End Sub

    <Fact>
    Public Sub ReadMeIsBesideTheProgram()
        Dim form As FrmMain = Start()
        form.HelpToolStripMenuItem.PerformClick()
        Assert.Contains("Verify", File.ReadAllText(Path.Combine(Application.StartupPath, "DDP To Cue Writer Read Me.txt")))
        form.Close()
    End Sub

    <Fact>
    Public Sub AutorunMessageIsAnsweredOnlyWhileDisabled()
        Dim form As FrmMain = Start()
        ' WndProc is protected, so it is reached by reflection.
        Dim wndProc As MethodInfo = GetType(FrmMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each disabled As Boolean In {True, False}
            form.CheckBox2.Checked = disabled
            ' Message is passed ByRef, so Invoke writes the handled message back into args. That
            ' is where Result is read: 1 while CheckBox2 is checked, 0 otherwise.
            Dim args As Object() = {Message.Create(form.Handle, FrmMain.RegisterWindowMessage("QueryCancelAutoPlay"), IntPtr.Zero, IntPtr.Zero)}
            wndProc.Invoke(form, args)
            Assert.Equal(New IntPtr(If(disabled, 1, 0)), CType(args(0), Message).Result)
        Next
        form.Close()
    End Sub

End Class

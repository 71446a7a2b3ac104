' Drives the program's own Form3 on a root of stand-in installs (stubs/Niagara) made by each test, with the
' settings and the WMI stand-in's record of services kept in a folder of the test's own.
Public Class Form3Tests
    Implements IDisposable

    Private Shared ReadOnly Record As String
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly form As New AX_Switcher.Form3

    Shared Sub New()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Record = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "System.Management", "services.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(Record))
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with all five roots
        ' blank and an empty record (no Niagara service), whatever an earlier test left.
        For Each setting As String In {"CommonFolderPath", "CommonFolderPath2", "CommonFolderPath3", "CommonFolderPath4", "CommonFolderPath5"}
            AX_Switcher.My.Settings(setting) = ""
        Next
        File.WriteAllText(Record, "")
        Directory.CreateDirectory(root)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Ends every process whose command line names a path under this test's root, such as a
        ' workbench left open, before the folder is removed.
        EndStarted(root)
        Directory.Delete(root, True)
    End Sub

    ' Lays out a stand-in install, root\name\bin\plat.exe, wb.exe and wb_w.exe, and returns its folder.
    Private Function MakeInstall(ByVal name As String) As String
        Dim install As String = Path.Combine(root, name)
        Directory.CreateDirectory(Path.Combine(install, "bin"))
        For Each program As String In {"plat.exe", "wb.exe", "wb_w.exe"}
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Niagara.exe"), Path.Combine(install, "bin", program))
        Next
        Return install
    End Function

    ' Runs an action of the form and closes each dialog it opens, returning those dialogs.
    Private Function Answering(ByVal action As Action) As List(Of Form)
        Dim dialogs As New List(Of Form)
        ' A Windows Forms timer ticks on this thread only while messages are pumped, such as
        ' inside a modal dialog the action opens; each tick closes every open form but the test's
        ' own. If the action opens nothing, the list comes back empty.
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        ' Copied with ToList first, since closing a form removes
                                        ' it from OpenForms while it is being enumerated.
                                        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).ToList()
                                            dialogs.Add(dialog)
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return dialogs
    End Function

    ' Raises a control's event through its protected On... method, as the control itself does.
    Private Shared Sub Raise(ByVal control As Control, ByVal type As Type, ByVal method As String, ByVal e As EventArgs)
        ' Finds the protected instance method on the given type and calls it with e as its only
        ' argument; a misspelled name makes GetMethod return Nothing and the call fail.
        type.GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, {e})
    End Sub

    ' Enters a root into a slot of the grid, as typing it there does.
    Private Function EnterRoot(ByVal slot As String, ByVal folder As String) As List(Of Form)
        ' The selected grid item's parent holds the slot items, looked up by property name, for
        ' example AXPath3.
        Dim item As GridItem = form.PropertyGrid1.SelectedGridItem.Parent.GridItems(slot)
        ' Writes through the descriptor, so clsAXPaths stores the folder in its setting before the
        ' form's handler runs; the old value passed is Nothing.
        item.PropertyDescriptor.SetValue(form.PropertyGrid1.SelectedObject, folder)
        ' Tests read an empty list as the root accepted and a single dialog as the root refused
        ' with a message.
        Return Answering(Sub() Raise(form.PropertyGrid1, GetType(PropertyGrid), "OnPropertyValueChanged", New PropertyValueChangedEventArgs(item, Nothing)))
    End Function

    ' The processes started from a program, found by their command line (a stand-in runs under mono), ended here.
    Private Function EndStarted(ByVal program As String) As Integer
        ' Under mono each program shows as mono, so /proc/<id>/cmdline is searched for the path;
        ' it is a substring match, so passing an install folder or the root counts everything
        ' started from under it.
        Dim started = Process.GetProcesses().Where(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(program)).ToList()
        started.ForEach(Sub(p) p.Kill())
        Return started.Count
    End Function

    <Fact>
    Public Sub StartListsTheInstallsOfTheSavedRootsAndShowsTheDaemon()
        Dim install As String = MakeInstall("AX-3.8")
        ' A bin folder with no programs in it, which the combo must not list.
        Directory.CreateDirectory(Path.Combine(root, "notes", "bin"))
        AX_Switcher.My.Settings.CommonFolderPath2 = root
        File.WriteAllText(Record, "Niagara" & vbTab & install & "\bin\niagarad.exe" & vbTab & "Stopped" & vbLf)
        form.Show()
        Assert.Equal({install}, form.ComboBox1.Items.Cast(Of String))
        Assert.Equal(install & "\bin\niagarad.exe", form.Lblversion.Text)
        Assert.Equal("Stopped", form.LblStat.Text)
    End Sub

    <Fact>
    Public Sub GridKeepsARootWithInstallsAndClearsOneWithNoneOrAlreadyHeld()
        Dim install As String = MakeInstall("AX-3.7")
        form.Show()
        Assert.Empty(EnterRoot("AXPath2", root))
        Assert.Equal(root, AX_Switcher.My.Settings.CommonFolderPath2)
        Assert.Equal({install}, form.ComboBox1.Items.Cast(Of String))
        ' A bin folder, whose subfolders hold no install, is refused in slot 3 with one dialog and
        ' the slot cleared; appending an empty string makes Nothing and an empty setting compare
        ' alike.
        Assert.Single(EnterRoot("AXPath3", Path.Combine(install, "bin")))
        Assert.Equal("", AX_Switcher.My.Settings.CommonFolderPath3 & "")
        ' The same root in slot 4 is refused too, since slot 2 already holds it, and the combo is
        ' unchanged.
        Assert.Single(EnterRoot("AXPath4", root))
        Assert.Equal("", AX_Switcher.My.Settings.CommonFolderPath4 & "")
        Assert.Equal({install}, form.ComboBox1.Items.Cast(Of String))
        ' Re-entered, then replaced: the combo holds the slot's present root alone.
        Assert.Empty(EnterRoot("AXPath2", root))
        Dim other As String = MakeInstall(Path.Combine("other", "AX-3.8"))
        ' Replacing slot 2 with the parent of a new install drops the old root's install from the
        ' combo.
        Assert.Empty(EnterRoot("AXPath2", Path.GetDirectoryName(other)))
        Assert.Equal({other}, form.ComboBox1.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub SwitchInstallsTheDaemonOfThePickedInstallAndStartsItsWorkbench()
        Dim install As String = MakeInstall("AX-3.8")
        AX_Switcher.My.Settings.CommonFolderPath = root
        form.Show()
        form.ComboBox1.SelectedItem = install
        ' Switch makes plat.exe installdaemon rewrite the record as Running at this install, then
        ' starts wb_w.exe once; with CheckBox1 checked, the second click starts wb.exe instead.
        form.ButSwitch.PerformClick()
        Assert.Equal(1, EndStarted(install & "\bin\wb_w.exe"))
        Assert.Equal("Niagara" & vbTab & install & "\bin\niagarad.exe" & vbTab & "Running", File.ReadAllText(Record).Trim())
        Assert.Equal(install & "\bin\niagarad.exe", form.Lblversion.Text)
        Assert.Equal("Running", form.LblStat.Text)
        Assert.Contains("the Platform Daemon installed", form.RichTextBox1.Text)
        Assert.Contains("AX Started!", form.RichTextBox1.Text)
        form.CheckBox1.Checked = True
        form.ButSwitch.PerformClick()
        Assert.Equal(1, EndStarted(install & "\bin\wb.exe"))
        Assert.Equal(0, EndStarted(install & "\bin\wb_w.exe"))
    End Sub

    <Fact>
    Public Sub SwitchRefusesWithAMessageWhenNothingIsPickedOrTheDaemonFails()
        Dim install As String = MakeInstall("AX-3.6")
        ' A plat.exe that runs and does not report success.
        File.Copy("/bin/echo", Path.Combine(install, "bin", "plat.exe"), True)
        AX_Switcher.My.Settings.CommonFolderPath = root
        File.WriteAllText(Record, "Niagara" & vbTab & "C:\AX-3.8\bin\niagarad.exe" & vbTab & "Running" & vbLf)
        form.Show()
        ' The first click, with nothing picked, is refused with a dialog as well.
        Assert.Single(Answering(AddressOf form.ButSwitch.PerformClick))
        form.ComboBox1.SelectedItem = install
        Assert.Single(Answering(AddressOf form.ButSwitch.PerformClick))
        Assert.Equal("Niagara" & vbTab & "C:\AX-3.8\bin\niagarad.exe" & vbTab & "Running" & vbLf, File.ReadAllText(Record))
        ' No process from the install's folder may be left running, so no workbench was started.
        Assert.Equal(0, EndStarted(install))
        Assert.Equal("C:\AX-3.8\bin\niagarad.exe", form.Lblversion.Text)
    End Sub

    <Fact>
    Public Sub StartCurrentAXVersionStartsTheWorkbenchOfTheDaemonsInstall()
        Dim install As String = MakeInstall("AX-3.8")
        File.WriteAllText(Record, "Niagara" & vbTab & install & "\bin\niagarad.exe" & vbTab & "Running" & vbLf)
        form.Show()
        ' Button1 takes the install from the recorded daemon path, install\bin\niagarad.exe, and
        ' starts that install's wb_w.exe.
        Raise(form.Button1, GetType(Button), "OnClick", EventArgs.Empty)
        Assert.Equal(1, EndStarted(install & "\bin\wb_w.exe"))
    End Sub

    <Fact>
    Public Sub HelpButtonOpensTheAboutBox()
        form.Show()
        ' HelpButtonClicked is raised through its On... method; the about box it opens shows the
        ' assembly title, AX Switcher.
        Dim dialogs = Answering(Sub() Raise(form, GetType(Form), "OnHelpButtonClicked", New ComponentModel.CancelEventArgs()))
        Assert.Equal("AX Switcher", CType(Assert.Single(dialogs), AX_Switcher.AboutBox1).LabelTitle.Text)
    End Sub
End Class

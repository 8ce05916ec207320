Imports System.Reflection
Imports System.Reflection.Emit

''' <summary>
''' Drives Form1 as the program shows it, on NX installs made in a temporary folder that also holds
''' the desktop (XDG_DESKTOP_DIR) and a windir whose regsvr32 records its calls in regsvr32.log.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random folder under the temp path, so desktops, installs and
    ''' the regsvr32 log are never shared between tests.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly desktop As String = Path.Combine(root, "Desktop")
    Private ReadOnly log As String = Path.Combine(root, "regsvr32.log")
    ''' <summary>
    ''' The form is expected to install the folder it runs from, so custom_dirs.dat lines, regsvr32
    ''' arguments and shortcut fields are all compared against the test host's startup path.
    ''' </summary>
    Private ReadOnly installDir As String = Application.StartupPath
    ''' <summary>
    ''' Install is expected to create this file and uninstall to delete it; tests that check
    ''' deletion or its absence write an empty file here first.
    ''' </summary>
    Private ReadOnly programShortcut As String = Path.Combine(desktop, "LP Print.lnk")

    Public Sub New()
        Directory.CreateDirectory(desktop)
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", desktop)
        ' With windir set to root, the form's System32 and SysWOW64 regsvr32 paths resolve to the
        ' scripts written below.
        Environment.SetEnvironmentVariable("windir", root)
        For Each folder In {"System32", "SysWOW64"}
            Dim regsvr32 = Path.Combine(root, folder, "regsvr32")
            Directory.CreateDirectory(Path.GetDirectoryName(regsvr32))
            ' Each script appends one line, its folder name followed by its arguments, so the log
            ' shows both which regsvr32 ran and with what.
            File.WriteAllText(regsvr32, "#!/bin/sh" & vbLf & "printf '%s %s\n' " & folder & " ""$*"" >> '" & log & "'" & vbLf)
            ' Waiting for chmod makes the script executable before any test can click a button.
            Process.Start("chmod", "+x " & regsvr32).WaitForExit()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes desktop, installs, scripts and log together; the
        ' environment variables keep pointing here until the next constructor resets them.
        Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' Makes root\name\binFolder\ugraf.exe of the given product version and, unless menusFolder is
    ''' Nothing, root\name\menusFolder\custom_dirs.dat with the given lines; returns the .dat path.
    ''' </summary>
    Private Function MakeInstall(name As String, version As String, binFolder As String, menusFolder As String, ParamArray lines() As String) As String
        Dim bin = Path.Combine(root, name, binFolder)
        Directory.CreateDirectory(bin)
        ' The dynamic assembly is saved into the install's bin folder, giving the form a real
        ' executable whose version resource it can read.
        Dim ugraf = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("ugraf"), AssemblyBuilderAccess.Save, bin)
        ugraf.DefineDynamicModule("ugraf", "ugraf.exe")
        ugraf.DefineVersionInfoResource("NX", version, "", "", "")
        ugraf.Save("ugraf.exe")
        ' An install without custom_dirs.dat is expected to be left out of the list.
        If menusFolder Is Nothing Then Return Nothing
        Dim dat = Path.Combine(root, name, menusFolder, "custom_dirs.dat")
        Directory.CreateDirectory(Path.GetDirectoryName(dat))
        File.WriteAllLines(dat, lines)
        Return dat
    End Function

    ''' <summary>Writes a shortcut whose target is the install's ugraf.exe, as a Windows path.</summary>
    Private Sub MakeShortcut(shortcut As String, name As String, binFolder As String)
        ' Path.Combine gives forward slashes on a Unix temp root, so they are turned into
        ' backslashes for the Windows-style target the form reads; IWshShortcut picks up this
        ' single TargetPath line.
        File.WriteAllText(shortcut, "TargetPath=" & Path.Combine(root, name, binFolder, "ugraf.exe").Replace("/", "\"))
    End Sub

    Private Shared Function Shown() As 安装.Form1
        Dim form As New 安装.Form1()
        form.Show()
        ' Show raises Load; DoEvents lets pending messages run so the list is filled before any
        ' assertion.
        Application.DoEvents()
        Return form
    End Function

    Private Shared Function Items(form As Form) As String()
        Dim list = DirectCast(form.Controls("CheckedListBox1"), CheckedListBox)
        ' Each item becomes its text plus [x] or [ ], so one Equal checks order, text and check
        ' state at once.
        Return Enumerable.Range(0, list.Items.Count).Select(Function(i) CStr(list.Items(i)) & If(list.GetItemChecked(i), " [x]", " [ ]")).ToArray()
    End Function

    ''' <summary>Clicks the button and closes the message box it shows; returns its caption.</summary>
    Private Shared Function ClickAndCloseMessage(form As Form, button As String) As String
        Dim caption As String = Nothing
        ' PerformClick blocks while the modal message box runs its own message loop, so this timer
        ' ticks inside that loop, finds the box by type name, records its caption and closes it.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                If box IsNot Nothing Then
                    caption = box.Text
                    box.Close()
                End If
            End Sub
        timer.Start()
        DirectCast(form.Controls(button), Button).PerformClick()
        ' Disposed once the click returns so later message boxes are not closed by a stray tick;
        ' if no box appeared, caption stays Nothing.
        timer.Dispose()
        Return caption
    End Function

    Private Function Registered(count As Integer) As String()
        Dim waited = Stopwatch.StartNew()
        ' regsvr32 runs in separate processes that may finish after the click returns, so this
        ' polls up to 5 s for count lines; with count 0 and no log it waits the full 5 s, leaving
        ' time for any late call to show up.
        While waited.ElapsedMilliseconds < 5000 AndAlso Not (File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count)
            Threading.Thread.Sleep(50)
        End While
        ' Sorted because the processes can finish in any order; a missing log gives an empty
        ' array.
        Return If(File.Exists(log), File.ReadAllLines(log).OrderBy(Function(l) l).ToArray(), {})
    End Function

    <Fact>
    Public Sub StartShowsAgreementWithInstallDisabled()
        Dim form = Shown()
        Assert.StartsWith("安装协议", form.Controls("TextBox1").Text)
        Assert.True(DirectCast(form.Controls("RadioButton2"), RadioButton).Checked)
        Assert.False(form.Controls("Button1").Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub LoadListsEachInstallOnceInRisingVersionWhenItHasCustomDirs()
        ' Installs differ in bin folder name and in menus folder casing, and both must be found.
        MakeInstall("NX12", "12.0.2.9", "NXBIN", "ugii/menus")
        MakeShortcut(Path.Combine(desktop, "NX 12.lnk"), "NX12", "NXBIN")
        ' A second shortcut to the same install must not add a second item.
        MakeShortcut(Path.Combine(desktop, "NX 12 again.lnk"), "NX12", "NXBIN")
        MakeInstall("NX9", "9.0.3.4", "UGII", "UGII/menus")
        MakeShortcut(Path.Combine(desktop, "NX 9.lnk"), "NX9", "UGII")
        MakeInstall("NX10", "10.0.0.24", "NXBIN", Nothing)
        MakeShortcut(Path.Combine(desktop, "NX 10.lnk"), "NX10", "NXBIN")
        Dim form = Shown()
        Assert.Equal({"UG NX 9.0.3.4 [x]", "UG NX 12.0.2.9 [x]"}, Items(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub AgreeEnablesInstallAndDisagreeDisablesIt()
        Dim form = Shown()
        DirectCast(form.Controls("RadioButton1"), RadioButton).PerformClick()
        Assert.True(form.Controls("Button1").Enabled)
        DirectCast(form.Controls("RadioButton2"), RadioButton).PerformClick()
        Assert.False(form.Controls("Button1").Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub DroppedShortcutJoinsTheListInVersionOrder()
        MakeInstall("NX12", "12.0.2.9", "NXBIN", "ugii/menus")
        MakeShortcut(Path.Combine(desktop, "NX 12.lnk"), "NX12", "NXBIN")
        MakeInstall("NX11", "11.0.1.7", "NXBIN", "ugii/menus")
        ' Kept off the desktop so this install can enter the list only through the drop.
        Dim dropped = Path.Combine(root, "NX 11.lnk")
        MakeShortcut(dropped, "NX11", "NXBIN")
        Dim form = Shown()
        ' CheckedListBox derives from ListBox, so the exact type check picks the plain list box
        ' that takes drops.
        Dim target = form.Controls.OfType(Of ListBox)().Single(Function(c) c.GetType() Is GetType(ListBox))
        Dim drop As New DragEventArgs(New DataObject(DataFormats.FileDrop, {dropped}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link)
        ' OnDragDrop is protected, so reflection raises DragDrop without a real drag.
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {drop})
        Assert.Equal({"UG NX 11.0.1.7 [x]", "UG NX 12.0.2.9 [x]"}, Items(form))
        form.Close()
    End Sub

    <Fact>
    Public Sub InstallAddsTheFolderOnceToCheckedInstallsRegistersAndMakesTheShortcut()
        Dim unchecked = MakeInstall("NX9", "9.0.3.4", "UGII", "UGII/menus", "C:\old")
        MakeShortcut(Path.Combine(desktop, "NX 9.lnk"), "NX9", "UGII")
        Dim checked = MakeInstall("NX12", "12.0.2.9", "NXBIN", "ugii/menus", "C:\old", "", installDir, "D:\other")
        MakeShortcut(Path.Combine(desktop, "NX 12.lnk"), "NX12", "NXBIN")
        Dim form = Shown()
        DirectCast(form.Controls("CheckedListBox1"), CheckedListBox).SetItemChecked(0, False)
        DirectCast(form.Controls("RadioButton1"), RadioButton).PerformClick()
        Assert.Equal("安装提示", ClickAndCloseMessage(form, "Button1"))
        ' The blank line and the earlier copy of the folder are dropped, the folder is appended
        ' once, and a trailing newline reads back as a final empty line.
        Assert.Equal({"C:\old", "D:\other", installDir, ""}, File.ReadAllLines(checked))
        Assert.Equal({"C:\old"}, File.ReadAllLines(unchecked))
        ' One DLL goes through System32 and three through SysWOW64, each with /s.
        Assert.Equal({"System32 /s " & installDir & "\bin\liblppdf64.dll",
                      "SysWOW64 /s " & installDir & "\bin\liblpcgm.dll",
                      "SysWOW64 /s " & installDir & "\bin\liblppdf32.dll",
                      "SysWOW64 /s " & installDir & "\bin\liblpstl.dll"}, Registered(4))
        ' The shortcut was written by IWshShortcut.Save, one Name=value line per property.
        Dim shortcut = File.ReadAllLines(programShortcut)
        Assert.Contains("TargetPath=" & installDir & "\lp_print.exe", shortcut)
        Assert.Contains("WorkingDirectory=" & installDir & "\bin", shortcut)
        Assert.Contains("IconLocation=" & installDir & "\lp_print.exe, 0", shortcut)
        Assert.Contains("Description=启动LP批量打印工具", shortcut)
        ' After a successful install the form is no longer visible.
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub UninstallRemovesLinesHoldingTheFolderUnregistersAndDeletesTheShortcut()
        ' Both the folder and a subfolder path contain installDir, so both lines should go;
        ' uninstall needs no agreement click.
        Dim dat = MakeInstall("NX12", "12.0.2.9", "NXBIN", "ugii/menus", "C:\old", installDir, installDir & "\sub", "D:\other")
        MakeShortcut(Path.Combine(desktop, "NX 12.lnk"), "NX12", "NXBIN")
        File.WriteAllText(programShortcut, "")
        Dim form = Shown()
        Assert.Equal("卸载提示", ClickAndCloseMessage(form, "Button2"))
        Assert.Equal({"C:\old", "D:\other"}, File.ReadAllLines(dat))
        Assert.Equal({"System32 /u /s " & installDir & "\bin\liblppdf64.dll",
                      "SysWOW64 /u /s " & installDir & "\bin\liblpcgm.dll",
                      "SysWOW64 /u /s " & installDir & "\bin\liblppdf32.dll",
                      "SysWOW64 /u /s " & installDir & "\bin\liblpstl.dll"}, Registered(4))
        Assert.False(File.Exists(programShortcut))
        Assert.False(form.Visible)
    End Sub

    <Fact>
    Public Sub WhenCustomDirsCannotBeWrittenInstallAndUninstallSaySoAndStop()
        Dim dat = MakeInstall("NX12", "12.0.2.9", "NXBIN", "ugii/menus", installDir)
        MakeShortcut(Path.Combine(desktop, "NX 12.lnk"), "NX12", "NXBIN")
        Dim form = Shown()
        DirectCast(form.Controls("RadioButton1"), RadioButton).PerformClick()
        ' Held open here, the file cannot be written (Mono empties it first, so its lines go unchecked).
        Using inUse As New FileStream(dat, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' A failed write must stop install before the shortcut is made.
            Assert.Equal("安装提示", ClickAndCloseMessage(form, "Button1"))
            Assert.False(File.Exists(programShortcut))
            ' Created so the failed uninstall can be seen leaving it in place.
            File.WriteAllText(programShortcut, "")
            Assert.Equal("卸载提示", ClickAndCloseMessage(form, "Button2"))
        End Using
        ' Neither registering nor unregistering may have run.
        Assert.Empty(Registered(0))
        Assert.True(File.Exists(programShortcut))
        Assert.True(form.Visible)
        form.Close()
    End Sub

    <Fact>
    Public Sub WithNoInstallFoundInstallAndUninstallOnlySaySo()
        File.WriteAllText(programShortcut, "")
        Dim form = Shown()
        DirectCast(form.Controls("RadioButton1"), RadioButton).PerformClick()
        Assert.Equal("安装提示", ClickAndCloseMessage(form, "Button1"))
        Assert.Equal("卸载提示", ClickAndCloseMessage(form, "Button2"))
        ' Only the pre-made shortcut is left: nothing was created or deleted.
        Assert.Equal({programShortcut}, Directory.GetFiles(desktop))
        Assert.Empty(Registered(0))
        Assert.True(form.Visible)
        form.Close()
    End Sub
End Class

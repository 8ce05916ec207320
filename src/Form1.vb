' Installs and uninstalls a plug-in that lives in the installer's own folder. It does this by
' adding that folder to, or removing it from, the custom_dirs.dat file of each ugraf.exe
' installation it detects. At load the form scans shortcut folders for .lnk files that point at
' ugraf.exe, and AddListItem applies the same test to shortcuts that are dropped or browsed. Each
' detection stores a config path, a version string and a numeric version in the parallel arrays
' bat, banben and banbenhao, sorted by version, with n counting the filled slots. The checklist is
' built from those arrays in the same order, so checked item i is edited through bat(i) by Button1
' and Button2, which also run regsvr32 on four DLLs and manage a desktop shortcut.
Imports System.IO

Public Class Form1
    Dim startupDir As String
    ''' <summary>
    ''' Path of each detected custom_dirs.dat file; slots 0 to n-1 are valid, and a slot at n may
    ''' hold a rejected candidate that the next detection overwrites.
    ''' </summary>
    Dim bat(99) As String
    ''' <summary>
    ''' ProductVersion text of the matching ugraf.exe, shown in the checklist.
    ''' </summary>
    Dim banben(99) As String
    ''' <summary>
    ''' Leading numeric part of the version, used only as the sort key.
    ''' </summary>
    Dim banbenhao(99) As Double
    Dim btemp As Double
    ''' <summary>
    ''' Folders scanned for shortcuts during load.
    ''' </summary>
    Dim ml(99) As String
    ''' <summary>
    ''' Shared scratch: temp holds the derived custom_dirs.dat path during detection and is reused
    ''' as the string swap slot while sorting; tempp holds the shortcut's target.
    ''' </summary>
    Dim temp As String
    Dim tempp As String
    Dim key As String
    ''' <summary>
    ''' Count of valid entries in bat, banben and banbenhao; every loop over them runs from 0 to
    ''' n-1.
    ''' </summary>
    Dim n As Integer

    '获取lnk文件属性信息 
    Public Function GetLnkFileInfo(ByVal LnkFilePath As String) As String
        '后缀名判断,只允许lnk文件通过  
        Dim dotIndex As Integer = LnkFilePath.LastIndexOf(".")
        ' With no dot, LastIndexOf gives -1, so Substring(0) returns the whole path and the
        ' extension test rejects it.
        Dim extension As String = LnkFilePath.Substring(dotIndex + 1)
        If extension.ToLower() <> "lnk" Then
            Return ""
        End If
        ' Any COM failure, such as an unreadable shortcut, yields an empty string, which callers
        ' treat as no match because it fails their length test.
        Try
            '实例化WshShell类  
            Dim WshShell = DirectCast(CreateObject("WScript.Shell"), IWshRuntimeLibrary.IWshShell_Class)
            '用CreateShortcut方法获取Shortcut实例  
            Dim myShortcut As IWshRuntimeLibrary.IWshShortcut = DirectCast(WshShell.CreateShortcut(LnkFilePath), IWshRuntimeLibrary.IWshShortcut)
            WshShell = Nothing
            '返回快捷方式的目标路径  
            Return myShortcut.TargetPath
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the shell object from a class ID instead of by ProgID, then reads the shortcut's
    ''' target; a path that is not an existing file returns an empty string.
    ''' </summary>
    Private Shared Function ConvertToPhysicalPath(ByVal Path As String) As String
        Dim PhysicalPath As String = ""
        If File.Exists(Path) Then
            Dim WshShellType As Type = Type.GetTypeFromCLSID(New Guid("72C24DD5-D70A-438B-8A42-98424B88AFB8"))
            Dim WshShellInstance As Object = Activator.CreateInstance(WshShellType)
            Dim WshShell = DirectCast(WshShellInstance, IWshRuntimeLibrary.WshShell)
            Dim myShortcut As IWshRuntimeLibrary.IWshShortcut = DirectCast(WshShell.CreateShortcut(Path), IWshRuntimeLibrary.IWshShortcut)
            PhysicalPath = myShortcut.TargetPath
        End If
        Return PhysicalPath
    End Function

    Private Sub LB_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' 在拖放操作完成后调用
        ' 使用 e.Data.GetData() 向您的控件添加拖放的文件
        Dim fileName As String
        ' A file drop delivers an array of full paths, and each one runs the same detection as a
        ' browsed shortcut.
        For Each fileName In e.Data.GetData(DataFormats.FileDrop)

            AddListItem(fileName)
        Next
    End Sub

    Private Sub LB_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' 在拖动操作首次输入窗体边缘时调用
        ' 使用 e.Effect 设置拖放行为
        e.Effect = DragDropEffects.Link
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any runtime error during setup or the scan moves on to the next statement instead of
        ' aborting the load.
        On Error Resume Next

        Me.CheckedListBox1.Items.Clear()
        Me.RadioButton2.Checked = True
        Me.Button1.Enabled = False
        TextBox1.Text = "安装协议" + vbCrLf + "本软件仅供个人使用，不得用于商业目的或其他盈利性用途。未经授权，不得对本软件进行复制、修改、分发或再销售。" + vbCrLf & "版权所有：青木工作室 2015-2025" + vbCrLf

        ' ListBox 的属性：
        '    Dock：      Fill             使 ListBox 占满整个窗体
        '    AllowDrop： True             允许拖放操作

        ' 向窗体添加事件处理程序
        ' DragEnter 在拖动操作首次进入窗体边界时发生。运行 LB_DragEnter
        '    并使用 AddHandler object.DragEnter, AddressOf LB_DragEnter
        ' DragDrop 在完成拖放操作时发生。运行 LB_DragDrop
        '    并使用 AddHandler object.DragDrop, AddressOf LB_DragDrop

        ' 创建新 ListBox，并将其添加到窗体中。
        Dim newListBox As New ListBox
        ' The list box fills the form's client area and becomes the drop target for shortcuts.
        With newListBox
            .Dock = DockStyle.Fill
            .AllowDrop = True
        End With

        AddHandler newListBox.DragEnter, AddressOf LB_DragEnter
        AddHandler newListBox.DragDrop, AddressOf LB_DragDrop

        Me.Controls.Add(newListBox)

        key = ""
        n = 0

        '检测UG版本
        startupDir = Application.StartupPath
        ' Slots 0 to 5 are the app folder and the per-user and all-users desktop, Start menu and
        ' Programs folders.
        ml(0) = startupDir
        ml(1) = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        ml(2) = Environment.GetFolderPath(Environment.SpecialFolder.CommonStartMenu)
        ml(3) = Environment.GetFolderPath(Environment.SpecialFolder.CommonPrograms)
        ml(4) = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
        ml(5) = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
        ' i is the next free slot; after the eighteen version-named Programs subfolders below it
        ' is 24, so the scan covers slots 0 to 23.
        Dim i As Long = 6
        ml(i) = ml(3) & "\UGS NX 4.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 5.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 6.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 7.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 7.5" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 8.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 8.5" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 9.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 10.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 11.0" : i = i + 1
        ml(i) = ml(3) & "\UGS NX 12.0" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 7.5" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 8.0" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 8.5" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 9.0" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 10.0" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 11.0" : i = i + 1
        ml(i) = ml(3) & "\Siemens NX 12.0" : i = i + 1
        n = 0
        For dirIndex As Long = 0 To i - 1
            Dim files() As String = Directory.GetFiles(ml(dirIndex))
            For Each lnk As String In files
                Dim len = lnk.Length
                If len > 4 Then
                    ' Mid from len-3 for 4 characters is the last four characters; for example, a
                    ' path ending "X.lnk" passes.
                    If Mid(lnk, len - 3, 4) = ".lnk" Then

                        tempp = GetLnkFileInfo(LTrim(RTrim(lnk)))
                        len = tempp.Length
                        ' Nine characters are needed to hold "ugraf.exe", so an empty result from
                        ' GetLnkFileInfo stops here.
                        If len > 9 Then

                            If Mid(tempp, len - 8, 9) = "ugraf.exe" Then

                                If Mid(tempp, len - 14, 15) = "NXBIN\ugraf.exe" Then

                                    temp = Mid(tempp, 1, len - 15) + "ugii\menus\custom_dirs.dat"
                                Else

                                    temp = Mid(tempp, 1, len - 9) + "menus\custom_dirs.dat"
                                End If


                                ' If the path is missing, the first swap strips " (x86)". If that
                                ' also fails, the second swap adds it back, so both Program Files
                                ' variants are tried.
                                If My.Computer.FileSystem.FileExists(tempp) = False Then
                                    tempp = Replace(tempp, "\Program Files (x86)", "\Program Files")
                                End If

                                If My.Computer.FileSystem.FileExists(tempp) = False Then
                                    tempp = Replace(tempp, "\Program Files", "\Program Files (x86)")
                                End If

                                If My.Computer.FileSystem.FileExists(temp) = False Then
                                    temp = Replace(temp, "\Program Files (x86)", "\Program Files")
                                End If

                                If My.Computer.FileSystem.FileExists(temp) = False Then
                                    temp = Replace(temp, "\Program Files", "\Program Files (x86)")
                                End If


                                ' An installation counts only if its config file exists after the
                                ' swaps.
                                If My.Computer.FileSystem.FileExists(temp) Then
                                    Dim con As Integer = 0

                                    ' Matching against the stored config paths keeps an
                                    ' installation found through several shortcuts to a single
                                    ' entry.
                                    For j As Long = 0 To n - 1
                                        If bat(j) = temp Then
                                            con = 1
                                        End If
                                    Next j
                                    If con = 0 Then
                                        bat(n) = temp

                                        Dim fviThisFile As FileVersionInfo = FileVersionInfo.GetVersionInfo(tempp)
                                        Dim temp2 As String
                                        Dim a As Double
                                        temp2 = fviThisFile.ProductVersion
                                        a = Val(temp2)

                                        ' Versions below 1 leave n unchanged, so the bat slot just
                                        ' written is reused by the next detection.
                                        If a >= 1 Then
                                            banbenhao(n) = a

                                            banben(n) = temp2
                                            n = n + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next

        ' Exchange sort into ascending version order; all three arrays are swapped together so
        ' index j keeps describing one installation.
        If n > 1 Then
            For j As Long = 0 To n - 2
                For k As Long = j + 1 To n - 1
                    If banbenhao(k) < banbenhao(j) Then
                        btemp = banbenhao(k)
                        banbenhao(k) = banbenhao(j)
                        banbenhao(j) = btemp

                        temp = banben(k)
                        banben(k) = banben(j)
                        banben(j) = temp

                        temp = bat(k)
                        bat(k) = bat(j)
                        bat(j) = temp
                    End If
                Next
            Next
        End If
        If n > 0 Then
            For j As Long = 0 To n - 1
                ' Items are added in sorted array order and start checked, so item j maps to
                ' bat(j).
                Me.CheckedListBox1.Items.Add("UG NX " + banben(j))
                Me.CheckedListBox1.SetItemChecked(j, True)
            Next
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        '安装
        On Error Resume Next

        Dim installDir As String
        installDir = Application.StartupPath

        ' Asc returns a negative code for a double-byte character in the system ANSI code page;
        ' such a path ends the program through End.
        For k = 1 To Len(installDir)
            If Asc(Mid(installDir, k, 1)) < 0 Then
                MsgBox("安装路径不能包含中文", MsgBoxStyle.Question, "安装提示")
                End
            End If
        Next

        ' Install runs only while RadioButton1 is selected, which also matches when Button1 is
        ' enabled.
        If RadioButton1.Checked = True Then
            If n > 0 Then

                For i = 0 To n - 1

                    ' Checklist index i matches bat(i) because the list is always built from the
                    ' arrays in their sorted order.
                    If Me.CheckedListBox1.GetItemChecked(i) Then


                        Dim str As String
                        Dim lineText As String
                        str = ""
                        ' The file is read and written back with the system ANSI encoding.
                        Dim sr As StreamReader = New StreamReader(bat(i), System.Text.Encoding.Default)
                        ' Drops blank lines and any line equal to the install folder, then appends
                        ' the folder once. For example, "C:\A", "", "C:\P" with the folder C:\P
                        ' becomes "C:\A", "C:\P", so repeated installs add no duplicate.
                        While sr.EndOfStream <> True

                            lineText = sr.ReadLine()
                            If (lineText <> installDir And lineText <> "") Then
                                str = str & lineText & vbCrLf
                            End If
                        End While
                        sr.Close()
                        str = str & installDir & vbCrLf

                        Dim sw As StreamWriter = New StreamWriter(bat(i), False, System.Text.Encoding.Default)
                        ' str already ends with a line break, so WriteLine leaves a trailing blank
                        ' line; the next read skips it.
                        sw.WriteLine(str)
                        sw.Close()
                        ' Because of On Error Resume Next, a failed read or write only sets Err,
                        ' and this check turns that into a message and stops.
                        If Err.Number <> 0 Then
                            MsgBox("安装失败，无法写入" & bat(i), MsgBoxStyle.Critical, "安装提示")
                            Exit Sub
                        End If

                    End If
                Next
                Dim ws As Object
                ws = CreateObject("WScript.Shell")
                Dim shortcut As Object
                Dim dll1, dll2, dll3, dll4 As String
                Dim sx As String
                Dim dz As String
                dz = ws.ExpandEnvironmentStrings("%windir%")
                dll1 = installDir + "\bin\liblppdf32.dll"
                dll2 = installDir + "\bin\liblppdf64.dll"
                dll3 = installDir + "\bin\liblpcgm.dll"
                dll4 = installDir + "\bin\liblpstl.dll"

                ' The 32-bit DLLs use the regsvr32 under SysWOW64 and the 64-bit one uses the
                ' regsvr32 under System32; /s suppresses dialogs, and Shell returns without
                ' waiting for the result.
                Shell(dz + "\SysWOW64\regsvr32 /s " & Chr(34) & dll1 & Chr(34), AppWinStyle.Hide, False)
                Shell(dz + "\System32\regsvr32 /s " & Chr(34) & dll2 & Chr(34), AppWinStyle.Hide, False)
                Shell(dz + "\SysWOW64\regsvr32 /s " & Chr(34) & dll3 & Chr(34), AppWinStyle.Hide, False)
                Shell(dz + "\SysWOW64\regsvr32 /s " & Chr(34) & dll4 & Chr(34), AppWinStyle.Hide, False)

                ' The desktop shortcut starts lp_print.exe with the bin folder as its working
                ' directory, so the program finds the DLLs beside it.
                sx = ws.SpecialFolders("Desktop") & "\LP Print.lnk"

                shortcut = ws.CreateShortcut(sx)
                shortcut.TargetPath = installDir + "\lp_print.exe"

                shortcut.WorkingDirectory = installDir & "\bin"
                shortcut.IconLocation = installDir & "\lp_print.exe, 0"
                shortcut.Description = "启动LP批量打印工具"
                shortcut.Save()
                shortcut = Nothing
                ws = Nothing
                MsgBox("安装完毕，欢迎使用LP模具设计插件", MsgBoxStyle.Question, "安装提示")
                ' The form closes after one install, so the arrays are never reused for a second
                ' pass.
                Application.Exit()

            Else
                MsgBox("安装器没有检测到UG，如果你已经安装UG，请手拖动UG图标到安装界面。", MsgBoxStyle.Question, "安装提示")
                Exit Sub
            End If
        End If
    End Sub
    '卸载
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next

        Dim installDir = Application.StartupPath
        ' Uninstall does not check the radio buttons; it only needs at least one detected
        ' installation.
        If n > 0 Then

            For i As Integer = 0 To n - 1

                ' Checklist index i selects bat(i), the same pairing the install relies on.
                If Me.CheckedListBox1.GetItemChecked(i) Then


                    Dim fileList As List(Of String) = File.ReadAllLines(bat(i), System.Text.Encoding.Default).ToList()

                    ' Removes every line that contains the startup path anywhere, so a line such
                    ' as "C:\P\sub" is removed along with "C:\P".
                    Dim resultList As List(Of String) = fileList.Where(Function(line) Not line.Contains(Application.StartupPath)).ToList()


                    File.WriteAllLines(bat(i), resultList, System.Text.Encoding.Default)
                    If Err.Number <> 0 Then
                        MsgBox("卸载失败，无法写入" & bat(i), MsgBoxStyle.Critical, "卸载提示")
                        Exit Sub
                    End If

                End If
            Next
            Dim ws As Object
            ws = CreateObject("WScript.Shell")
            Dim dll1, dll2, dll3, dll4 As String
            Dim sx As String
            Dim dz As String
            dz = ws.ExpandEnvironmentStrings("%windir%")
            dll1 = installDir + "\bin\liblppdf32.dll"
            dll2 = installDir + "\bin\liblppdf64.dll"
            dll3 = installDir + "\bin\liblpcgm.dll"
            dll4 = installDir + "\bin\liblpstl.dll"

            ' /u reverses the four registrations made at install, using the same regsvr32 for each
            ' DLL.
            Shell(dz + "\SysWOW64\regsvr32 /u /s " & Chr(34) & dll1 & Chr(34), AppWinStyle.Hide, False)
            Shell(dz + "\System32\regsvr32 /u /s " & Chr(34) & dll2 & Chr(34), AppWinStyle.Hide, False)
            Shell(dz + "\SysWOW64\regsvr32 /u /s " & Chr(34) & dll3 & Chr(34), AppWinStyle.Hide, False)
            Shell(dz + "\SysWOW64\regsvr32 /u /s " & Chr(34) & dll4 & Chr(34), AppWinStyle.Hide, False)
            sx = ws.SpecialFolders("Desktop") & "\LP Print.lnk"
            ' Dir returns an empty string when the shortcut is absent, so Kill runs only on an
            ' existing file.
            If Dir(sx) <> "" Then
                Kill(sx)
            End If
            ws = Nothing
            MsgBox("卸载完毕，欢迎再次使用LP模具设计插件", MsgBoxStyle.Question, "卸载提示")
            Application.Exit()
        Else
            MsgBox("安装器没有检测到UG，如果你已经安装UG，请手拖动UG图标到安装界面。", MsgBoxStyle.Question, "卸载提示")
        End If
    End Sub

    ''' <summary>
    ''' Fires when RadioButton2 changes; Load checks RadioButton2, so Button1 starts disabled until
    ''' RadioButton1 is chosen.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        If Me.RadioButton1.Checked Then
            Me.Button1.Enabled = True
        Else
            Me.Button1.Enabled = False
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Process.Start("http://www.vendor-forum.example/bbs")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim fileName As String
        Dim OpenFileDialog As New OpenFileDialog()

        ' 设置文件筛选器  
        OpenFileDialog.Filter = "快捷方式文件 (*.lnk)|*.lnk|所有文件 (*.*)|*.*"

        ' 设置默认文件类型  
        OpenFileDialog.FilterIndex = 1

        ' 允许选择多个文件  
        OpenFileDialog.Multiselect = True

        ' 显示对话框  
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then

            ' 获取选中的文件路径  
            For Each fileName In OpenFileDialog.FileNames
                ' Each selected file runs through the same detection as a dropped file, and each
                ' call re-sorts and rebuilds the list.
                AddListItem(fileName)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Runs the load-time shortcut test on one path, appends any new installation, then re-sorts
    ''' the arrays and rebuilds the checklist from them.
    ''' </summary>
    Private Sub AddListItem(ByVal s As String)
        Dim con As Integer
        Dim a As Double
        Dim temp2 As String
        Dim fviThisFile As FileVersionInfo
        Dim II As Integer
        Dim JJ As Integer
        Dim J As Long
        Dim L As Integer
        Dim len = s.Length
        If len > 4 Then
            If Mid(s, len - 3, 4) = ".lnk" Then

                tempp = GetLnkFileInfo(LTrim(RTrim(s)))
                len = tempp.Length
                If len > 9 Then

                    If Mid(tempp, len - 8, 9) = "ugraf.exe" Then

                        If Mid(tempp, len - 14, 15) = "NXBIN\ugraf.exe" Then

                            temp = Mid(tempp, 1, len - 15) + "ugii\menus\custom_dirs.dat"
                        Else

                            temp = Mid(tempp, 1, len - 9) + "menus\custom_dirs.dat"
                        End If


                        If My.Computer.FileSystem.FileExists(tempp) = False Then
                            tempp = Replace(tempp, "\Program Files (x86)", "\Program Files")
                        End If

                        If My.Computer.FileSystem.FileExists(tempp) = False Then
                            tempp = Replace(tempp, "\Program Files", "\Program Files (x86)")
                        End If

                        If My.Computer.FileSystem.FileExists(temp) = False Then
                            temp = Replace(temp, "\Program Files (x86)", "\Program Files")
                        End If

                        If My.Computer.FileSystem.FileExists(temp) = False Then
                            temp = Replace(temp, "\Program Files", "\Program Files (x86)")
                        End If


                        If My.Computer.FileSystem.FileExists(temp) Then
                            con = 0

                            ' Skips a config path that is already stored, so dropping the same
                            ' shortcut twice adds no second entry.
                            For J = 0 To n - 1
                                If bat(J) = temp Then
                                    con = 1
                                End If
                            Next J
                            If con = 0 Then
                                bat(n) = temp

                                fviThisFile = FileVersionInfo.GetVersionInfo(tempp)
                                temp2 = fviThisFile.ProductVersion
                                a = Val(temp2)

                                ' Only versions above 1 are kept; a rejected candidate stays in
                                ' bat(n) until the next detection overwrites it.
                                If a > 1 Then
                                    banbenhao(n) = a

                                    banben(n) = temp2
                                    n = n + 1
                                End If

                            End If


                        End If


                    End If


                End If
            End If
        End If
        ' The same ascending exchange sort as at load, run after every addition so a newly found
        ' version lands in order.
        If n > 1 Then
            For JJ = 0 To n - 2
                For II = JJ + 1 To n - 1
                    If banbenhao(II) < banbenhao(JJ) Then
                        btemp = banbenhao(II)
                        banbenhao(II) = banbenhao(JJ)
                        banbenhao(JJ) = btemp

                        temp = banben(II)
                        banben(II) = banben(JJ)
                        banben(JJ) = temp

                        temp = bat(II)
                        bat(II) = bat(JJ)
                        bat(JJ) = temp
                    End If
                Next
            Next
        End If

        ' Clearing and re-adding resets every item to checked, so any unchecking done earlier is
        ' lost after each addition.
        Me.CheckedListBox1.Items.Clear()
        If n > 0 Then
            For L = 0 To n - 1

                Me.CheckedListBox1.Items.Add("UG NX " + banben(L))
                Me.CheckedListBox1.SetItemChecked(L, True)
            Next
        End If
    End Sub
End Class

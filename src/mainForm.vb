Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices

Public Class mainForm

    Dim splashScreen As splashForm
    Dim ProcessNameList As String()

    Public Sub New()
        Me.splashScreen = New splashForm
        Me.splashScreen.Owner = Me
        Me.splashScreen.Show()
        Application.DoEvents()
        ' The form stays disabled until Load finishes the first scan.
        Me.Enabled = False
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' These values are the shell's CSIDL folder numbers.
    ''' </summary>
    Private Enum ceFolders
        DESKTOP
        PROGRAMS = 2
        PERSONAL = 5
        STARTUP = 7
        STARTMENU = 11
        FONTS = 20
        FAVORITES = 22
        WINDOWS = 36
        PROGRAM_FILES = 38
    End Enum

    'I don't think they have Kernel.dll on windows ce, so use coredll instead
    Const IOCTL_HAL_REBOOT As Integer = &H101003C
    Declare Function KernelIoControl Lib "coredll.dll" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal lpOutBuf As IntPtr, ByVal nOutBufSize As Integer, ByVal lpBytesReturned As Integer) As Integer

    Private Declare Function SHGetSpecialFolderPath Lib "coredll.dll" Alias "SHGetSpecialFolderPath" (ByVal hwndOwner As Integer, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszPath As String, ByVal nFolder As ceFolders, ByVal fCreate As Boolean) As Boolean

    Private Sub mainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The spaces only reserve room, because VBByRefStr passes this string as an in/out buffer.
        ' The returned path must fit in this length, and ends at its NUL.
        Dim folder As String = "                                                                 "
        SHGetSpecialFolderPath(0, folder, ceFolders.PROGRAM_FILES, False)

        ReadDirectoryRecursive(folder.Split(Chr(0))(0))

        ' Keeps the splash up five more seconds while blocking the UI thread.
        System.Threading.Thread.Sleep(5000)

        'show main form, close splash
        Me.Enabled = True
        Me.Visible = True
        Me.splashScreen.Close()

    End Sub


    Private Sub ReadDirectoryRecursive(ByVal path As String)

        Dim keyNames As String() 'Buffer to hold key names.
        Dim procName As String = "" 'We need to cut the last "|" char, so we use this var to check the length


        'Read process names from white list (allow them to run in the background)
        Dim subKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList")
        keyNames = subKey.GetSubKeyNames
        For Each key As String In keyNames
            Dim newKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList\" & key)
            Dim tempProcName As String = CStr(newKey.GetValue("ProcName", "n/a"))
            If tempProcName <> "n/a" Then procName &= tempProcName & "|"
            newKey.Close()
        Next
        subKey.Close()

        Me.ProcessNameList = procName.Split("|"c)

        'Add files to treeview
        tvFiles.BeginUpdate()
        ' Each scan replaces the tree instead of adding to it.
        tvFiles.Nodes.Clear()

        getExeFiles(path)

        tvFiles.EndUpdate()

    End Sub

    Private Sub getExeFiles(ByVal folderPath As String)

        Dim subFolder As String
        ' Subfolders are walked before this folder's own files. An unreadable folder throws out of
        ' the whole scan.
        Dim subFolders() As String = Directory.GetDirectories(folderPath)
        For Each subFolder In subFolders
            getExeFiles(subFolder)
        Next
        Dim imageFile As String
        Dim imageFiles As String() = Directory.GetFiles(folderPath, "*.exe")

        For Each imageFile In imageFiles
            ' Nodes are flat and named by file name only, so the same name in two folders gives
            ' two nodes.
            Dim NewTN As TreeNode = Me.tvFiles.Nodes.Add(Path.GetFileName(imageFile))

            'check box if already added
            ' The list always has a trailing empty element: "a.exe|b.exe|" splits to {"a.exe",
            ' "b.exe", ""}, and an empty white list gives {""}. So a length above 1 means at least
            ' one name is stored.
            If ProcessNameList.Length > 1 And Array.IndexOf(ProcessNameList, NewTN.Text) > -1 Then
                NewTN.Checked = True

            End If

        Next imageFile

    End Sub


    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        System.Diagnostics.Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID", "")
    End Sub

    Private Sub tvFiles_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFiles.AfterCheck

        ' Setting Checked from code raises AfterCheck with Action Unknown (the marking during a
        ' scan), so only user clicks reach the registry.
        If e.Action <> TreeViewAction.Unknown Then
            If e.Node.Checked Then


                'add to process list
                Dim uid As System.Guid = System.Guid.NewGuid()
                ' Each ticked entry gets its own key named by a fresh GUID; readers match on the
                ' ProcName value, never on the key name.
                Dim subKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList\" & uid.ToString())

                subKey.SetValue("ProcName", e.Node.Text)
                subKey.Close()

            Else

                'remove item from process list
                Dim subKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList")
                Dim keyNames As String()
                keyNames = subKey.GetSubKeyNames

                For Each key As String In keyNames
                    Dim newSubKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList\" & key)
                    ' Every entry with this name is removed, not just the first. If deleting the
                    ' key fails, it is left without ProcName, and readers skip it because the
                    ' default "n/a" comes back.
                    If newSubKey.GetValue("ProcName", "n/a") = e.Node.Text Then
                        newSubKey.DeleteValue("ProcName")
                        newSubKey.Flush()
                        newSubKey.Close()
                        Application.DoEvents()

                        Try
                            subKey.DeleteSubKey(key)
                        Catch TryEx As Exception
                        End Try
                    Else
                        newSubKey.Close()
                    End If

                Next
                subKey.Close()


            End If

        End If

    End Sub

    Private Sub miDoSoftreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDoSoftreset.Click
        If (MessageBox.Show("This action resets your device! Unsaved data will be lost.", "Soft Reset", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.OK) Then
            KernelIoControl(IOCTL_HAL_REBOOT, IntPtr.Zero, 0, IntPtr.Zero, 0, 0)
        End If
    End Sub

    Private Sub miScanEntireDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miScanEntireDevice.Click
        ReadDirectoryRecursive("\")
    End Sub

    Private Sub miScanPrograms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miScanPrograms.Click
        Dim folder As String = "                                                                    "
        SHGetSpecialFolderPath(0, folder, ceFolders.PROGRAM_FILES, False)
        ReadDirectoryRecursive(folder.Split(Chr(0))(0))
    End Sub

    Private Sub miScanStorageCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miScanStorageCard.Click
        Dim dirName As String
        Dim directories As String() = Directory.GetDirectories("\")
        Dim cardFound As Boolean = False

        For Each dirName In directories

            Dim TheDirectory As DirectoryInfo = New DirectoryInfo(dirName)

            ' Only top-level folders with the Temporary attribute are scanned, which is how
            ' Windows CE marks storage cards.
            If (TheDirectory.Attributes And FileAttributes.Temporary) <> 0 Then
                'read directory; a further card adds its files to the tree that the first one began
                If cardFound Then getExeFiles(dirName) Else ReadDirectoryRecursive(dirName)
                cardFound = True
            End If

        Next
    End Sub

    Private Sub miScanWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miScanWindows.Click
        Dim folder As String = "                                                                    "
        SHGetSpecialFolderPath(0, folder, ceFolders.WINDOWS, False)
        ReadDirectoryRecursive(folder.Split(Chr(0))(0))
    End Sub
End Class

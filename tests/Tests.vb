' Runs Zooomer's jobs through mainForm, in a temporary device folder that holds Mono's registry
' too, and prints "N passed, N failed". Softreset runs in a child process, as the reset ends it.
Module Tests

    Const WhiteListPath As String = "SOFTWARE\HTC\TouchGL\VirtualDesktop\WhiteList"
    Dim form As Zooomer.mainForm
    Dim passed, failed As Integer

    Function Main(ByVal args As String()) As Integer
        If args.Length = 2 Then
            ' The child: answer the Softreset question with args(1); 3 means it came back.
            Answer(args(1))
            Call New Zooomer.mainForm().miDoSoftreset.PerformClick()
            Return 3
        End If
        Dim device As String = Path.Combine(Path.GetTempPath(), "zooomer-" & Guid.NewGuid().ToString())
        For Each exe As String In {"Program Files/Navi/igo8.exe", "Program Files/Games/solitaire.exe", "Windows/calc.exe", "Storage Card/card.exe"}
            Directory.CreateDirectory(Path.GetDirectoryName(device & "/\/" & exe))
            File.WriteAllText(device & "/\/" & exe, "")
        Next
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", device & "/registry")
        Environment.CurrentDirectory = device

        ' The tests run in this order on one form, each from the state that the one before left.
        Run("start scans \Program Files and ticks stored names", AddressOf Start)
        Run("Scan \Windows\", AddressOf ScanWindows)
        Run("Scan \Programs\ replaces the tree", AddressOf ScanPrograms)
        Run("Scan the entire device", AddressOf ScanEntireDevice)
        Run("Scan \Storagecard\ skips folders not marked as a card", AddressOf ScanStorageCard)
        Run("tick adds one entry", AddressOf Tick)
        Run("untick removes every entry of that name", AddressOf Untick)
        Run("Softreset, Cancel", Sub() Expect(Softreset("Cancel"), "3 "))
        Run("Softreset, OK", Sub() Expect(Softreset("OK"), "0 coredll stand-in: the device resets"))
        Environment.CurrentDirectory = Path.GetTempPath()
        Directory.Delete(device, True)
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function

    Sub Start()
        Store("solitaire.exe")
        form = New Zooomer.mainForm()
        form.Show()
        Expect(Listed(), "igo8.exe solitaire.exe")
        Expect(NodeNamed("solitaire.exe").Checked And Not NodeNamed("igo8.exe").Checked, True)
        ' Marking a stored name writes nothing.
        Expect(Stored("solitaire.exe"), 1)
        Expect(form.Enabled And Application.OpenForms.OfType(Of Zooomer.splashForm)().Count() = 0, True)
    End Sub

    Sub ScanWindows()
        form.miScanWindows.PerformClick()
        Expect(Listed(), "calc.exe")
    End Sub

    Sub ScanPrograms()
        form.miScanPrograms.PerformClick()
        Expect(Listed(), "igo8.exe solitaire.exe")
    End Sub

    Sub ScanEntireDevice()
        form.miScanEntireDevice.PerformClick()
        Expect(Listed(), "calc.exe card.exe igo8.exe solitaire.exe")
    End Sub

    Sub ScanStorageCard()
        ' Mono marks no folder as a card, so the tree stays as the entire device's scan left it.
        form.miScanStorageCard.PerformClick()
        Expect(Listed(), "calc.exe card.exe igo8.exe solitaire.exe")
    End Sub

    Sub Tick()
        ClickBox("igo8.exe")
        Expect(Stored("igo8.exe"), 1)
        Expect(NodeNamed("igo8.exe").Checked, True)
        form.miScanPrograms.PerformClick()
        Expect(NodeNamed("igo8.exe").Checked, True)
    End Sub

    Sub Untick()
        ' The tick stored igo8.exe once.
        Store("igo8.exe")
        form.miScanPrograms.PerformClick()
        ClickBox("igo8.exe")
        Expect(Stored("igo8.exe"), 0)
        Expect(Stored("solitaire.exe"), 1)
        Expect(NodeNamed("igo8.exe").Checked, False)
    End Sub

    ' Runs this program as a child that answers the Softreset question; gives its exit code and output.
    Function Softreset(ByVal button As String) As String
        Dim info As New ProcessStartInfo(Reflection.Assembly.GetExecutingAssembly().Location, "softreset " & button)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using child As Process = Process.Start(info)
            Dim output As String = child.StandardOutput.ReadToEnd()
            child.WaitForExit()
            Return child.ExitCode & " " & output.Trim()
        End Using
    End Function

    ' Clicks the button of that text in the message box, once it is up.
    Sub Answer(ByVal button As String)
        Dim timer As New Timer()
        timer.Interval = 200
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       For Each control As Button In open.Controls.OfType(Of Button)()
                                           If control.Text = button Then control.PerformClick()
                                       Next
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ' Clicks the node's check box as a user does.
    Sub ClickBox(ByVal name As String)
        Dim bounds As Drawing.Rectangle = NodeNamed(name).Bounds
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, bounds.Left - 10, bounds.Top + bounds.Height \ 2, 0)
        For Each handler As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.tvFiles, {click})
        Next
    End Sub

    Function Listed() As String
        Return String.Join(" ", form.tvFiles.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).OrderBy(Function(text) text))
    End Function

    Function NodeNamed(ByVal name As String) As TreeNode
        Return form.tvFiles.Nodes.Cast(Of TreeNode)().Single(Function(node) node.Text = name)
    End Function

    Sub Store(ByVal name As String)
        Dim entry As RegistryKey = Registry.LocalMachine.CreateSubKey(WhiteListPath & "\" & Guid.NewGuid().ToString())
        entry.SetValue("ProcName", name)
        ' A key left open with a value is saved when it is finalized, after the untick deleted it.
        entry.Close()
    End Sub

    Function Stored(ByVal name As String) As Integer
        Return Registry.LocalMachine.CreateSubKey(WhiteListPath).GetSubKeyNames().Count(Function(key) Registry.LocalMachine.CreateSubKey(WhiteListPath & "\" & key).GetValue("ProcName") = name)
    End Function

    Sub Expect(ByVal actual As Object, ByVal expected As Object)
        If Not Equals(actual, expected) Then Throw New Exception("expected " & expected & ", got " & actual)
    End Sub

    Sub Run(ByVal name As String, ByVal test As Action)
        Try
            test()
            passed += 1
            Console.WriteLine("ok   " & name)
        Catch ex As Exception
            failed += 1
            Console.WriteLine("FAIL " & name & ": " & ex.Message)
        End Try
    End Sub

End Module

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mainForm))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("\Programme")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("igo8.exe")
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.miOptions = New System.Windows.Forms.MenuItem
        Me.miScanPrograms = New System.Windows.Forms.MenuItem
        Me.miScanStorageCard = New System.Windows.Forms.MenuItem
        Me.miScanWindows = New System.Windows.Forms.MenuItem
        Me.miScanEntireDevice = New System.Windows.Forms.MenuItem
        Me.miDoSoftreset = New System.Windows.Forms.MenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.laDonate = New System.Windows.Forms.Label
        Me.tvFiles = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.miOptions)
        Me.mainMenu1.MenuItems.Add(Me.miDoSoftreset)
        '
        'miOptions
        '
        Me.miOptions.MenuItems.Add(Me.miScanPrograms)
        Me.miOptions.MenuItems.Add(Me.miScanStorageCard)
        Me.miOptions.MenuItems.Add(Me.miScanWindows)
        Me.miOptions.MenuItems.Add(Me.miScanEntireDevice)
        Me.miOptions.Text = "Options"
        '
        'miScanPrograms
        '
        Me.miScanPrograms.Text = "Scan \Programs\..."
        '
        'miScanStorageCard
        '
        Me.miScanStorageCard.Text = "Scan \Storagecard\..."
        '
        'miScanWindows
        '
        Me.miScanWindows.Text = "Scan \Windows\..."
        '
        'miScanEntireDevice
        '
        Me.miScanEntireDevice.Text = "Scan the entire device"
        '
        'miDoSoftreset
        '
        Me.miDoSoftreset.Text = "Softreset"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(331, 484)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(122, 47)
        '
        'laDonate
        '
        Me.laDonate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.laDonate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.laDonate.Location = New System.Drawing.Point(16, 496)
        Me.laDonate.Name = "laDonate"
        Me.laDonate.Size = New System.Drawing.Size(309, 26)
        Me.laDonate.Text = "If you like my work, please"
        '
        'tvFiles
        '
        Me.tvFiles.CheckBoxes = True
        Me.tvFiles.Location = New System.Drawing.Point(3, 3)
        Me.tvFiles.Name = "tvFiles"
        TreeNode1.BackColor = System.Drawing.Color.Transparent
        TreeNode1.Checked = True
        TreeNode1.ForeColor = System.Drawing.SystemColors.WindowText
        TreeNode2.Checked = True
        TreeNode2.Text = "igo8.exe"
        TreeNode1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode2})
        TreeNode1.Text = "\Programme"
        Me.tvFiles.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.tvFiles.ShowRootLines = False
        Me.tvFiles.Size = New System.Drawing.Size(474, 477)
        Me.tvFiles.TabIndex = 5
        '
        'mainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(192.0!, 192.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(480, 536)
        Me.Controls.Add(Me.tvFiles)
        Me.Controls.Add(Me.laDonate)
        Me.Controls.Add(Me.PictureBox1)
        Me.Location = New System.Drawing.Point(0, 52)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "mainForm"
        Me.Text = "Zoomer"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents miOptions As System.Windows.Forms.MenuItem
    Friend WithEvents miScanEntireDevice As System.Windows.Forms.MenuItem
    Friend WithEvents miScanPrograms As System.Windows.Forms.MenuItem
    Friend WithEvents miScanStorageCard As System.Windows.Forms.MenuItem
    Friend WithEvents laDonate As System.Windows.Forms.Label
    Friend WithEvents miDoSoftreset As System.Windows.Forms.MenuItem
    Friend WithEvents tvFiles As System.Windows.Forms.TreeView
    Friend WithEvents miScanWindows As System.Windows.Forms.MenuItem

End Class

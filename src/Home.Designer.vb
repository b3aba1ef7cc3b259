<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Home
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Home))
        Me.GBmedia = New System.Windows.Forms.GroupBox()
        Me.Cmd_Paste = New System.Windows.Forms.Button()
        Me.TxtLastURL = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CmbChooseDownloadURL = New System.Windows.Forms.ComboBox()
        Me.CmdDownload02 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.CmbChooseDownload = New System.Windows.Forms.ComboBox()
        Me.CmdClear_search = New System.Windows.Forms.Button()
        Me.CmdDownload = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtURL = New System.Windows.Forms.TextBox()
        Me.GBOptions = New System.Windows.Forms.GroupBox()
        Me.ChkUpdt = New System.Windows.Forms.CheckBox()
        Me.CmdParallelOK = New System.Windows.Forms.Button()
        Me.TxtParallel = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Rdb2 = New System.Windows.Forms.RadioButton()
        Me.Rdb1 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbLang = New System.Windows.Forms.ComboBox()
        Me.CmdFBpath = New System.Windows.Forms.Button()
        Me.CmdOFdm = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtPathDownloads = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDownloaderPath = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FBpath = New System.Windows.Forms.FolderBrowserDialog()
        Me.OFdm = New System.Windows.Forms.OpenFileDialog()
        Me.CmdHome = New System.Windows.Forms.Button()
        Me.CmdOptions = New System.Windows.Forms.Button()
        Me.GBDownload = New System.Windows.Forms.GroupBox()
        Me.CmdClearCompleted = New System.Windows.Forms.Button()
        Me.CmdNavigate = New System.Windows.Forms.Button()
        Me.Cmdcanceldown = New System.Windows.Forms.Button()
        Me.CmdUpQ = New System.Windows.Forms.Button()
        Me.CmdDownQ = New System.Windows.Forms.Button()
        Me.CmdTabDing = New System.Windows.Forms.Button()
        Me.Controldcompleted1 = New OneBoxDownloader.controldcompleted()
        Me.CmdTabD = New System.Windows.Forms.Button()
        Me.CmdGoFolder_0 = New System.Windows.Forms.Button()
        Me.ProgressControl1 = New OneBoxDownloader.ProgressControl()
        Me.CmdMnDownload = New System.Windows.Forms.Button()
        Me.T0 = New System.Windows.Forms.Timer(Me.components)
        Me.T1 = New System.Windows.Forms.Timer(Me.components)
        Me.T2 = New System.Windows.Forms.Timer(Me.components)
        Me.T3 = New System.Windows.Forms.Timer(Me.components)
        Me.T4 = New System.Windows.Forms.Timer(Me.components)
        Me.WB2 = New System.Windows.Forms.WebBrowser()
        Me.CmdSubtitles = New System.Windows.Forms.Button()
        Me.GBSubtitles = New System.Windows.Forms.GroupBox()
        Me.txtVideoUrl = New System.Windows.Forms.TextBox()
        Me.btnCheckLink = New System.Windows.Forms.Button()
        Me.btnAddSubtitles = New System.Windows.Forms.Button()
        Me.lbSubtitles = New System.Windows.Forms.ListBox()
        Me.txtLogBox = New System.Windows.Forms.TextBox()
        Me.txtLoc = New System.Windows.Forms.TextBox()
        Me.btn_BrowseLocation = New System.Windows.Forms.Button()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.pbGo = New System.Windows.Forms.PictureBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.llInfo = New System.Windows.Forms.LinkLabel()
        Me.bw = New System.ComponentModel.BackgroundWorker()
        Me.GBmedia.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GBOptions.SuspendLayout()
        CType(Me.TxtParallel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.GBDownload.SuspendLayout()
        Me.GBSubtitles.SuspendLayout()
        CType(Me.pbGo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GBmedia
        '
        Me.GBmedia.BackColor = System.Drawing.SystemColors.Control
        Me.GBmedia.Controls.Add(Me.Cmd_Paste)
        Me.GBmedia.Controls.Add(Me.TxtLastURL)
        Me.GBmedia.Controls.Add(Me.GroupBox2)
        Me.GBmedia.Controls.Add(Me.CmdClear_search)
        Me.GBmedia.Controls.Add(Me.CmdDownload)
        Me.GBmedia.Controls.Add(Me.Label1)
        Me.GBmedia.Controls.Add(Me.TxtURL)
        Me.GBmedia.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GBmedia.Location = New System.Drawing.Point(138, 27)
        Me.GBmedia.Name = "GBmedia"
        Me.GBmedia.Size = New System.Drawing.Size(656, 230)
        Me.GBmedia.TabIndex = 1
        Me.GBmedia.TabStop = False
        '
        'Cmd_Paste
        '
        Me.Cmd_Paste.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cmd_Paste.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmd_Paste.Image = CType(resources.GetObject("Cmd_Paste.Image"), System.Drawing.Image)
        Me.Cmd_Paste.Location = New System.Drawing.Point(63, 69)
        Me.Cmd_Paste.Name = "Cmd_Paste"
        Me.Cmd_Paste.Size = New System.Drawing.Size(33, 30)
        Me.Cmd_Paste.TabIndex = 72
        Me.Cmd_Paste.UseVisualStyleBackColor = False
        '
        'TxtLastURL
        '
        Me.TxtLastURL.BackColor = System.Drawing.SystemColors.Control
        Me.TxtLastURL.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtLastURL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLastURL.Location = New System.Drawing.Point(55, 18)
        Me.TxtLastURL.Name = "TxtLastURL"
        Me.TxtLastURL.Size = New System.Drawing.Size(477, 14)
        Me.TxtLastURL.TabIndex = 47
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CmbChooseDownloadURL)
        Me.GroupBox2.Controls.Add(Me.CmdDownload02)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.CmbChooseDownload)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(631, 100)
        Me.GroupBox2.TabIndex = 44
        Me.GroupBox2.TabStop = False
        '
        'CmbChooseDownloadURL
        '
        Me.CmbChooseDownloadURL.FormattingEnabled = True
        Me.CmbChooseDownloadURL.Location = New System.Drawing.Point(260, 10)
        Me.CmbChooseDownloadURL.Name = "CmbChooseDownloadURL"
        Me.CmbChooseDownloadURL.Size = New System.Drawing.Size(18, 22)
        Me.CmbChooseDownloadURL.TabIndex = 45
        Me.CmbChooseDownloadURL.Visible = False
        '
        'CmdDownload02
        '
        Me.CmdDownload02.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CmdDownload02.Enabled = False
        Me.CmdDownload02.FlatAppearance.BorderColor = System.Drawing.Color.DarkGreen
        Me.CmdDownload02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDownload02.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDownload02.Location = New System.Drawing.Point(349, 39)
        Me.CmdDownload02.Name = "CmdDownload02"
        Me.CmdDownload02.Size = New System.Drawing.Size(259, 36)
        Me.CmdDownload02.TabIndex = 44
        Me.CmdDownload02.Text = "Download!"
        Me.CmdDownload02.UseVisualStyleBackColor = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(123, 14)
        Me.Label15.TabIndex = 43
        Me.Label15.Tag = ""
        Me.Label15.Text = "Choose video quality:"
        '
        'CmbChooseDownload
        '
        Me.CmbChooseDownload.Enabled = False
        Me.CmbChooseDownload.FormattingEnabled = True
        Me.CmbChooseDownload.Location = New System.Drawing.Point(19, 47)
        Me.CmbChooseDownload.Name = "CmbChooseDownload"
        Me.CmbChooseDownload.Size = New System.Drawing.Size(259, 22)
        Me.CmbChooseDownload.TabIndex = 42
        '
        'CmdClear_search
        '
        Me.CmdClear_search.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdClear_search.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClear_search.Image = CType(resources.GetObject("CmdClear_search.Image"), System.Drawing.Image)
        Me.CmdClear_search.Location = New System.Drawing.Point(19, 69)
        Me.CmdClear_search.Name = "CmdClear_search"
        Me.CmdClear_search.Size = New System.Drawing.Size(33, 30)
        Me.CmdClear_search.TabIndex = 42
        Me.CmdClear_search.UseVisualStyleBackColor = False
        '
        'CmdDownload
        '
        Me.CmdDownload.BackColor = System.Drawing.Color.White
        Me.CmdDownload.Image = CType(resources.GetObject("CmdDownload.Image"), System.Drawing.Image)
        Me.CmdDownload.Location = New System.Drawing.Point(547, 22)
        Me.CmdDownload.Name = "CmdDownload"
        Me.CmdDownload.Size = New System.Drawing.Size(101, 58)
        Me.CmdDownload.TabIndex = 5
        Me.CmdDownload.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "URL:"
        '
        'TxtURL
        '
        Me.TxtURL.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtURL.Location = New System.Drawing.Point(17, 41)
        Me.TxtURL.Name = "TxtURL"
        Me.TxtURL.Size = New System.Drawing.Size(515, 22)
        Me.TxtURL.TabIndex = 1
        '
        'GBOptions
        '
        Me.GBOptions.Controls.Add(Me.ChkUpdt)
        Me.GBOptions.Controls.Add(Me.CmdParallelOK)
        Me.GBOptions.Controls.Add(Me.TxtParallel)
        Me.GBOptions.Controls.Add(Me.Label4)
        Me.GBOptions.Controls.Add(Me.Label2)
        Me.GBOptions.Controls.Add(Me.Rdb2)
        Me.GBOptions.Controls.Add(Me.Rdb1)
        Me.GBOptions.Controls.Add(Me.Label5)
        Me.GBOptions.Controls.Add(Me.CmbLang)
        Me.GBOptions.Controls.Add(Me.CmdFBpath)
        Me.GBOptions.Controls.Add(Me.CmdOFdm)
        Me.GBOptions.Controls.Add(Me.Label21)
        Me.GBOptions.Controls.Add(Me.TxtPathDownloads)
        Me.GBOptions.Controls.Add(Me.Label3)
        Me.GBOptions.Controls.Add(Me.TxtDownloaderPath)
        Me.GBOptions.Location = New System.Drawing.Point(138, 499)
        Me.GBOptions.Name = "GBOptions"
        Me.GBOptions.Size = New System.Drawing.Size(656, 230)
        Me.GBOptions.TabIndex = 42
        Me.GBOptions.TabStop = False
        Me.GBOptions.Visible = False
        '
        'ChkUpdt
        '
        Me.ChkUpdt.AutoSize = True
        Me.ChkUpdt.Location = New System.Drawing.Point(16, 206)
        Me.ChkUpdt.Name = "ChkUpdt"
        Me.ChkUpdt.Size = New System.Drawing.Size(184, 18)
        Me.ChkUpdt.TabIndex = 59
        Me.ChkUpdt.Text = "Check for updates at startup"
        Me.ChkUpdt.UseVisualStyleBackColor = True
        '
        'CmdParallelOK
        '
        Me.CmdParallelOK.Location = New System.Drawing.Point(122, 150)
        Me.CmdParallelOK.Name = "CmdParallelOK"
        Me.CmdParallelOK.Size = New System.Drawing.Size(33, 28)
        Me.CmdParallelOK.TabIndex = 58
        Me.CmdParallelOK.Text = "Ok"
        Me.CmdParallelOK.UseVisualStyleBackColor = True
        '
        'TxtParallel
        '
        Me.TxtParallel.Location = New System.Drawing.Point(27, 154)
        Me.TxtParallel.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.TxtParallel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TxtParallel.Name = "TxtParallel"
        Me.TxtParallel.Size = New System.Drawing.Size(40, 22)
        Me.TxtParallel.TabIndex = 57
        Me.TxtParallel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(73, 158)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 14)
        Me.Label4.TabIndex = 56
        Me.Label4.Tag = ""
        Me.Label4.Text = "/ 5"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(154, 14)
        Me.Label2.TabIndex = 54
        Me.Label2.Tag = ""
        Me.Label2.Text = "Max parallel downloads:"
        '
        'Rdb2
        '
        Me.Rdb2.AutoSize = True
        Me.Rdb2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rdb2.Location = New System.Drawing.Point(16, 73)
        Me.Rdb2.Name = "Rdb2"
        Me.Rdb2.Size = New System.Drawing.Size(198, 18)
        Me.Rdb2.TabIndex = 53
        Me.Rdb2.TabStop = True
        Me.Rdb2.Text = "External Download manager"
        Me.Rdb2.UseVisualStyleBackColor = True
        '
        'Rdb1
        '
        Me.Rdb1.AutoSize = True
        Me.Rdb1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Rdb1.Location = New System.Drawing.Point(16, 21)
        Me.Rdb1.Name = "Rdb1"
        Me.Rdb1.Size = New System.Drawing.Size(170, 18)
        Me.Rdb1.TabIndex = 52
        Me.Rdb1.TabStop = True
        Me.Rdb1.Text = "Integrated Downloader"
        Me.Rdb1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(378, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 14)
        Me.Label5.TabIndex = 48
        Me.Label5.Tag = ""
        Me.Label5.Text = "Language:"
        '
        'CmbLang
        '
        Me.CmbLang.FormattingEnabled = True
        Me.CmbLang.Location = New System.Drawing.Point(381, 191)
        Me.CmbLang.Name = "CmbLang"
        Me.CmbLang.Size = New System.Drawing.Size(208, 22)
        Me.CmbLang.TabIndex = 47
        '
        'CmdFBpath
        '
        Me.CmdFBpath.Location = New System.Drawing.Point(606, 39)
        Me.CmdFBpath.Name = "CmdFBpath"
        Me.CmdFBpath.Size = New System.Drawing.Size(28, 20)
        Me.CmdFBpath.TabIndex = 44
        Me.CmdFBpath.Text = "..."
        Me.CmdFBpath.UseVisualStyleBackColor = True
        '
        'CmdOFdm
        '
        Me.CmdOFdm.Location = New System.Drawing.Point(606, 99)
        Me.CmdOFdm.Name = "CmdOFdm"
        Me.CmdOFdm.Size = New System.Drawing.Size(28, 20)
        Me.CmdOFdm.TabIndex = 43
        Me.CmdOFdm.Text = "..."
        Me.CmdOFdm.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(48, 39)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(117, 14)
        Me.Label21.TabIndex = 42
        Me.Label21.Text = "Download directory:"
        '
        'TxtPathDownloads
        '
        Me.TxtPathDownloads.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TxtPathDownloads.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPathDownloads.Location = New System.Drawing.Point(205, 38)
        Me.TxtPathDownloads.Name = "TxtPathDownloads"
        Me.TxtPathDownloads.ReadOnly = True
        Me.TxtPathDownloads.Size = New System.Drawing.Size(384, 21)
        Me.TxtPathDownloads.TabIndex = 41
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(48, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 14)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Path:"
        '
        'TxtDownloaderPath
        '
        Me.TxtDownloaderPath.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TxtDownloaderPath.Enabled = False
        Me.TxtDownloaderPath.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDownloaderPath.Location = New System.Drawing.Point(205, 97)
        Me.TxtDownloaderPath.Name = "TxtDownloaderPath"
        Me.TxtDownloaderPath.ReadOnly = True
        Me.TxtDownloaderPath.Size = New System.Drawing.Size(384, 21)
        Me.TxtDownloaderPath.TabIndex = 32
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.DonationsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(799, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(30, 20)
        Me.ToolStripMenuItem1.Text = " ? "
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AboutToolStripMenuItem.Text = "About..."
        '
        'DonationsToolStripMenuItem
        '
        Me.DonationsToolStripMenuItem.Image = CType(resources.GetObject("DonationsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DonationsToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DonationsToolStripMenuItem.Name = "DonationsToolStripMenuItem"
        Me.DonationsToolStripMenuItem.Size = New System.Drawing.Size(73, 20)
        Me.DonationsToolStripMenuItem.Text = "Donate"
        '
        'OFdm
        '
        Me.OFdm.Filter = "*.exe|"
        '
        'CmdHome
        '
        Me.CmdHome.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdHome.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdHome.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdHome.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdHome.Image = CType(resources.GetObject("CmdHome.Image"), System.Drawing.Image)
        Me.CmdHome.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdHome.Location = New System.Drawing.Point(4, 36)
        Me.CmdHome.Name = "CmdHome"
        Me.CmdHome.Size = New System.Drawing.Size(122, 32)
        Me.CmdHome.TabIndex = 44
        Me.CmdHome.Text = "Home"
        Me.CmdHome.UseVisualStyleBackColor = False
        '
        'CmdOptions
        '
        Me.CmdOptions.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdOptions.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdOptions.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdOptions.Image = CType(resources.GetObject("CmdOptions.Image"), System.Drawing.Image)
        Me.CmdOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdOptions.Location = New System.Drawing.Point(4, 113)
        Me.CmdOptions.Name = "CmdOptions"
        Me.CmdOptions.Size = New System.Drawing.Size(122, 32)
        Me.CmdOptions.TabIndex = 43
        Me.CmdOptions.Text = "Options"
        Me.CmdOptions.UseVisualStyleBackColor = False
        '
        'GBDownload
        '
        Me.GBDownload.BackColor = System.Drawing.SystemColors.Control
        Me.GBDownload.Controls.Add(Me.CmdClearCompleted)
        Me.GBDownload.Controls.Add(Me.CmdNavigate)
        Me.GBDownload.Controls.Add(Me.Cmdcanceldown)
        Me.GBDownload.Controls.Add(Me.CmdUpQ)
        Me.GBDownload.Controls.Add(Me.CmdDownQ)
        Me.GBDownload.Controls.Add(Me.CmdTabDing)
        Me.GBDownload.Controls.Add(Me.Controldcompleted1)
        Me.GBDownload.Controls.Add(Me.CmdTabD)
        Me.GBDownload.Controls.Add(Me.CmdGoFolder_0)
        Me.GBDownload.Controls.Add(Me.ProgressControl1)
        Me.GBDownload.Location = New System.Drawing.Point(138, 263)
        Me.GBDownload.Name = "GBDownload"
        Me.GBDownload.Size = New System.Drawing.Size(656, 230)
        Me.GBDownload.TabIndex = 45
        Me.GBDownload.TabStop = False
        Me.GBDownload.Visible = False
        '
        'CmdClearCompleted
        '
        Me.CmdClearCompleted.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdClearCompleted.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdClearCompleted.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdClearCompleted.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdClearCompleted.Image = CType(resources.GetObject("CmdClearCompleted.Image"), System.Drawing.Image)
        Me.CmdClearCompleted.Location = New System.Drawing.Point(527, 188)
        Me.CmdClearCompleted.Name = "CmdClearCompleted"
        Me.CmdClearCompleted.Size = New System.Drawing.Size(36, 32)
        Me.CmdClearCompleted.TabIndex = 82
        Me.CmdClearCompleted.UseVisualStyleBackColor = False
        '
        'CmdNavigate
        '
        Me.CmdNavigate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdNavigate.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdNavigate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdNavigate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdNavigate.Image = CType(resources.GetObject("CmdNavigate.Image"), System.Drawing.Image)
        Me.CmdNavigate.Location = New System.Drawing.Point(342, 188)
        Me.CmdNavigate.Name = "CmdNavigate"
        Me.CmdNavigate.Size = New System.Drawing.Size(36, 32)
        Me.CmdNavigate.TabIndex = 81
        Me.CmdNavigate.UseVisualStyleBackColor = False
        '
        'Cmdcanceldown
        '
        Me.Cmdcanceldown.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Cmdcanceldown.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.Cmdcanceldown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cmdcanceldown.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cmdcanceldown.Image = CType(resources.GetObject("Cmdcanceldown.Image"), System.Drawing.Image)
        Me.Cmdcanceldown.Location = New System.Drawing.Point(485, 188)
        Me.Cmdcanceldown.Name = "Cmdcanceldown"
        Me.Cmdcanceldown.Size = New System.Drawing.Size(36, 32)
        Me.Cmdcanceldown.TabIndex = 80
        Me.Cmdcanceldown.UseVisualStyleBackColor = False
        '
        'CmdUpQ
        '
        Me.CmdUpQ.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdUpQ.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdUpQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdUpQ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUpQ.Image = CType(resources.GetObject("CmdUpQ.Image"), System.Drawing.Image)
        Me.CmdUpQ.Location = New System.Drawing.Point(393, 188)
        Me.CmdUpQ.Name = "CmdUpQ"
        Me.CmdUpQ.Size = New System.Drawing.Size(36, 32)
        Me.CmdUpQ.TabIndex = 79
        Me.CmdUpQ.UseVisualStyleBackColor = False
        '
        'CmdDownQ
        '
        Me.CmdDownQ.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdDownQ.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdDownQ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdDownQ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDownQ.Image = CType(resources.GetObject("CmdDownQ.Image"), System.Drawing.Image)
        Me.CmdDownQ.Location = New System.Drawing.Point(434, 188)
        Me.CmdDownQ.Name = "CmdDownQ"
        Me.CmdDownQ.Size = New System.Drawing.Size(36, 32)
        Me.CmdDownQ.TabIndex = 78
        Me.CmdDownQ.UseVisualStyleBackColor = False
        '
        'CmdTabDing
        '
        Me.CmdTabDing.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdTabDing.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdTabDing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTabDing.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTabDing.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdTabDing.Location = New System.Drawing.Point(11, 188)
        Me.CmdTabDing.Name = "CmdTabDing"
        Me.CmdTabDing.Size = New System.Drawing.Size(134, 32)
        Me.CmdTabDing.TabIndex = 74
        Me.CmdTabDing.Text = "Downloading..."
        Me.CmdTabDing.UseVisualStyleBackColor = False
        '
        'Controldcompleted1
        '
        Me.Controldcompleted1.Location = New System.Drawing.Point(66, 166)
        Me.Controldcompleted1.Name = "Controldcompleted1"
        Me.Controldcompleted1.Size = New System.Drawing.Size(49, 23)
        Me.Controldcompleted1.TabIndex = 73
        Me.Controldcompleted1.Visible = False
        '
        'CmdTabD
        '
        Me.CmdTabD.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdTabD.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdTabD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdTabD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdTabD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdTabD.Location = New System.Drawing.Point(145, 188)
        Me.CmdTabD.Name = "CmdTabD"
        Me.CmdTabD.Size = New System.Drawing.Size(134, 32)
        Me.CmdTabD.TabIndex = 72
        Me.CmdTabD.Text = "Completed"
        Me.CmdTabD.UseVisualStyleBackColor = False
        '
        'CmdGoFolder_0
        '
        Me.CmdGoFolder_0.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdGoFolder_0.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdGoFolder_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdGoFolder_0.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdGoFolder_0.Image = CType(resources.GetObject("CmdGoFolder_0.Image"), System.Drawing.Image)
        Me.CmdGoFolder_0.Location = New System.Drawing.Point(611, 188)
        Me.CmdGoFolder_0.Name = "CmdGoFolder_0"
        Me.CmdGoFolder_0.Size = New System.Drawing.Size(36, 32)
        Me.CmdGoFolder_0.TabIndex = 70
        Me.CmdGoFolder_0.UseVisualStyleBackColor = False
        '
        'ProgressControl1
        '
        Me.ProgressControl1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressControl1.Location = New System.Drawing.Point(7, 12)
        Me.ProgressControl1.Name = "ProgressControl1"
        Me.ProgressControl1.Size = New System.Drawing.Size(643, 159)
        Me.ProgressControl1.TabIndex = 68
        '
        'CmdMnDownload
        '
        Me.CmdMnDownload.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdMnDownload.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdMnDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdMnDownload.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMnDownload.Image = CType(resources.GetObject("CmdMnDownload.Image"), System.Drawing.Image)
        Me.CmdMnDownload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdMnDownload.Location = New System.Drawing.Point(4, 75)
        Me.CmdMnDownload.Name = "CmdMnDownload"
        Me.CmdMnDownload.Size = New System.Drawing.Size(122, 32)
        Me.CmdMnDownload.TabIndex = 71
        Me.CmdMnDownload.Text = "Downloading.."
        Me.CmdMnDownload.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CmdMnDownload.UseVisualStyleBackColor = False
        '
        'T0
        '
        Me.T0.Interval = 5000
        '
        'T1
        '
        Me.T1.Interval = 5000
        '
        'T2
        '
        Me.T2.Interval = 5000
        '
        'T3
        '
        Me.T3.Interval = 5000
        '
        'T4
        '
        Me.T4.Interval = 5000
        '
        'WB2
        '
        Me.WB2.Location = New System.Drawing.Point(12, 194)
        Me.WB2.MinimumSize = New System.Drawing.Size(23, 22)
        Me.WB2.Name = "WB2"
        Me.WB2.ScriptErrorsSuppressed = True
        Me.WB2.Size = New System.Drawing.Size(76, 22)
        Me.WB2.TabIndex = 3
        Me.WB2.Visible = False
        '
        'CmdSubtitles
        '
        Me.CmdSubtitles.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CmdSubtitles.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Me.CmdSubtitles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CmdSubtitles.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSubtitles.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.CmdSubtitles.Location = New System.Drawing.Point(4, 151)
        Me.CmdSubtitles.Name = "CmdSubtitles"
        Me.CmdSubtitles.Size = New System.Drawing.Size(122, 32)
        Me.CmdSubtitles.TabIndex = 46
        Me.CmdSubtitles.Text = "Subtitles"
        Me.CmdSubtitles.UseVisualStyleBackColor = False
        '
        'GBSubtitles
        '
        Me.GBSubtitles.Controls.Add(Me.txtVideoUrl)
        Me.GBSubtitles.Controls.Add(Me.btnCheckLink)
        Me.GBSubtitles.Controls.Add(Me.btnAddSubtitles)
        Me.GBSubtitles.Controls.Add(Me.lbSubtitles)
        Me.GBSubtitles.Controls.Add(Me.txtLogBox)
        Me.GBSubtitles.Controls.Add(Me.txtLoc)
        Me.GBSubtitles.Controls.Add(Me.btn_BrowseLocation)
        Me.GBSubtitles.Controls.Add(Me.btnGo)
        Me.GBSubtitles.Controls.Add(Me.pbGo)
        Me.GBSubtitles.Controls.Add(Me.lblStatus)
        Me.GBSubtitles.Controls.Add(Me.llInfo)
        Me.GBSubtitles.Location = New System.Drawing.Point(138, 27)
        Me.GBSubtitles.Name = "GBSubtitles"
        Me.GBSubtitles.Size = New System.Drawing.Size(656, 230)
        Me.GBSubtitles.TabIndex = 47
        Me.GBSubtitles.TabStop = False
        Me.GBSubtitles.Visible = False
        '
        'txtVideoUrl
        '
        Me.txtVideoUrl.Location = New System.Drawing.Point(16, 22)
        Me.txtVideoUrl.Name = "txtVideoUrl"
        Me.txtVideoUrl.Size = New System.Drawing.Size(400, 22)
        Me.txtVideoUrl.TabIndex = 0
        '
        'btnCheckLink
        '
        Me.btnCheckLink.Location = New System.Drawing.Point(424, 20)
        Me.btnCheckLink.Name = "btnCheckLink"
        Me.btnCheckLink.Size = New System.Drawing.Size(100, 26)
        Me.btnCheckLink.TabIndex = 1
        Me.btnCheckLink.Text = "Check Link"
        Me.btnCheckLink.UseVisualStyleBackColor = True
        '
        'btnAddSubtitles
        '
        Me.btnAddSubtitles.Location = New System.Drawing.Point(530, 20)
        Me.btnAddSubtitles.Name = "btnAddSubtitles"
        Me.btnAddSubtitles.Size = New System.Drawing.Size(110, 26)
        Me.btnAddSubtitles.TabIndex = 2
        Me.btnAddSubtitles.Text = "Add Subtitles"
        Me.btnAddSubtitles.UseVisualStyleBackColor = True
        '
        'lbSubtitles
        '
        Me.lbSubtitles.HorizontalScrollbar = True
        Me.lbSubtitles.Location = New System.Drawing.Point(16, 52)
        Me.lbSubtitles.Name = "lbSubtitles"
        Me.lbSubtitles.Size = New System.Drawing.Size(400, 88)
        Me.lbSubtitles.TabIndex = 3
        '
        'txtLogBox
        '
        Me.txtLogBox.Location = New System.Drawing.Point(424, 52)
        Me.txtLogBox.Multiline = True
        Me.txtLogBox.Name = "txtLogBox"
        Me.txtLogBox.ReadOnly = True
        Me.txtLogBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLogBox.Size = New System.Drawing.Size(216, 88)
        Me.txtLogBox.TabIndex = 4
        '
        'txtLoc
        '
        Me.txtLoc.Location = New System.Drawing.Point(16, 150)
        Me.txtLoc.Name = "txtLoc"
        Me.txtLoc.Size = New System.Drawing.Size(400, 22)
        Me.txtLoc.TabIndex = 5
        '
        'btn_BrowseLocation
        '
        Me.btn_BrowseLocation.Location = New System.Drawing.Point(424, 150)
        Me.btn_BrowseLocation.Name = "btn_BrowseLocation"
        Me.btn_BrowseLocation.Size = New System.Drawing.Size(28, 22)
        Me.btn_BrowseLocation.TabIndex = 6
        Me.btn_BrowseLocation.Text = "..."
        Me.btn_BrowseLocation.UseVisualStyleBackColor = True
        '
        'btnGo
        '
        Me.btnGo.Location = New System.Drawing.Point(16, 184)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(150, 32)
        Me.btnGo.TabIndex = 7
        Me.btnGo.Text = "Start Transfer"
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'pbGo
        '
        Me.pbGo.Location = New System.Drawing.Point(172, 184)
        Me.pbGo.Name = "pbGo"
        Me.pbGo.Size = New System.Drawing.Size(32, 32)
        Me.pbGo.TabIndex = 8
        Me.pbGo.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(212, 193)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 14)
        Me.lblStatus.TabIndex = 9
        '
        'llInfo
        '
        Me.llInfo.AutoSize = True
        Me.llInfo.Location = New System.Drawing.Point(600, 193)
        Me.llInfo.Name = "llInfo"
        Me.llInfo.Size = New System.Drawing.Size(32, 14)
        Me.llInfo.TabIndex = 10
        Me.llInfo.TabStop = True
        Me.llInfo.Text = "Help"
        '
        'Home
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(799, 260)
        Me.Controls.Add(Me.CmdSubtitles)
        Me.Controls.Add(Me.GBSubtitles)
        Me.Controls.Add(Me.CmdMnDownload)
        Me.Controls.Add(Me.GBDownload)
        Me.Controls.Add(Me.CmdHome)
        Me.Controls.Add(Me.CmdOptions)
        Me.Controls.Add(Me.GBOptions)
        Me.Controls.Add(Me.WB2)
        Me.Controls.Add(Me.GBmedia)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Home"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "V!deoBoxDownloader"
        Me.GBmedia.ResumeLayout(False)
        Me.GBmedia.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GBOptions.ResumeLayout(False)
        Me.GBOptions.PerformLayout()
        CType(Me.TxtParallel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GBDownload.ResumeLayout(False)
        Me.GBSubtitles.ResumeLayout(False)
        Me.GBSubtitles.PerformLayout()
        CType(Me.pbGo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GBmedia As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtURL As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CmdDownload As System.Windows.Forms.Button
    Friend WithEvents DonationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBOptions As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDownloaderPath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdClear_search As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtPathDownloads As System.Windows.Forms.TextBox
    Friend WithEvents CmdOFdm As System.Windows.Forms.Button
    Friend WithEvents FBpath As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OFdm As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CmdFBpath As System.Windows.Forms.Button
    Friend WithEvents CmdHome As System.Windows.Forms.Button
    Friend WithEvents CmdOptions As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbLang As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbChooseDownloadURL As System.Windows.Forms.ComboBox
    Friend WithEvents CmdDownload02 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents CmbChooseDownload As System.Windows.Forms.ComboBox
    Friend WithEvents Rdb1 As System.Windows.Forms.RadioButton
    Friend WithEvents Rdb2 As System.Windows.Forms.RadioButton
    Friend WithEvents TxtLastURL As System.Windows.Forms.TextBox
    Friend WithEvents GBDownload As System.Windows.Forms.GroupBox
    Friend WithEvents CmdMnDownload As System.Windows.Forms.Button
    Friend WithEvents CmdGoFolder_0 As System.Windows.Forms.Button
    Friend WithEvents CmdTabD As System.Windows.Forms.Button
    Friend WithEvents Controldcompleted1 As OneBoxDownloader.controldcompleted
    Friend WithEvents CmdTabDing As System.Windows.Forms.Button
    Friend WithEvents T0 As System.Windows.Forms.Timer
    Friend WithEvents T1 As System.Windows.Forms.Timer
    Friend WithEvents T2 As System.Windows.Forms.Timer
    Friend WithEvents T3 As System.Windows.Forms.Timer
    Friend WithEvents T4 As System.Windows.Forms.Timer
    Friend WithEvents Cmdcanceldown As System.Windows.Forms.Button
    Friend WithEvents CmdUpQ As System.Windows.Forms.Button
    Friend WithEvents CmdDownQ As System.Windows.Forms.Button
    Friend WithEvents ProgressControl1 As OneBoxDownloader.ProgressControl
    Friend WithEvents CmdNavigate As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmdClearCompleted As System.Windows.Forms.Button
    Friend WithEvents TxtParallel As System.Windows.Forms.NumericUpDown
    Friend WithEvents CmdParallelOK As System.Windows.Forms.Button
    Friend WithEvents ChkUpdt As System.Windows.Forms.CheckBox
    Friend WithEvents Cmd_Paste As System.Windows.Forms.Button
    Friend WithEvents WB2 As System.Windows.Forms.WebBrowser
    Friend WithEvents CmdSubtitles As System.Windows.Forms.Button
    Friend WithEvents GBSubtitles As System.Windows.Forms.GroupBox
    Friend WithEvents txtVideoUrl As System.Windows.Forms.TextBox
    Friend WithEvents btnCheckLink As System.Windows.Forms.Button
    Friend WithEvents btnAddSubtitles As System.Windows.Forms.Button
    Friend WithEvents lbSubtitles As System.Windows.Forms.ListBox
    Friend WithEvents txtLogBox As System.Windows.Forms.TextBox
    Friend WithEvents txtLoc As System.Windows.Forms.TextBox
    Friend WithEvents btn_BrowseLocation As System.Windows.Forms.Button
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents pbGo As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents llInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents bw As System.ComponentModel.BackgroundWorker

End Class

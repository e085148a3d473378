Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.btn_DeleteFile = New System.Windows.Forms.Button()
        Me.btn_EraseAllFlash = New System.Windows.Forms.Button()
        Me.btn_ReadFlash = New System.Windows.Forms.Button()
        Me.txt_Flash = New System.Windows.Forms.TextBox()
        Me.cmb_numberofbytes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.File_manager = New System.Windows.Forms.TabPage()
        Me.btn_AddDataFile = New System.Windows.Forms.Button()
        Me.ListView = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UseThisFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.btn_AddMenuFile = New System.Windows.Forms.Button()
        Me.btn_AddPlayFile = New System.Windows.Forms.Button()
        Me.btn_Directory = New System.Windows.Forms.Button()
        Me.Virtual_Files = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_SelectVirtual_TAP_File = New System.Windows.Forms.Button()
        Me.txt_VirtualTapFile = New System.Windows.Forms.TextBox()
        Me.btn_SendVirtual_TAP_File = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btn_SelectVirtual_PRG_File = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_VirtualPrgFile = New System.Windows.Forms.TextBox()
        Me.btn_SendVirtual_PRG_File = New System.Windows.Forms.Button()
        Me.TAP_control = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.lbl_tapecnt_max = New System.Windows.Forms.Label()
        Me.lbl_tapecnt_min = New System.Windows.Forms.Label()
        Me.txt_TAPfilename = New System.Windows.Forms.TextBox()
        Me.trk_TAPfile = New System.Windows.Forms.TrackBar()
        Me.txt_Counter = New System.Windows.Forms.TextBox()
        Me.btn_TAPEject = New System.Windows.Forms.Button()
        Me.btn_TAPRecord = New System.Windows.Forms.Button()
        Me.btn_TAPRewind_2 = New System.Windows.Forms.Button()
        Me.btn_TAPForward_2 = New System.Windows.Forms.Button()
        Me.btn_TAPStop_2 = New System.Windows.Forms.Button()
        Me.btn_TAPPlay_2 = New System.Windows.Forms.Button()
        Me.pbx_TapeAnimation = New System.Windows.Forms.PictureBox()
        Me.btn_TAPRewind = New System.Windows.Forms.Button()
        Me.btn_TAPForward = New System.Windows.Forms.Button()
        Me.btn_TAPStop = New System.Windows.Forms.Button()
        Me.btn_TAPPlay = New System.Windows.Forms.Button()
        Me.txt_TAP_status = New System.Windows.Forms.TextBox()
        Me.btn_TAPStatus = New System.Windows.Forms.Button()
        Me.pbx_Datasette = New System.Windows.Forms.PictureBox()
        Me.Flash_Monitor = New System.Windows.Forms.TabPage()
        Me.nud_FlashAddress = New System.Windows.Forms.NumericUpDown()
        Me.btn_CheckFilesystem = New System.Windows.Forms.Button()
        Me.btn_RestoreFlashFilesystem = New System.Windows.Forms.Button()
        Me.btn_BackupFlashFilesystem = New System.Windows.Forms.Button()
        Me.Settings = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_VersionInfoCassiopei = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.txt_VersionInfoCassiopeiManager = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chk_CompressTapFiles = New System.Windows.Forms.CheckBox()
        Me.chk_ShowFilesForAllComputermodels = New System.Windows.Forms.CheckBox()
        Me.chk_RequestComputermodel = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_C128_mode_of_operation = New System.Windows.Forms.TextBox()
        Me.btn_Settings = New System.Windows.Forms.Button()
        Me.lbl_SettingsTip = New System.Windows.Forms.Label()
        Me.cmb_SettingComputerModel_PalNtsc = New System.Windows.Forms.ComboBox()
        Me.cmb_SettingFileIndex = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_SettingFeedbackVolume = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_SettingComputerModel = New System.Windows.Forms.ComboBox()
        Me.cmb_SettingFileMode = New System.Windows.Forms.ComboBox()
        Me.btn_WriteSettingsToEEPROM = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.About = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.tmr_Startup = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.Timer_TAP = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_TAPanim = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl.SuspendLayout()
        Me.File_manager.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Virtual_Files.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TAP_control.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.trk_TAPfile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_TapeAnimation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbx_Datasette, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Flash_Monitor.SuspendLayout()
        CType(Me.nud_FlashAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Settings.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.About.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_DeleteFile
        '
        Me.btn_DeleteFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_DeleteFile.Enabled = False
        Me.btn_DeleteFile.Location = New System.Drawing.Point(851, 278)
        Me.btn_DeleteFile.Name = "btn_DeleteFile"
        Me.btn_DeleteFile.Size = New System.Drawing.Size(82, 39)
        Me.btn_DeleteFile.TabIndex = 23
        Me.btn_DeleteFile.Text = "Delete file(s)"
        Me.ToolTip.SetToolTip(Me.btn_DeleteFile, "Delete the selected file(s)")
        Me.btn_DeleteFile.UseVisualStyleBackColor = True
        '
        'btn_EraseAllFlash
        '
        Me.btn_EraseAllFlash.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_EraseAllFlash.Location = New System.Drawing.Point(845, 283)
        Me.btn_EraseAllFlash.Name = "btn_EraseAllFlash"
        Me.btn_EraseAllFlash.Size = New System.Drawing.Size(88, 34)
        Me.btn_EraseAllFlash.TabIndex = 22
        Me.btn_EraseAllFlash.TabStop = False
        Me.btn_EraseAllFlash.Text = "Erase all flash"
        Me.ToolTip.SetToolTip(Me.btn_EraseAllFlash, "Erase all files and settings of the Cassiopei.")
        Me.btn_EraseAllFlash.UseVisualStyleBackColor = True
        '
        'btn_ReadFlash
        '
        Me.btn_ReadFlash.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ReadFlash.Location = New System.Drawing.Point(205, 283)
        Me.btn_ReadFlash.Name = "btn_ReadFlash"
        Me.btn_ReadFlash.Size = New System.Drawing.Size(107, 37)
        Me.btn_ReadFlash.TabIndex = 21
        Me.btn_ReadFlash.Text = "Read flash"
        Me.ToolTip.SetToolTip(Me.btn_ReadFlash, "Read raw data from the flash memory inside the Cassiopei.")
        Me.btn_ReadFlash.UseVisualStyleBackColor = True
        '
        'txt_Flash
        '
        Me.txt_Flash.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Flash.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Flash.Location = New System.Drawing.Point(3, 3)
        Me.txt_Flash.Multiline = True
        Me.txt_Flash.Name = "txt_Flash"
        Me.txt_Flash.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Flash.Size = New System.Drawing.Size(930, 274)
        Me.txt_Flash.TabIndex = 28
        '
        'cmb_numberofbytes
        '
        Me.cmb_numberofbytes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_numberofbytes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_numberofbytes.FormattingEnabled = True
        Me.cmb_numberofbytes.Items.AddRange(New Object() {"256", "512", "1024", "2048", "4096", "8192", "16384", "32768"})
        Me.cmb_numberofbytes.Location = New System.Drawing.Point(120, 296)
        Me.cmb_numberofbytes.Name = "cmb_numberofbytes"
        Me.cmb_numberofbytes.Size = New System.Drawing.Size(76, 21)
        Me.cmb_numberofbytes.TabIndex = 35
        Me.ToolTip.SetToolTip(Me.cmb_numberofbytes, "The number of raw bytes that should be read from flash")
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(117, 280)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "number of bytes"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "flash memory address"
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl.Controls.Add(Me.File_manager)
        Me.TabControl.Controls.Add(Me.Virtual_Files)
        Me.TabControl.Controls.Add(Me.TAP_control)
        Me.TabControl.Controls.Add(Me.Flash_Monitor)
        Me.TabControl.Controls.Add(Me.Settings)
        Me.TabControl.Controls.Add(Me.About)
        Me.TabControl.Location = New System.Drawing.Point(11, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(944, 352)
        Me.TabControl.TabIndex = 21
        '
        'File_manager
        '
        Me.File_manager.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.File_manager.Controls.Add(Me.btn_AddDataFile)
        Me.File_manager.Controls.Add(Me.ListView)
        Me.File_manager.Controls.Add(Me.txt_Status)
        Me.File_manager.Controls.Add(Me.btn_AddMenuFile)
        Me.File_manager.Controls.Add(Me.btn_AddPlayFile)
        Me.File_manager.Controls.Add(Me.btn_Directory)
        Me.File_manager.Controls.Add(Me.btn_DeleteFile)
        Me.File_manager.Location = New System.Drawing.Point(4, 25)
        Me.File_manager.Name = "File_manager"
        Me.File_manager.Padding = New System.Windows.Forms.Padding(3)
        Me.File_manager.Size = New System.Drawing.Size(936, 323)
        Me.File_manager.TabIndex = 1
        Me.File_manager.Text = "File manager"
        '
        'btn_AddDataFile
        '
        Me.btn_AddDataFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddDataFile.Enabled = False
        Me.btn_AddDataFile.Location = New System.Drawing.Point(291, 278)
        Me.btn_AddDataFile.Name = "btn_AddDataFile"
        Me.btn_AddDataFile.Size = New System.Drawing.Size(101, 39)
        Me.btn_AddDataFile.TabIndex = 35
        Me.btn_AddDataFile.Text = "Add data file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(VOC, SYS, etc.)"
        Me.ToolTip.SetToolTip(Me.btn_AddDataFile, "Add a data file, for instance a VOCabulary or SYStem file for the Cassiopei speech" & _
        " synthesizer." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Also DATa files or WAVe (audio samples) must be added using this bu" & _
        "tton.")
        Me.btn_AddDataFile.UseVisualStyleBackColor = True
        '
        'ListView
        '
        Me.ListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView.BackColor = System.Drawing.SystemColors.Window
        Me.ListView.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView.ForeColor = System.Drawing.Color.Black
        Me.ListView.FullRowSelect = True
        Me.ListView.GridLines = True
        Me.ListView.HideSelection = False
        Me.ListView.Location = New System.Drawing.Point(3, 6)
        Me.ListView.Name = "ListView"
        Me.ListView.Size = New System.Drawing.Size(930, 266)
        Me.ListView.TabIndex = 33
        Me.ListView.UseCompatibleStateImageBehavior = False
        Me.ListView.View = System.Windows.Forms.View.Details
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseThisFileToolStripMenuItem, Me.ExtractFileToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteFileToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(308, 76)
        '
        'UseThisFileToolStripMenuItem
        '
        Me.UseThisFileToolStripMenuItem.Name = "UseThisFileToolStripMenuItem"
        Me.UseThisFileToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.UseThisFileToolStripMenuItem.Text = "Use this file (affects mode and index setting)"
        '
        'ExtractFileToolStripMenuItem
        '
        Me.ExtractFileToolStripMenuItem.Name = "ExtractFileToolStripMenuItem"
        Me.ExtractFileToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.ExtractFileToolStripMenuItem.Text = "Extract file"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(304, 6)
        '
        'DeleteFileToolStripMenuItem
        '
        Me.DeleteFileToolStripMenuItem.Name = "DeleteFileToolStripMenuItem"
        Me.DeleteFileToolStripMenuItem.Size = New System.Drawing.Size(307, 22)
        Me.DeleteFileToolStripMenuItem.Text = "Delete file"
        '
        'txt_Status
        '
        Me.txt_Status.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Status.Location = New System.Drawing.Point(398, 278)
        Me.txt_Status.Multiline = True
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(447, 39)
        Me.txt_Status.TabIndex = 31
        '
        'btn_AddMenuFile
        '
        Me.btn_AddMenuFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddMenuFile.Enabled = False
        Me.btn_AddMenuFile.Location = New System.Drawing.Point(184, 278)
        Me.btn_AddMenuFile.Name = "btn_AddMenuFile"
        Me.btn_AddMenuFile.Size = New System.Drawing.Size(101, 39)
        Me.btn_AddMenuFile.TabIndex = 29
        Me.btn_AddMenuFile.Text = "Add file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Menu button)"
        Me.ToolTip.SetToolTip(Me.btn_AddMenuFile, "Add a file (that will be loaded when you type LOAD and press the MENU button)")
        Me.btn_AddMenuFile.UseVisualStyleBackColor = True
        '
        'btn_AddPlayFile
        '
        Me.btn_AddPlayFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddPlayFile.Location = New System.Drawing.Point(77, 278)
        Me.btn_AddPlayFile.Name = "btn_AddPlayFile"
        Me.btn_AddPlayFile.Size = New System.Drawing.Size(101, 39)
        Me.btn_AddPlayFile.TabIndex = 28
        Me.btn_AddPlayFile.Text = "Add file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Play button)"
        Me.ToolTip.SetToolTip(Me.btn_AddPlayFile, "Add a file (that will be loaded when you type LOAD and press the PLAY button)")
        Me.btn_AddPlayFile.UseVisualStyleBackColor = True
        '
        'btn_Directory
        '
        Me.btn_Directory.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Directory.Location = New System.Drawing.Point(3, 278)
        Me.btn_Directory.Name = "btn_Directory"
        Me.btn_Directory.Size = New System.Drawing.Size(68, 39)
        Me.btn_Directory.TabIndex = 24
        Me.btn_Directory.Text = "Refresh" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "directory"
        Me.ToolTip.SetToolTip(Me.btn_Directory, "Refresh directory and settings")
        Me.btn_Directory.UseVisualStyleBackColor = True
        '
        'Virtual_Files
        '
        Me.Virtual_Files.Controls.Add(Me.GroupBox5)
        Me.Virtual_Files.Controls.Add(Me.GroupBox4)
        Me.Virtual_Files.Location = New System.Drawing.Point(4, 25)
        Me.Virtual_Files.Name = "Virtual_Files"
        Me.Virtual_Files.Padding = New System.Windows.Forms.Padding(3)
        Me.Virtual_Files.Size = New System.Drawing.Size(936, 323)
        Me.Virtual_Files.TabIndex = 3
        Me.Virtual_Files.Text = "Virtual file control"
        Me.Virtual_Files.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.btn_SelectVirtual_TAP_File)
        Me.GroupBox5.Controls.Add(Me.txt_VirtualTapFile)
        Me.GroupBox5.Controls.Add(Me.btn_SendVirtual_TAP_File)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 156)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(924, 161)
        Me.GroupBox5.TabIndex = 61
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Virtual .TAP file transfer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(564, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(354, 104)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(529, 65)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'btn_SelectVirtual_TAP_File
        '
        Me.btn_SelectVirtual_TAP_File.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SelectVirtual_TAP_File.Location = New System.Drawing.Point(816, 130)
        Me.btn_SelectVirtual_TAP_File.Name = "btn_SelectVirtual_TAP_File"
        Me.btn_SelectVirtual_TAP_File.Size = New System.Drawing.Size(102, 28)
        Me.btn_SelectVirtual_TAP_File.TabIndex = 21
        Me.btn_SelectVirtual_TAP_File.Text = "Select file"
        Me.ToolTip.SetToolTip(Me.btn_SelectVirtual_TAP_File, "Select the file to be transferred using the virtual file mode")
        Me.btn_SelectVirtual_TAP_File.UseVisualStyleBackColor = True
        '
        'txt_VirtualTapFile
        '
        Me.txt_VirtualTapFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VirtualTapFile.Location = New System.Drawing.Point(158, 135)
        Me.txt_VirtualTapFile.Name = "txt_VirtualTapFile"
        Me.txt_VirtualTapFile.ReadOnly = True
        Me.txt_VirtualTapFile.Size = New System.Drawing.Size(649, 20)
        Me.txt_VirtualTapFile.TabIndex = 23
        '
        'btn_SendVirtual_TAP_File
        '
        Me.btn_SendVirtual_TAP_File.Location = New System.Drawing.Point(6, 131)
        Me.btn_SendVirtual_TAP_File.Name = "btn_SendVirtual_TAP_File"
        Me.btn_SendVirtual_TAP_File.Size = New System.Drawing.Size(146, 30)
        Me.btn_SendVirtual_TAP_File.TabIndex = 22
        Me.btn_SendVirtual_TAP_File.Text = "Transfer virtual TAP file"
        Me.ToolTip.SetToolTip(Me.btn_SendVirtual_TAP_File, "Transfer a TAP file directly to the CBM RAM using the virtual file mode")
        Me.btn_SendVirtual_TAP_File.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btn_SelectVirtual_PRG_File)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txt_VirtualPrgFile)
        Me.GroupBox4.Controls.Add(Me.btn_SendVirtual_PRG_File)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(924, 134)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Virtual .PRG file transfer"
        '
        'btn_SelectVirtual_PRG_File
        '
        Me.btn_SelectVirtual_PRG_File.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SelectVirtual_PRG_File.Location = New System.Drawing.Point(816, 97)
        Me.btn_SelectVirtual_PRG_File.Name = "btn_SelectVirtual_PRG_File"
        Me.btn_SelectVirtual_PRG_File.Size = New System.Drawing.Size(102, 28)
        Me.btn_SelectVirtual_PRG_File.TabIndex = 21
        Me.btn_SelectVirtual_PRG_File.Text = "Select file"
        Me.ToolTip.SetToolTip(Me.btn_SelectVirtual_PRG_File, "Select the file to be transferred using the virtual file mode")
        Me.btn_SelectVirtual_PRG_File.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(529, 78)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'txt_VirtualPrgFile
        '
        Me.txt_VirtualPrgFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VirtualPrgFile.Location = New System.Drawing.Point(158, 103)
        Me.txt_VirtualPrgFile.Name = "txt_VirtualPrgFile"
        Me.txt_VirtualPrgFile.ReadOnly = True
        Me.txt_VirtualPrgFile.Size = New System.Drawing.Size(652, 20)
        Me.txt_VirtualPrgFile.TabIndex = 23
        '
        'btn_SendVirtual_PRG_File
        '
        Me.btn_SendVirtual_PRG_File.Location = New System.Drawing.Point(6, 97)
        Me.btn_SendVirtual_PRG_File.Name = "btn_SendVirtual_PRG_File"
        Me.btn_SendVirtual_PRG_File.Size = New System.Drawing.Size(146, 30)
        Me.btn_SendVirtual_PRG_File.TabIndex = 22
        Me.btn_SendVirtual_PRG_File.Text = "Transfer virtual PRG file"
        Me.ToolTip.SetToolTip(Me.btn_SendVirtual_PRG_File, "Transfer a PRG file directly to the CBM RAM using the virtual file mode")
        Me.btn_SendVirtual_PRG_File.UseVisualStyleBackColor = True
        '
        'TAP_control
        '
        Me.TAP_control.Controls.Add(Me.GroupBox7)
        Me.TAP_control.Location = New System.Drawing.Point(4, 25)
        Me.TAP_control.Name = "TAP_control"
        Me.TAP_control.Padding = New System.Windows.Forms.Padding(3)
        Me.TAP_control.Size = New System.Drawing.Size(936, 323)
        Me.TAP_control.TabIndex = 5
        Me.TAP_control.Text = "TAP file control"
        Me.TAP_control.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.GroupBox10)
        Me.GroupBox7.Controls.Add(Me.lbl_tapecnt_max)
        Me.GroupBox7.Controls.Add(Me.lbl_tapecnt_min)
        Me.GroupBox7.Controls.Add(Me.txt_TAPfilename)
        Me.GroupBox7.Controls.Add(Me.trk_TAPfile)
        Me.GroupBox7.Controls.Add(Me.txt_Counter)
        Me.GroupBox7.Controls.Add(Me.btn_TAPEject)
        Me.GroupBox7.Controls.Add(Me.btn_TAPRecord)
        Me.GroupBox7.Controls.Add(Me.btn_TAPRewind_2)
        Me.GroupBox7.Controls.Add(Me.btn_TAPForward_2)
        Me.GroupBox7.Controls.Add(Me.btn_TAPStop_2)
        Me.GroupBox7.Controls.Add(Me.btn_TAPPlay_2)
        Me.GroupBox7.Controls.Add(Me.pbx_TapeAnimation)
        Me.GroupBox7.Controls.Add(Me.btn_TAPRewind)
        Me.GroupBox7.Controls.Add(Me.btn_TAPForward)
        Me.GroupBox7.Controls.Add(Me.btn_TAPStop)
        Me.GroupBox7.Controls.Add(Me.btn_TAPPlay)
        Me.GroupBox7.Controls.Add(Me.txt_TAP_status)
        Me.GroupBox7.Controls.Add(Me.btn_TAPStatus)
        Me.GroupBox7.Controls.Add(Me.pbx_Datasette)
        Me.GroupBox7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GroupBox7.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(924, 311)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Location = New System.Drawing.Point(462, 16)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(438, 60)
        Me.GroupBox10.TabIndex = 76
        Me.GroupBox10.TabStop = False
        '
        'lbl_tapecnt_max
        '
        Me.lbl_tapecnt_max.Location = New System.Drawing.Point(789, 136)
        Me.lbl_tapecnt_max.Name = "lbl_tapecnt_max"
        Me.lbl_tapecnt_max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_tapecnt_max.Size = New System.Drawing.Size(112, 13)
        Me.lbl_tapecnt_max.TabIndex = 75
        Me.lbl_tapecnt_max.Text = "-"
        Me.lbl_tapecnt_max.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl_tapecnt_min
        '
        Me.lbl_tapecnt_min.AutoSize = True
        Me.lbl_tapecnt_min.Location = New System.Drawing.Point(459, 136)
        Me.lbl_tapecnt_min.Name = "lbl_tapecnt_min"
        Me.lbl_tapecnt_min.Size = New System.Drawing.Size(13, 13)
        Me.lbl_tapecnt_min.TabIndex = 74
        Me.lbl_tapecnt_min.Text = "0"
        '
        'txt_TAPfilename
        '
        Me.txt_TAPfilename.Location = New System.Drawing.Point(462, 190)
        Me.txt_TAPfilename.Name = "txt_TAPfilename"
        Me.txt_TAPfilename.ReadOnly = True
        Me.txt_TAPfilename.Size = New System.Drawing.Size(439, 20)
        Me.txt_TAPfilename.TabIndex = 72
        Me.txt_TAPfilename.TabStop = False
        Me.txt_TAPfilename.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'trk_TAPfile
        '
        Me.trk_TAPfile.Location = New System.Drawing.Point(462, 154)
        Me.trk_TAPfile.Maximum = 8000000
        Me.trk_TAPfile.Name = "trk_TAPfile"
        Me.trk_TAPfile.Size = New System.Drawing.Size(439, 45)
        Me.trk_TAPfile.TabIndex = 71
        Me.trk_TAPfile.TickFrequency = 1000000
        Me.trk_TAPfile.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'txt_Counter
        '
        Me.txt_Counter.BackColor = System.Drawing.Color.Black
        Me.txt_Counter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt_Counter.Cursor = System.Windows.Forms.Cursors.No
        Me.txt_Counter.Enabled = False
        Me.txt_Counter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Counter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txt_Counter.Location = New System.Drawing.Point(308, 164)
        Me.txt_Counter.Name = "txt_Counter"
        Me.txt_Counter.ReadOnly = True
        Me.txt_Counter.Size = New System.Drawing.Size(51, 13)
        Me.txt_Counter.TabIndex = 70
        Me.txt_Counter.Text = "- - - - -"
        Me.txt_Counter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_TAPEject
        '
        Me.btn_TAPEject.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPEject.FlatAppearance.BorderSize = 0
        Me.btn_TAPEject.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPEject.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPEject.Location = New System.Drawing.Point(252, 264)
        Me.btn_TAPEject.Name = "btn_TAPEject"
        Me.btn_TAPEject.Size = New System.Drawing.Size(34, 37)
        Me.btn_TAPEject.TabIndex = 68
        Me.btn_TAPEject.UseVisualStyleBackColor = False
        '
        'btn_TAPRecord
        '
        Me.btn_TAPRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPRecord.FlatAppearance.BorderSize = 0
        Me.btn_TAPRecord.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPRecord.Location = New System.Drawing.Point(68, 264)
        Me.btn_TAPRecord.Name = "btn_TAPRecord"
        Me.btn_TAPRecord.Size = New System.Drawing.Size(34, 37)
        Me.btn_TAPRecord.TabIndex = 67
        Me.btn_TAPRecord.UseVisualStyleBackColor = False
        '
        'btn_TAPRewind_2
        '
        Me.btn_TAPRewind_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPRewind_2.FlatAppearance.BorderSize = 0
        Me.btn_TAPRewind_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPRewind_2.Location = New System.Drawing.Point(143, 264)
        Me.btn_TAPRewind_2.Name = "btn_TAPRewind_2"
        Me.btn_TAPRewind_2.Size = New System.Drawing.Size(33, 37)
        Me.btn_TAPRewind_2.TabIndex = 66
        Me.btn_TAPRewind_2.UseVisualStyleBackColor = False
        '
        'btn_TAPForward_2
        '
        Me.btn_TAPForward_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPForward_2.FlatAppearance.BorderSize = 0
        Me.btn_TAPForward_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPForward_2.Location = New System.Drawing.Point(179, 264)
        Me.btn_TAPForward_2.Name = "btn_TAPForward_2"
        Me.btn_TAPForward_2.Size = New System.Drawing.Size(34, 37)
        Me.btn_TAPForward_2.TabIndex = 65
        Me.btn_TAPForward_2.UseVisualStyleBackColor = False
        '
        'btn_TAPStop_2
        '
        Me.btn_TAPStop_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPStop_2.FlatAppearance.BorderSize = 0
        Me.btn_TAPStop_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPStop_2.Location = New System.Drawing.Point(215, 264)
        Me.btn_TAPStop_2.Name = "btn_TAPStop_2"
        Me.btn_TAPStop_2.Size = New System.Drawing.Size(34, 37)
        Me.btn_TAPStop_2.TabIndex = 64
        Me.btn_TAPStop_2.UseVisualStyleBackColor = False
        '
        'btn_TAPPlay_2
        '
        Me.btn_TAPPlay_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPPlay_2.FlatAppearance.BorderSize = 0
        Me.btn_TAPPlay_2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_TAPPlay_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btn_TAPPlay_2.Location = New System.Drawing.Point(105, 264)
        Me.btn_TAPPlay_2.Name = "btn_TAPPlay_2"
        Me.btn_TAPPlay_2.Size = New System.Drawing.Size(34, 37)
        Me.btn_TAPPlay_2.TabIndex = 63
        Me.btn_TAPPlay_2.UseVisualStyleBackColor = False
        '
        'pbx_TapeAnimation
        '
        Me.pbx_TapeAnimation.Image = CType(resources.GetObject("pbx_TapeAnimation.Image"), System.Drawing.Image)
        Me.pbx_TapeAnimation.Location = New System.Drawing.Point(56, 44)
        Me.pbx_TapeAnimation.Name = "pbx_TapeAnimation"
        Me.pbx_TapeAnimation.Size = New System.Drawing.Size(240, 140)
        Me.pbx_TapeAnimation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbx_TapeAnimation.TabIndex = 61
        Me.pbx_TapeAnimation.TabStop = False
        '
        'btn_TAPRewind
        '
        Me.btn_TAPRewind.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TAPRewind.ForeColor = System.Drawing.Color.Black
        Me.btn_TAPRewind.Image = CType(resources.GetObject("btn_TAPRewind.Image"), System.Drawing.Image)
        Me.btn_TAPRewind.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_TAPRewind.Location = New System.Drawing.Point(640, 216)
        Me.btn_TAPRewind.Name = "btn_TAPRewind"
        Me.btn_TAPRewind.Size = New System.Drawing.Size(83, 89)
        Me.btn_TAPRewind.TabIndex = 57
        Me.btn_TAPRewind.Text = "Rewind"
        Me.btn_TAPRewind.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TAPRewind.UseVisualStyleBackColor = True
        '
        'btn_TAPForward
        '
        Me.btn_TAPForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TAPForward.ForeColor = System.Drawing.Color.Black
        Me.btn_TAPForward.Image = CType(resources.GetObject("btn_TAPForward.Image"), System.Drawing.Image)
        Me.btn_TAPForward.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_TAPForward.Location = New System.Drawing.Point(729, 216)
        Me.btn_TAPForward.Name = "btn_TAPForward"
        Me.btn_TAPForward.Size = New System.Drawing.Size(83, 89)
        Me.btn_TAPForward.TabIndex = 56
        Me.btn_TAPForward.Text = "Fastforward"
        Me.btn_TAPForward.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TAPForward.UseVisualStyleBackColor = True
        '
        'btn_TAPStop
        '
        Me.btn_TAPStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TAPStop.ForeColor = System.Drawing.Color.Black
        Me.btn_TAPStop.Image = CType(resources.GetObject("btn_TAPStop.Image"), System.Drawing.Image)
        Me.btn_TAPStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_TAPStop.Location = New System.Drawing.Point(818, 216)
        Me.btn_TAPStop.Name = "btn_TAPStop"
        Me.btn_TAPStop.Size = New System.Drawing.Size(83, 89)
        Me.btn_TAPStop.TabIndex = 55
        Me.btn_TAPStop.Text = "Stop"
        Me.btn_TAPStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TAPStop.UseVisualStyleBackColor = True
        '
        'btn_TAPPlay
        '
        Me.btn_TAPPlay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TAPPlay.ForeColor = System.Drawing.Color.Black
        Me.btn_TAPPlay.Image = CType(resources.GetObject("btn_TAPPlay.Image"), System.Drawing.Image)
        Me.btn_TAPPlay.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_TAPPlay.Location = New System.Drawing.Point(551, 216)
        Me.btn_TAPPlay.Name = "btn_TAPPlay"
        Me.btn_TAPPlay.Size = New System.Drawing.Size(83, 89)
        Me.btn_TAPPlay.TabIndex = 54
        Me.btn_TAPPlay.Text = "Play"
        Me.btn_TAPPlay.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TAPPlay.UseVisualStyleBackColor = True
        '
        'txt_TAP_status
        '
        Me.txt_TAP_status.Cursor = System.Windows.Forms.Cursors.No
        Me.txt_TAP_status.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TAP_status.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_TAP_status.Location = New System.Drawing.Point(462, 86)
        Me.txt_TAP_status.Name = "txt_TAP_status"
        Me.txt_TAP_status.ReadOnly = True
        Me.txt_TAP_status.Size = New System.Drawing.Size(439, 47)
        Me.txt_TAP_status.TabIndex = 52
        Me.txt_TAP_status.TabStop = False
        Me.txt_TAP_status.Text = "- - - - -"
        Me.txt_TAP_status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_TAPStatus
        '
        Me.btn_TAPStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TAPStatus.ForeColor = System.Drawing.Color.Black
        Me.btn_TAPStatus.Location = New System.Drawing.Point(462, 216)
        Me.btn_TAPStatus.Name = "btn_TAPStatus"
        Me.btn_TAPStatus.Size = New System.Drawing.Size(83, 89)
        Me.btn_TAPStatus.TabIndex = 51
        Me.btn_TAPStatus.Text = "Status"
        Me.btn_TAPStatus.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TAPStatus.UseVisualStyleBackColor = True
        '
        'pbx_Datasette
        '
        Me.pbx_Datasette.Image = CType(resources.GetObject("pbx_Datasette.Image"), System.Drawing.Image)
        Me.pbx_Datasette.Location = New System.Drawing.Point(6, 11)
        Me.pbx_Datasette.Name = "pbx_Datasette"
        Me.pbx_Datasette.Size = New System.Drawing.Size(398, 294)
        Me.pbx_Datasette.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbx_Datasette.TabIndex = 62
        Me.pbx_Datasette.TabStop = False
        '
        'Flash_Monitor
        '
        Me.Flash_Monitor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Flash_Monitor.Controls.Add(Me.nud_FlashAddress)
        Me.Flash_Monitor.Controls.Add(Me.btn_CheckFilesystem)
        Me.Flash_Monitor.Controls.Add(Me.btn_RestoreFlashFilesystem)
        Me.Flash_Monitor.Controls.Add(Me.btn_BackupFlashFilesystem)
        Me.Flash_Monitor.Controls.Add(Me.txt_Flash)
        Me.Flash_Monitor.Controls.Add(Me.btn_EraseAllFlash)
        Me.Flash_Monitor.Controls.Add(Me.btn_ReadFlash)
        Me.Flash_Monitor.Controls.Add(Me.cmb_numberofbytes)
        Me.Flash_Monitor.Controls.Add(Me.Label5)
        Me.Flash_Monitor.Controls.Add(Me.Label4)
        Me.Flash_Monitor.Location = New System.Drawing.Point(4, 25)
        Me.Flash_Monitor.Name = "Flash_Monitor"
        Me.Flash_Monitor.Size = New System.Drawing.Size(936, 323)
        Me.Flash_Monitor.TabIndex = 2
        Me.Flash_Monitor.Text = "Flash Monitor"
        '
        'nud_FlashAddress
        '
        Me.nud_FlashAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nud_FlashAddress.Hexadecimal = True
        Me.nud_FlashAddress.Increment = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.nud_FlashAddress.Location = New System.Drawing.Point(9, 297)
        Me.nud_FlashAddress.Maximum = New Decimal(New Integer() {8388608, 0, 0, 0})
        Me.nud_FlashAddress.Name = "nud_FlashAddress"
        Me.nud_FlashAddress.Size = New System.Drawing.Size(105, 20)
        Me.nud_FlashAddress.TabIndex = 39
        Me.nud_FlashAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip.SetToolTip(Me.nud_FlashAddress, "Start address when reading raw data from flash")
        '
        'btn_CheckFilesystem
        '
        Me.btn_CheckFilesystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_CheckFilesystem.Location = New System.Drawing.Point(485, 283)
        Me.btn_CheckFilesystem.Name = "btn_CheckFilesystem"
        Me.btn_CheckFilesystem.Size = New System.Drawing.Size(114, 34)
        Me.btn_CheckFilesystem.TabIndex = 38
        Me.btn_CheckFilesystem.Text = "Check filesystem"
        Me.ToolTip.SetToolTip(Me.btn_CheckFilesystem, "Check the filesystem for incomplete files or orphaned blocks")
        Me.btn_CheckFilesystem.UseVisualStyleBackColor = True
        '
        'btn_RestoreFlashFilesystem
        '
        Me.btn_RestoreFlashFilesystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_RestoreFlashFilesystem.Location = New System.Drawing.Point(725, 283)
        Me.btn_RestoreFlashFilesystem.Name = "btn_RestoreFlashFilesystem"
        Me.btn_RestoreFlashFilesystem.Size = New System.Drawing.Size(114, 34)
        Me.btn_RestoreFlashFilesystem.TabIndex = 37
        Me.btn_RestoreFlashFilesystem.TabStop = False
        Me.btn_RestoreFlashFilesystem.Text = "Restore filesystem"
        Me.ToolTip.SetToolTip(Me.btn_RestoreFlashFilesystem, "Overwrite the contents of the Cassiopei flash" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "filesystem with the contents of a backupfile.")
        Me.btn_RestoreFlashFilesystem.UseVisualStyleBackColor = True
        '
        'btn_BackupFlashFilesystem
        '
        Me.btn_BackupFlashFilesystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_BackupFlashFilesystem.Location = New System.Drawing.Point(605, 283)
        Me.btn_BackupFlashFilesystem.Name = "btn_BackupFlashFilesystem"
        Me.btn_BackupFlashFilesystem.Size = New System.Drawing.Size(114, 34)
        Me.btn_BackupFlashFilesystem.TabIndex = 36
        Me.btn_BackupFlashFilesystem.TabStop = False
        Me.btn_BackupFlashFilesystem.Text = "Backup filesystem"
        Me.ToolTip.SetToolTip(Me.btn_BackupFlashFilesystem, "Save all files and settings of the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cassiopei to a backup file .")
        Me.btn_BackupFlashFilesystem.UseVisualStyleBackColor = True
        '
        'Settings
        '
        Me.Settings.Controls.Add(Me.GroupBox9)
        Me.Settings.Controls.Add(Me.GroupBox8)
        Me.Settings.Controls.Add(Me.GroupBox6)
        Me.Settings.Controls.Add(Me.GroupBox2)
        Me.Settings.Controls.Add(Me.GroupBox1)
        Me.Settings.Location = New System.Drawing.Point(4, 25)
        Me.Settings.Name = "Settings"
        Me.Settings.Padding = New System.Windows.Forms.Padding(3)
        Me.Settings.Size = New System.Drawing.Size(936, 323)
        Me.Settings.TabIndex = 4
        Me.Settings.Text = "Settings"
        Me.Settings.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.txt_VersionInfoCassiopei)
        Me.GroupBox9.Location = New System.Drawing.Point(393, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(537, 42)
        Me.GroupBox9.TabIndex = 53
        Me.GroupBox9.TabStop = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Cassiopei firmware version"
        '
        'txt_VersionInfoCassiopei
        '
        Me.txt_VersionInfoCassiopei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VersionInfoCassiopei.Location = New System.Drawing.Point(143, 13)
        Me.txt_VersionInfoCassiopei.Name = "txt_VersionInfoCassiopei"
        Me.txt_VersionInfoCassiopei.Size = New System.Drawing.Size(388, 20)
        Me.txt_VersionInfoCassiopei.TabIndex = 1
        Me.txt_VersionInfoCassiopei.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txt_VersionInfoCassiopeiManager)
        Me.GroupBox8.Controls.Add(Me.Label17)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(381, 41)
        Me.GroupBox8.TabIndex = 52
        Me.GroupBox8.TabStop = False
        '
        'txt_VersionInfoCassiopeiManager
        '
        Me.txt_VersionInfoCassiopeiManager.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VersionInfoCassiopeiManager.Location = New System.Drawing.Point(145, 13)
        Me.txt_VersionInfoCassiopeiManager.Name = "txt_VersionInfoCassiopeiManager"
        Me.txt_VersionInfoCassiopeiManager.Size = New System.Drawing.Size(230, 20)
        Me.txt_VersionInfoCassiopeiManager.TabIndex = 49
        Me.txt_VersionInfoCassiopeiManager.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 13)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "Cassiopei manager version"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 152)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(381, 165)
        Me.GroupBox6.TabIndex = 51
        Me.GroupBox6.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chk_CompressTapFiles)
        Me.GroupBox2.Controls.Add(Me.chk_ShowFilesForAllComputermodels)
        Me.GroupBox2.Controls.Add(Me.chk_RequestComputermodel)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 54)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(381, 94)
        Me.GroupBox2.TabIndex = 50
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Cassiopei manager settings"
        '
        'chk_CompressTapFiles
        '
        Me.chk_CompressTapFiles.AutoSize = True
        Me.chk_CompressTapFiles.Location = New System.Drawing.Point(6, 65)
        Me.chk_CompressTapFiles.Name = "chk_CompressTapFiles"
        Me.chk_CompressTapFiles.Size = New System.Drawing.Size(255, 17)
        Me.chk_CompressTapFiles.TabIndex = 51
        Me.chk_CompressTapFiles.Text = "Compress TAP files when added to flash memory"
        Me.ToolTip.SetToolTip(Me.chk_CompressTapFiles, "Checked: allows more TAP files to be stored onto the Cassiopei flash memory" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unchecked: TAP files" & _
        " will not be compressed")
        Me.chk_CompressTapFiles.UseVisualStyleBackColor = True
        '
        'chk_ShowFilesForAllComputermodels
        '
        Me.chk_ShowFilesForAllComputermodels.AutoSize = True
        Me.chk_ShowFilesForAllComputermodels.Location = New System.Drawing.Point(6, 42)
        Me.chk_ShowFilesForAllComputermodels.Name = "chk_ShowFilesForAllComputermodels"
        Me.chk_ShowFilesForAllComputermodels.Size = New System.Drawing.Size(305, 17)
        Me.chk_ShowFilesForAllComputermodels.TabIndex = 50
        Me.chk_ShowFilesForAllComputermodels.Text = "Show all files for all computermodels in file manager window"
        Me.ToolTip.SetToolTip(Me.chk_ShowFilesForAllComputermodels, "Checked: all files for all computermodels are shown" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unchecked: only files related to the 'C" & _
        "omputermodel' setting are shown")
        Me.chk_ShowFilesForAllComputermodels.UseVisualStyleBackColor = True
        '
        'chk_RequestComputermodel
        '
        Me.chk_RequestComputermodel.AutoSize = True
        Me.chk_RequestComputermodel.Location = New System.Drawing.Point(6, 19)
        Me.chk_RequestComputermodel.Name = "chk_RequestComputermodel"
        Me.chk_RequestComputermodel.Size = New System.Drawing.Size(269, 17)
        Me.chk_RequestComputermodel.TabIndex = 0
        Me.chk_RequestComputermodel.Text = "Always request computermodel when a file is added"
        Me.ToolTip.SetToolTip(Me.chk_RequestComputermodel, "Checked: computermodel is requested for every added file" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Unchecked: computermodel is copied fr" & _
        "om current settings")
        Me.chk_RequestComputermodel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_C128_mode_of_operation)
        Me.GroupBox1.Controls.Add(Me.btn_Settings)
        Me.GroupBox1.Controls.Add(Me.lbl_SettingsTip)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingComputerModel_PalNtsc)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingFileIndex)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingFeedbackVolume)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingComputerModel)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingFileMode)
        Me.GroupBox1.Controls.Add(Me.btn_WriteSettingsToEEPROM)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(393, 54)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(537, 263)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Cassiopei settings"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "C128 mode of operation"
        '
        'txt_C128_mode_of_operation
        '
        Me.txt_C128_mode_of_operation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_C128_mode_of_operation.Location = New System.Drawing.Point(143, 126)
        Me.txt_C128_mode_of_operation.Name = "txt_C128_mode_of_operation"
        Me.txt_C128_mode_of_operation.ReadOnly = True
        Me.txt_C128_mode_of_operation.Size = New System.Drawing.Size(54, 20)
        Me.txt_C128_mode_of_operation.TabIndex = 54
        Me.txt_C128_mode_of_operation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Settings
        '
        Me.btn_Settings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Settings.Location = New System.Drawing.Point(423, 230)
        Me.btn_Settings.Name = "btn_Settings"
        Me.btn_Settings.Size = New System.Drawing.Size(108, 30)
        Me.btn_Settings.TabIndex = 53
        Me.btn_Settings.Text = "Refresh settings"
        Me.ToolTip.SetToolTip(Me.btn_Settings, "Read the settings as stored in the Cassiopei's memory")
        Me.btn_Settings.UseVisualStyleBackColor = True
        '
        'lbl_SettingsTip
        '
        Me.lbl_SettingsTip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbl_SettingsTip.AutoSize = True
        Me.lbl_SettingsTip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SettingsTip.Location = New System.Drawing.Point(6, 182)
        Me.lbl_SettingsTip.Name = "lbl_SettingsTip"
        Me.lbl_SettingsTip.Size = New System.Drawing.Size(399, 78)
        Me.lbl_SettingsTip.TabIndex = 52
        Me.lbl_SettingsTip.Text = resources.GetString("lbl_SettingsTip.Text")
        '
        'cmb_SettingComputerModel_PalNtsc
        '
        Me.cmb_SettingComputerModel_PalNtsc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingComputerModel_PalNtsc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingComputerModel_PalNtsc.FormattingEnabled = True
        Me.cmb_SettingComputerModel_PalNtsc.Location = New System.Drawing.Point(423, 18)
        Me.cmb_SettingComputerModel_PalNtsc.Name = "cmb_SettingComputerModel_PalNtsc"
        Me.cmb_SettingComputerModel_PalNtsc.Size = New System.Drawing.Size(107, 21)
        Me.cmb_SettingComputerModel_PalNtsc.TabIndex = 51
        '
        'cmb_SettingFileIndex
        '
        Me.cmb_SettingFileIndex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingFileIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingFileIndex.FormattingEnabled = True
        Me.cmb_SettingFileIndex.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100", "101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111", "112", "113", "114", "115", "116", "117", "118", "119", "120", "121", "122", "123", "124", "125", "126", "127", "128", "129", "130", "131", "132", "133", "134", "135", "136", "137", "138", "139", "140", "141", "142", "143", "144", "145", "146", "147", "148", "149", "150", "151", "152", "153", "154", "155", "156", "157", "158", "159", "160", "161", "162", "163", "164", "165", "166", "167", "168", "169", "170", "171", "172", "173", "174", "175", "176", "177", "178", "179", "180", "181", "182", "183", "184", "185", "186", "187", "188", "189", "190", "191", "192", "193", "194", "195", "196", "197", "198", "199", "200", "201", "202", "203", "204", "205", "206", "207", "208", "209", "210", "211", "212", "213", "214", "215", "216", "217", "218", "219", "220", "221", "222", "223", "224", "225", "226", "227", "228", "229", "230", "231", "232", "233", "234", "235", "236", "237", "238", "239", "240", "241", "242", "243", "244", "245", "246", "247", "248", "249", "250", "251", "252", "253", "254", "255"})
        Me.cmb_SettingFileIndex.Location = New System.Drawing.Point(143, 73)
        Me.cmb_SettingFileIndex.Name = "cmb_SettingFileIndex"
        Me.cmb_SettingFileIndex.Size = New System.Drawing.Size(387, 21)
        Me.cmb_SettingFileIndex.TabIndex = 50
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 103)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Feedback volume"
        '
        'cmb_SettingFeedbackVolume
        '
        Me.cmb_SettingFeedbackVolume.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingFeedbackVolume.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingFeedbackVolume.FormattingEnabled = True
        Me.cmb_SettingFeedbackVolume.Items.AddRange(New Object() {"0 = OFF", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100", "101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111", "112", "113", "114", "115", "116", "117", "118", "119", "120", "121", "122", "123", "124", "125", "126", "127", "128", "129", "130", "131", "132", "133", "134", "135", "136", "137", "138", "139", "140", "141", "142", "143", "144", "145", "146", "147", "148", "149", "150", "151", "152", "153", "154", "155", "156", "157", "158", "159", "160", "161", "162", "163", "164", "165", "166", "167", "168", "169", "170", "171", "172", "173", "174", "175", "176", "177", "178", "179", "180", "181", "182", "183", "184", "185", "186", "187", "188", "189", "190", "191", "192", "193", "194", "195", "196", "197", "198", "199", "200", "201", "202", "203", "204", "205", "206", "207", "208", "209", "210", "211", "212", "213", "214", "215", "216", "217", "218", "219", "220", "221", "222", "223", "224", "225", "226", "227", "228", "229", "230", "231", "232", "233", "234", "235", "236", "237", "238", "239", "240", "241", "242", "243", "244", "245", "246", "247", "248", "249", "250", "251", "252", "253", "254", "255 = 100 %"})
        Me.cmb_SettingFeedbackVolume.Location = New System.Drawing.Point(143, 100)
        Me.cmb_SettingFeedbackVolume.Name = "cmb_SettingFeedbackVolume"
        Me.cmb_SettingFeedbackVolume.Size = New System.Drawing.Size(387, 21)
        Me.cmb_SettingFeedbackVolume.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Computer model"
        '
        'cmb_SettingComputerModel
        '
        Me.cmb_SettingComputerModel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingComputerModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingComputerModel.FormattingEnabled = True
        Me.cmb_SettingComputerModel.Location = New System.Drawing.Point(143, 18)
        Me.cmb_SettingComputerModel.Name = "cmb_SettingComputerModel"
        Me.cmb_SettingComputerModel.Size = New System.Drawing.Size(274, 21)
        Me.cmb_SettingComputerModel.TabIndex = 45
        '
        'cmb_SettingFileMode
        '
        Me.cmb_SettingFileMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingFileMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingFileMode.FormattingEnabled = True
        Me.cmb_SettingFileMode.Items.AddRange(New Object() {"(00) .PRG - Standard loader(slow speed), Flash", "(01) .PRG - Fast loader (high speed), Flash", "(02) .PRG - Fast loader (high speed), USB (virtual file)", "(03) .TAP - Standard loader(slow speed), Flash", "(04) .TAP - Standard loader(slow speed), USB (virtual file)"})
        Me.cmb_SettingFileMode.Location = New System.Drawing.Point(143, 46)
        Me.cmb_SettingFileMode.Name = "cmb_SettingFileMode"
        Me.cmb_SettingFileMode.Size = New System.Drawing.Size(387, 21)
        Me.cmb_SettingFileMode.TabIndex = 38
        '
        'btn_WriteSettingsToEEPROM
        '
        Me.btn_WriteSettingsToEEPROM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_WriteSettingsToEEPROM.Location = New System.Drawing.Point(423, 182)
        Me.btn_WriteSettingsToEEPROM.Name = "btn_WriteSettingsToEEPROM"
        Me.btn_WriteSettingsToEEPROM.Size = New System.Drawing.Size(108, 30)
        Me.btn_WriteSettingsToEEPROM.TabIndex = 44
        Me.btn_WriteSettingsToEEPROM.Text = "Apply settings"
        Me.ToolTip.SetToolTip(Me.btn_WriteSettingsToEEPROM, "Save settings to the Cassiopei's memory")
        Me.btn_WriteSettingsToEEPROM.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 13)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Current file index"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Current file mode"
        '
        'About
        '
        Me.About.Controls.Add(Me.GroupBox3)
        Me.About.Location = New System.Drawing.Point(4, 25)
        Me.About.Name = "About"
        Me.About.Padding = New System.Windows.Forms.Padding(3)
        Me.About.Size = New System.Drawing.Size(936, 323)
        Me.About.TabIndex = 6
        Me.About.Text = "About"
        Me.About.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox2)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(924, 311)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.CASSIOPEI_logo_small
        Me.PictureBox2.Location = New System.Drawing.Point(6, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(511, 90)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(63, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(369, 58)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "For more information please visit:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tape-project.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.DSC01383_small
        Me.PictureBox1.Location = New System.Drawing.Point(523, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(395, 293)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'tmr_Startup
        '
        Me.tmr_Startup.Interval = 1000
        '
        'Timer_TAPanim
        '
        Me.Timer_TAPanim.Interval = 150
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 366)
        Me.Controls.Add(Me.TabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(983, 406)
        Me.Name = "frm_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cassiopei manager"
        Me.TabControl.ResumeLayout(False)
        Me.File_manager.ResumeLayout(False)
        Me.File_manager.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Virtual_Files.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TAP_control.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.trk_TAPfile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_TapeAnimation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbx_Datasette, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Flash_Monitor.ResumeLayout(False)
        Me.Flash_Monitor.PerformLayout()
        CType(Me.nud_FlashAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Settings.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.About.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Main))
        Me.btn_DeleteFile = New System.Windows.Forms.Button()
        Me.ListBox_FlashFiles = New System.Windows.Forms.ListBox()
        Me.btn_EraseAllFlash = New System.Windows.Forms.Button()
        Me.btn_ReadFlash = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.txt_Flash = New System.Windows.Forms.TextBox()
        Me.cmb_numberofbytes = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_A0 = New System.Windows.Forms.ComboBox()
        Me.cmb_A1 = New System.Windows.Forms.ComboBox()
        Me.cmb_A2 = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Files = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_ExtractFile = New System.Windows.Forms.Button()
        Me.btn_AddFile = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_CPIOdir = New System.Windows.Forms.Button()
        Me.VirtualFiles = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn_SendVirtualFile = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btn_SelectVirtualFile = New System.Windows.Forms.Button()
        Me.txt_VirtualFile = New System.Windows.Forms.TextBox()
        Me.Flash = New System.Windows.Forms.TabPage()
        Me.EEPROM = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txt_VersionInfoCassiopeiManager = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_VersionInfoCassiopei = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_WriteEEPROM = New System.Windows.Forms.Button()
        Me.cmb_EEPROMdata = New System.Windows.Forms.ComboBox()
        Me.cmb_EEPROMadr = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_EEPROM = New System.Windows.Forms.TextBox()
        Me.btn_ReadEEPROM = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btn_ReadSettingsToEEPROM = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_SettingFeedbackVolume = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_SettingComputerModel = New System.Windows.Forms.ComboBox()
        Me.cmb_SettingMode = New System.Windows.Forms.ComboBox()
        Me.btn_WriteSettingsToEEPROM = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_SettingIndex = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.tmr_Startup = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.TabControl1.SuspendLayout()
        Me.Files.SuspendLayout()
        Me.VirtualFiles.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Flash.SuspendLayout()
        Me.EEPROM.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_DeleteFile
        '
        Me.btn_DeleteFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_DeleteFile.Enabled = False
        Me.btn_DeleteFile.Location = New System.Drawing.Point(836, 256)
        Me.btn_DeleteFile.Name = "btn_DeleteFile"
        Me.btn_DeleteFile.Size = New System.Drawing.Size(94, 27)
        Me.btn_DeleteFile.TabIndex = 23
        Me.btn_DeleteFile.Text = "Delete file"
        Me.btn_DeleteFile.UseVisualStyleBackColor = True
        '
        'ListBox_FlashFiles
        '
        Me.ListBox_FlashFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox_FlashFiles.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox_FlashFiles.FormattingEnabled = True
        Me.ListBox_FlashFiles.ItemHeight = 14
        Me.ListBox_FlashFiles.Location = New System.Drawing.Point(3, 19)
        Me.ListBox_FlashFiles.Name = "ListBox_FlashFiles"
        Me.ListBox_FlashFiles.ScrollAlwaysVisible = True
        Me.ListBox_FlashFiles.Size = New System.Drawing.Size(927, 228)
        Me.ListBox_FlashFiles.TabIndex = 19
        '
        'btn_EraseAllFlash
        '
        Me.btn_EraseAllFlash.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_EraseAllFlash.Location = New System.Drawing.Point(839, 256)
        Me.btn_EraseAllFlash.Name = "btn_EraseAllFlash"
        Me.btn_EraseAllFlash.Size = New System.Drawing.Size(94, 30)
        Me.btn_EraseAllFlash.TabIndex = 22
        Me.btn_EraseAllFlash.Text = "Erase all flash"
        Me.btn_EraseAllFlash.UseVisualStyleBackColor = True
        '
        'btn_ReadFlash
        '
        Me.btn_ReadFlash.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ReadFlash.Location = New System.Drawing.Point(3, 256)
        Me.btn_ReadFlash.Name = "btn_ReadFlash"
        Me.btn_ReadFlash.Size = New System.Drawing.Size(107, 30)
        Me.btn_ReadFlash.TabIndex = 21
        Me.btn_ReadFlash.Text = "Read flash"
        Me.btn_ReadFlash.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(11, 336)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(944, 18)
        Me.ProgressBar1.TabIndex = 10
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
        Me.txt_Flash.Size = New System.Drawing.Size(930, 240)
        Me.txt_Flash.TabIndex = 28
        '
        'cmb_numberofbytes
        '
        Me.cmb_numberofbytes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_numberofbytes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_numberofbytes.FormattingEnabled = True
        Me.cmb_numberofbytes.Items.AddRange(New Object() {"32", "64", "128", "256", "512", "1024", "2048", "4096", "8192", "16384", "32768"})
        Me.cmb_numberofbytes.Location = New System.Drawing.Point(351, 262)
        Me.cmb_numberofbytes.Name = "cmb_numberofbytes"
        Me.cmb_numberofbytes.Size = New System.Drawing.Size(76, 21)
        Me.cmb_numberofbytes.TabIndex = 35
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(348, 246)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "number of bytes"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(161, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "flash memory address"
        '
        'cmb_A0
        '
        Me.cmb_A0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_A0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_A0.FormattingEnabled = True
        Me.cmb_A0.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_A0.Location = New System.Drawing.Point(245, 262)
        Me.cmb_A0.Name = "cmb_A0"
        Me.cmb_A0.Size = New System.Drawing.Size(52, 21)
        Me.cmb_A0.TabIndex = 32
        '
        'cmb_A1
        '
        Me.cmb_A1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_A1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_A1.FormattingEnabled = True
        Me.cmb_A1.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_A1.Location = New System.Drawing.Point(187, 262)
        Me.cmb_A1.Name = "cmb_A1"
        Me.cmb_A1.Size = New System.Drawing.Size(52, 21)
        Me.cmb_A1.TabIndex = 31
        '
        'cmb_A2
        '
        Me.cmb_A2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_A2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_A2.FormattingEnabled = True
        Me.cmb_A2.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_A2.Location = New System.Drawing.Point(129, 262)
        Me.cmb_A2.Name = "cmb_A2"
        Me.cmb_A2.Size = New System.Drawing.Size(52, 21)
        Me.cmb_A2.TabIndex = 30
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.Files)
        Me.TabControl1.Controls.Add(Me.VirtualFiles)
        Me.TabControl1.Controls.Add(Me.Flash)
        Me.TabControl1.Controls.Add(Me.EEPROM)
        Me.TabControl1.Location = New System.Drawing.Point(11, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(944, 318)
        Me.TabControl1.TabIndex = 21
        '
        'Files
        '
        Me.Files.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Files.Controls.Add(Me.Label10)
        Me.Files.Controls.Add(Me.txt_Status)
        Me.Files.Controls.Add(Me.Label7)
        Me.Files.Controls.Add(Me.btn_ExtractFile)
        Me.Files.Controls.Add(Me.btn_AddFile)
        Me.Files.Controls.Add(Me.Label3)
        Me.Files.Controls.Add(Me.Label2)
        Me.Files.Controls.Add(Me.Label1)
        Me.Files.Controls.Add(Me.btn_CPIOdir)
        Me.Files.Controls.Add(Me.ListBox_FlashFiles)
        Me.Files.Controls.Add(Me.btn_DeleteFile)
        Me.Files.Location = New System.Drawing.Point(4, 25)
        Me.Files.Name = "Files"
        Me.Files.Padding = New System.Windows.Forms.Padding(3)
        Me.Files.Size = New System.Drawing.Size(936, 289)
        Me.Files.TabIndex = 1
        Me.Files.Text = "Files"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Index"
        '
        'txt_Status
        '
        Me.txt_Status.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Status.Location = New System.Drawing.Point(307, 253)
        Me.txt_Status.Multiline = True
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(523, 33)
        Me.txt_Status.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(627, 3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(119, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Date                      Time"
        '
        'btn_ExtractFile
        '
        Me.btn_ExtractFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ExtractFile.Enabled = False
        Me.btn_ExtractFile.Location = New System.Drawing.Point(205, 257)
        Me.btn_ExtractFile.Name = "btn_ExtractFile"
        Me.btn_ExtractFile.Size = New System.Drawing.Size(96, 26)
        Me.btn_ExtractFile.TabIndex = 29
        Me.btn_ExtractFile.Text = "Extract .PRG file"
        Me.btn_ExtractFile.UseVisualStyleBackColor = True
        '
        'btn_AddFile
        '
        Me.btn_AddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_AddFile.Location = New System.Drawing.Point(103, 257)
        Me.btn_AddFile.Name = "btn_AddFile"
        Me.btn_AddFile.Size = New System.Drawing.Size(96, 26)
        Me.btn_AddFile.TabIndex = 28
        Me.btn_AddFile.Text = "Add file"
        Me.btn_AddFile.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(402, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "CBM memory area     Filetype"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "File size"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(135, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Filename"
        '
        'btn_CPIOdir
        '
        Me.btn_CPIOdir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_CPIOdir.Location = New System.Drawing.Point(3, 256)
        Me.btn_CPIOdir.Name = "btn_CPIOdir"
        Me.btn_CPIOdir.Size = New System.Drawing.Size(94, 27)
        Me.btn_CPIOdir.TabIndex = 24
        Me.btn_CPIOdir.Text = "Read directory"
        Me.btn_CPIOdir.UseVisualStyleBackColor = True
        '
        'VirtualFiles
        '
        Me.VirtualFiles.Controls.Add(Me.GroupBox5)
        Me.VirtualFiles.Controls.Add(Me.GroupBox4)
        Me.VirtualFiles.Location = New System.Drawing.Point(4, 25)
        Me.VirtualFiles.Name = "VirtualFiles"
        Me.VirtualFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.VirtualFiles.Size = New System.Drawing.Size(936, 289)
        Me.VirtualFiles.TabIndex = 3
        Me.VirtualFiles.Text = "Virtual file"
        Me.VirtualFiles.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.btn_SendVirtualFile)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(924, 216)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Transfer virtual file"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(114, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(523, 104)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'btn_SendVirtualFile
        '
        Me.btn_SendVirtualFile.Location = New System.Drawing.Point(6, 19)
        Me.btn_SendVirtualFile.Name = "btn_SendVirtualFile"
        Me.btn_SendVirtualFile.Size = New System.Drawing.Size(102, 191)
        Me.btn_SendVirtualFile.TabIndex = 22
        Me.btn_SendVirtualFile.Text = "Transfer virtual file"
        Me.btn_SendVirtualFile.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btn_SelectVirtualFile)
        Me.GroupBox4.Controls.Add(Me.txt_VirtualFile)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 228)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(924, 55)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Virtual file to transfer"
        '
        'btn_SelectVirtualFile
        '
        Me.btn_SelectVirtualFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_SelectVirtualFile.Location = New System.Drawing.Point(6, 21)
        Me.btn_SelectVirtualFile.Name = "btn_SelectVirtualFile"
        Me.btn_SelectVirtualFile.Size = New System.Drawing.Size(102, 28)
        Me.btn_SelectVirtualFile.TabIndex = 21
        Me.btn_SelectVirtualFile.Text = "Select file"
        Me.btn_SelectVirtualFile.UseVisualStyleBackColor = True
        '
        'txt_VirtualFile
        '
        Me.txt_VirtualFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_VirtualFile.Location = New System.Drawing.Point(114, 29)
        Me.txt_VirtualFile.Name = "txt_VirtualFile"
        Me.txt_VirtualFile.ReadOnly = True
        Me.txt_VirtualFile.Size = New System.Drawing.Size(804, 20)
        Me.txt_VirtualFile.TabIndex = 23
        '
        'Flash
        '
        Me.Flash.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Flash.Controls.Add(Me.txt_Flash)
        Me.Flash.Controls.Add(Me.btn_EraseAllFlash)
        Me.Flash.Controls.Add(Me.btn_ReadFlash)
        Me.Flash.Controls.Add(Me.cmb_numberofbytes)
        Me.Flash.Controls.Add(Me.Label5)
        Me.Flash.Controls.Add(Me.cmb_A0)
        Me.Flash.Controls.Add(Me.cmb_A2)
        Me.Flash.Controls.Add(Me.Label4)
        Me.Flash.Controls.Add(Me.cmb_A1)
        Me.Flash.Location = New System.Drawing.Point(4, 25)
        Me.Flash.Name = "Flash"
        Me.Flash.Size = New System.Drawing.Size(936, 289)
        Me.Flash.TabIndex = 2
        Me.Flash.Text = "Flash Monitor"
        '
        'EEPROM
        '
        Me.EEPROM.Controls.Add(Me.GroupBox6)
        Me.EEPROM.Controls.Add(Me.GroupBox3)
        Me.EEPROM.Controls.Add(Me.GroupBox2)
        Me.EEPROM.Controls.Add(Me.GroupBox1)
        Me.EEPROM.Location = New System.Drawing.Point(4, 25)
        Me.EEPROM.Name = "EEPROM"
        Me.EEPROM.Padding = New System.Windows.Forms.Padding(3)
        Me.EEPROM.Size = New System.Drawing.Size(936, 289)
        Me.EEPROM.TabIndex = 4
        Me.EEPROM.Text = "Settings and EEPROM monitor"
        Me.EEPROM.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txt_VersionInfoCassiopeiManager)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.txt_VersionInfoCassiopei)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 207)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(365, 76)
        Me.GroupBox6.TabIndex = 49
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Version_info"
        '
        'txt_VersionInfoCassiopeiManager
        '
        Me.txt_VersionInfoCassiopeiManager.Location = New System.Drawing.Point(150, 45)
        Me.txt_VersionInfoCassiopeiManager.Name = "txt_VersionInfoCassiopeiManager"
        Me.txt_VersionInfoCassiopeiManager.Size = New System.Drawing.Size(209, 20)
        Me.txt_VersionInfoCassiopeiManager.TabIndex = 49
        Me.txt_VersionInfoCassiopeiManager.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(5, 48)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(133, 13)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "Cassiopei manager version"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 13)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Cassiopei firmware version"
        '
        'txt_VersionInfoCassiopei
        '
        Me.txt_VersionInfoCassiopei.Location = New System.Drawing.Point(150, 19)
        Me.txt_VersionInfoCassiopei.Name = "txt_VersionInfoCassiopei"
        Me.txt_VersionInfoCassiopei.Size = New System.Drawing.Size(209, 20)
        Me.txt_VersionInfoCassiopei.TabIndex = 1
        Me.txt_VersionInfoCassiopei.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.btn_WriteEEPROM)
        Me.GroupBox3.Controls.Add(Me.cmb_EEPROMdata)
        Me.GroupBox3.Controls.Add(Me.cmb_EEPROMadr)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Location = New System.Drawing.Point(377, 106)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(553, 62)
        Me.GroupBox3.TabIndex = 47
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "EEPROM edit"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(233, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "address"
        '
        'btn_WriteEEPROM
        '
        Me.btn_WriteEEPROM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_WriteEEPROM.Location = New System.Drawing.Point(438, 26)
        Me.btn_WriteEEPROM.Name = "btn_WriteEEPROM"
        Me.btn_WriteEEPROM.Size = New System.Drawing.Size(107, 30)
        Me.btn_WriteEEPROM.TabIndex = 31
        Me.btn_WriteEEPROM.Text = "Write EEPROM"
        Me.btn_WriteEEPROM.UseVisualStyleBackColor = True
        '
        'cmb_EEPROMdata
        '
        Me.cmb_EEPROMdata.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_EEPROMdata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_EEPROMdata.FormattingEnabled = True
        Me.cmb_EEPROMdata.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_EEPROMdata.Location = New System.Drawing.Point(293, 35)
        Me.cmb_EEPROMdata.Name = "cmb_EEPROMdata"
        Me.cmb_EEPROMdata.Size = New System.Drawing.Size(61, 21)
        Me.cmb_EEPROMdata.TabIndex = 35
        '
        'cmb_EEPROMadr
        '
        Me.cmb_EEPROMadr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmb_EEPROMadr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_EEPROMadr.FormattingEnabled = True
        Me.cmb_EEPROMadr.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_EEPROMadr.Location = New System.Drawing.Point(226, 35)
        Me.cmb_EEPROMadr.Name = "cmb_EEPROMadr"
        Me.cmb_EEPROMadr.Size = New System.Drawing.Size(61, 21)
        Me.cmb_EEPROMadr.TabIndex = 33
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(306, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "data"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt_EEPROM)
        Me.GroupBox2.Controls.Add(Me.btn_ReadEEPROM)
        Me.GroupBox2.Location = New System.Drawing.Point(377, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(553, 94)
        Me.GroupBox2.TabIndex = 46
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "EEPROM contents"
        '
        'txt_EEPROM
        '
        Me.txt_EEPROM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_EEPROM.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EEPROM.Location = New System.Drawing.Point(6, 19)
        Me.txt_EEPROM.Multiline = True
        Me.txt_EEPROM.Name = "txt_EEPROM"
        Me.txt_EEPROM.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_EEPROM.Size = New System.Drawing.Size(541, 33)
        Me.txt_EEPROM.TabIndex = 29
        '
        'btn_ReadEEPROM
        '
        Me.btn_ReadEEPROM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_ReadEEPROM.Location = New System.Drawing.Point(440, 58)
        Me.btn_ReadEEPROM.Name = "btn_ReadEEPROM"
        Me.btn_ReadEEPROM.Size = New System.Drawing.Size(107, 30)
        Me.btn_ReadEEPROM.TabIndex = 30
        Me.btn_ReadEEPROM.Text = "Read EEPROM"
        Me.btn_ReadEEPROM.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_ReadSettingsToEEPROM)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingFeedbackVolume)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingComputerModel)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingMode)
        Me.GroupBox1.Controls.Add(Me.btn_WriteSettingsToEEPROM)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmb_SettingIndex)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(365, 162)
        Me.GroupBox1.TabIndex = 45
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CPIO expander settings"
        '
        'btn_ReadSettingsToEEPROM
        '
        Me.btn_ReadSettingsToEEPROM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ReadSettingsToEEPROM.Location = New System.Drawing.Point(100, 127)
        Me.btn_ReadSettingsToEEPROM.Name = "btn_ReadSettingsToEEPROM"
        Me.btn_ReadSettingsToEEPROM.Size = New System.Drawing.Size(108, 30)
        Me.btn_ReadSettingsToEEPROM.TabIndex = 50
        Me.btn_ReadSettingsToEEPROM.Text = "Read settings"
        Me.btn_ReadSettingsToEEPROM.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 103)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 49
        Me.Label15.Text = "Feedback volume"
        '
        'cmb_SettingFeedbackVolume
        '
        Me.cmb_SettingFeedbackVolume.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingFeedbackVolume.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingFeedbackVolume.FormattingEnabled = True
        Me.cmb_SettingFeedbackVolume.Items.AddRange(New Object() {"0 = OFF", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "100", "101", "102", "103", "104", "105", "106", "107", "108", "109", "110", "111", "112", "113", "114", "115", "116", "117", "118", "119", "120", "121", "122", "123", "124", "125", "126", "127", "128", "129", "130", "131", "132", "133", "134", "135", "136", "137", "138", "139", "140", "141", "142", "143", "144", "145", "146", "147", "148", "149", "150", "151", "152", "153", "154", "155", "156", "157", "158", "159", "160", "161", "162", "163", "164", "165", "166", "167", "168", "169", "170", "171", "172", "173", "174", "175", "176", "177", "178", "179", "180", "181", "182", "183", "184", "185", "186", "187", "188", "189", "190", "191", "192", "193", "194", "195", "196", "197", "198", "199", "200", "201", "202", "203", "204", "205", "206", "207", "208", "209", "210", "211", "212", "213", "214", "215", "216", "217", "218", "219", "220", "221", "222", "223", "224", "225", "226", "227", "228", "229", "230", "231", "232", "233", "234", "235", "236", "237", "238", "239", "240", "241", "242", "243", "244", "245", "246", "247", "248", "249", "250", "251", "252", "253", "254", "255 = 100 %"})
        Me.cmb_SettingFeedbackVolume.Location = New System.Drawing.Point(100, 100)
        Me.cmb_SettingFeedbackVolume.Name = "cmb_SettingFeedbackVolume"
        Me.cmb_SettingFeedbackVolume.Size = New System.Drawing.Size(259, 21)
        Me.cmb_SettingFeedbackVolume.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 76)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Computer model"
        '
        'cmb_SettingComputerModel
        '
        Me.cmb_SettingComputerModel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingComputerModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingComputerModel.FormattingEnabled = True
        Me.cmb_SettingComputerModel.Items.AddRange(New Object() {"[PAL] Commodore 64", "[NTSC] Commodore 64", "[PAL] Commodore VIC 20", "[NTSC] Commodore VIC 20", "[PAL] Commodore Plus4", "[NTSC] Commodore Plus4", "[PAL] Commodore C16", "[NTSC] Commodore C16", "Commodore PET 3032"})
        Me.cmb_SettingComputerModel.Location = New System.Drawing.Point(100, 73)
        Me.cmb_SettingComputerModel.Name = "cmb_SettingComputerModel"
        Me.cmb_SettingComputerModel.Size = New System.Drawing.Size(259, 21)
        Me.cmb_SettingComputerModel.TabIndex = 45
        '
        'cmb_SettingMode
        '
        Me.cmb_SettingMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingMode.FormattingEnabled = True
        Me.cmb_SettingMode.Items.AddRange(New Object() {"Standard CBM loader(slow speed), Flash", "CPIO Fastloader (high speed), Flash", "CPIO Fastloader (high speed), USB", "Play .TAP file (slow speed), Flash"})
        Me.cmb_SettingMode.Location = New System.Drawing.Point(100, 19)
        Me.cmb_SettingMode.Name = "cmb_SettingMode"
        Me.cmb_SettingMode.Size = New System.Drawing.Size(259, 21)
        Me.cmb_SettingMode.TabIndex = 38
        '
        'btn_WriteSettingsToEEPROM
        '
        Me.btn_WriteSettingsToEEPROM.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_WriteSettingsToEEPROM.Location = New System.Drawing.Point(251, 127)
        Me.btn_WriteSettingsToEEPROM.Name = "btn_WriteSettingsToEEPROM"
        Me.btn_WriteSettingsToEEPROM.Size = New System.Drawing.Size(108, 30)
        Me.btn_WriteSettingsToEEPROM.TabIndex = 44
        Me.btn_WriteSettingsToEEPROM.Text = "Write settings"
        Me.btn_WriteSettingsToEEPROM.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Index"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Mode"
        '
        'cmb_SettingIndex
        '
        Me.cmb_SettingIndex.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmb_SettingIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SettingIndex.FormattingEnabled = True
        Me.cmb_SettingIndex.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "0A", "0B", "0C", "0D", "0E", "0F", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "1A", "1B", "1C", "1D", "1E", "1F", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "2A", "2B", "2C", "2D", "2E", "2F", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "3A", "3B", "3C", "3D", "3E", "3F", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "4A", "4B", "4C", "4D", "4E", "4F", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59", "5A", "5B", "5C", "5D", "5E", "5F", "60", "61", "62", "63", "64", "65", "66", "67", "68", "69", "6A", "6B", "6C", "6D", "6E", "6F", "70", "71", "72", "73", "74", "75", "76", "77", "78", "79", "7A", "7B", "7C", "7D", "7E", "7F", "80", "81", "82", "83", "84", "85", "86", "87", "88", "89", "8A", "8B", "8C", "8D", "8E", "8F", "90", "91", "92", "93", "94", "95", "96", "97", "98", "99", "9A", "9B", "9C", "9D", "9E", "9F", "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", "AA", "AB", "AC", "AD", "AE", "AF", "B0", "B1", "B2", "B3", "B4", "B5", "B6", "B7", "B8", "B9", "BA", "BB", "BC", "BD", "BE", "BF", "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", "CA", "CB", "CC", "CD", "CE", "CF", "D0", "D1", "D2", "D3", "D4", "D5", "D6", "D7", "D8", "D9", "DA", "DB", "DC", "DD", "DE", "DF", "E0", "E1", "E2", "E3", "E4", "E5", "E6", "E7", "E8", "E9", "EA", "EB", "EC", "ED", "EE", "EF", "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", "FA", "FB", "FC", "FD", "FE", "FF"})
        Me.cmb_SettingIndex.Location = New System.Drawing.Point(100, 46)
        Me.cmb_SettingIndex.Name = "cmb_SettingIndex"
        Me.cmb_SettingIndex.Size = New System.Drawing.Size(259, 21)
        Me.cmb_SettingIndex.TabIndex = 42
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'tmr_Startup
        '
        Me.tmr_Startup.Enabled = True
        Me.tmr_Startup.Interval = 1000
        '
        'frm_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 366)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(975, 400)
        Me.Name = "frm_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cassiopei manager"
        Me.TabControl1.ResumeLayout(False)
        Me.Files.ResumeLayout(False)
        Me.Files.PerformLayout()
        Me.VirtualFiles.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Flash.ResumeLayout(False)
        Me.Flash.PerformLayout()
        Me.EEPROM.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox_FlashFiles As System.Windows.Forms.ListBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btn_ReadFlash As System.Windows.Forms.Button
    Friend WithEvents txt_Flash As System.Windows.Forms.TextBox
    Friend WithEvents cmb_A2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_A0 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_A1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_numberofbytes As System.Windows.Forms.ComboBox
    Friend WithEvents btn_EraseAllFlash As System.Windows.Forms.Button
    Friend WithEvents btn_DeleteFile As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Files As System.Windows.Forms.TabPage
    Friend WithEvents Flash As System.Windows.Forms.TabPage
    Friend WithEvents btn_CPIOdir As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_AddFile As System.Windows.Forms.Button
    Friend WithEvents btn_ExtractFile As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents VirtualFiles As System.Windows.Forms.TabPage
    Friend WithEvents btn_SelectVirtualFile As System.Windows.Forms.Button
    Friend WithEvents tmr_Startup As System.Windows.Forms.Timer
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents EEPROM As System.Windows.Forms.TabPage
    Friend WithEvents btn_ReadEEPROM As System.Windows.Forms.Button
    Friend WithEvents txt_EEPROM As System.Windows.Forms.TextBox
    Friend WithEvents btn_WriteEEPROM As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_EEPROMadr As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_EEPROMdata As System.Windows.Forms.ComboBox
    Friend WithEvents btn_SendVirtualFile As System.Windows.Forms.Button
    Friend WithEvents txt_VirtualFile As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_SettingIndex As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_SettingMode As System.Windows.Forms.ComboBox
    Friend WithEvents btn_WriteSettingsToEEPROM As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_SettingComputerModel As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_SettingFeedbackVolume As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_VersionInfoCassiopei As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_VersionInfoCassiopeiManager As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_ReadSettingsToEEPROM As System.Windows.Forms.Button

End Class

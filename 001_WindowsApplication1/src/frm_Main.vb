' Manages a USB-attached storage device from its main window: it lists the files kept in the
' device's flash, stores, deletes and extracts files, edits the settings kept at EEPROM addresses
' 0 to 5, shows raw flash bytes, backs up and restores the whole flash, streams PRG and TAP files
' straight to the device and drives its tape transport. Load opens the USB link and disables the
' device controls. The startup timer then reads the settings before the directory, because the
' directory shows the files of the model chosen in the settings. Every exchange with the device
' goes through clsUSB inside a Buttons_Disable/Buttons_Enable pair, and each operation that
' changes the flash ends by rereading the directory, which also refreshes the free-space figure
' that Fits_In_Flash checks. Raw reads return their data in clsUSB.DataFromDevice, starting at
' index 2.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btn_SendVirtual_TAP_File As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ListView As System.Windows.Forms.ListView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UseThisFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExtractFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_SettingFileIndex As System.Windows.Forms.ComboBox
    Friend WithEvents About As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cmb_SettingComputerModel_PalNtsc As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_SettingsTip As System.Windows.Forms.Label
    Friend WithEvents chk_RequestComputermodel As System.Windows.Forms.CheckBox
    Friend WithEvents btn_Settings As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_ShowFilesForAllComputermodels As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_C128_mode_of_operation As System.Windows.Forms.TextBox
    Friend WithEvents btn_AddDataFile As System.Windows.Forms.Button
    Friend WithEvents chk_CompressTapFiles As System.Windows.Forms.CheckBox
    Friend WithEvents btn_RestoreFlashFilesystem As System.Windows.Forms.Button
    Friend WithEvents btn_BackupFlashFilesystem As System.Windows.Forms.Button
    Friend WithEvents btn_CheckFilesystem As System.Windows.Forms.Button
    Friend WithEvents nud_FlashAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_tapecnt_min As System.Windows.Forms.Label
    Friend WithEvents lbl_tapecnt_max As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox

    Dim stopWatch As New Stopwatch
    Dim int_original_window_size As Integer
    Dim str_arr_FilesInFolder() As String
    Dim int_number_of_files_in_folder As Integer
    Dim str_EntryInFolder As String
    Dim input_filepath As String
    Dim input_filename As String
    Dim input_filesize As Integer
    ''' <summary>
    ''' Free flash in bytes as of the last directory read, that is free blocks times 4096.
    ''' Fits_In_Flash compares each new file against it, so it only changes when
    ''' Read_Flash_Directory runs again.
    ''' </summary>
    Dim FreeSpaceOnCassiopei As Integer

    ''' <summary>
    ''' Holds the delete button's enabled state, saved by Buttons_Disable and put back by
    ''' Buttons_Enable. Read_Flash_Directory sets it to False because it empties the list, and with
    ''' it the selection.
    ''' </summary>
    Dim DeleteButtonState As Boolean
    Dim ExtractButtonState As Boolean
    Dim USB_device_available As Boolean = False
    ''' <summary>
    ''' Byte position reached in the virtual TAP data. Timer_TAP_Tick passes it to each packet send
    ''' and replaces it with the position that the send returns.
    ''' </summary>
    Dim VirtualTapCounter As UInt32 = 0
    ''' <summary>
    ''' Is 1 while a virtual TAP transfer runs, and 0 once it has finished or a packet has failed.
    ''' </summary>
    Dim VirtualTapMode As Integer = 0
    ''' <summary>
    ''' Set to 1 when a play key starts the tape and to 0 when the tape stops.
    ''' </summary>
    Dim FlashTapMode As Integer

    ''' <summary>
    ''' clsUSB is the one channel to the device used by every handler here. clsTAP holds the TAP
    ''' file being streamed, and its Datasize bounds the virtual transfer.
    ''' </summary>
    Public clsUSB As New cls_USB_Cassiopei
    Public clsTAP As New cls_TAP_file

    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Releases the designer's component container only on an explicit dispose. The base
            ' class is disposed in Finally, so that step runs even if the release throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '
    ' *****************************************************************************************************************************************
    ' ***** Load and start the form: only run once
    '
    Private Sub frm_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' **** Initialize USB communication
        USB_device_available = clsUSB.Initialize()

        ' **** Disable al buttons. They are enabled again after USB initialisation
        Buttons_Disable()

        ' **** Fill what the designer leaves empty
        For Each ComputerModel As String In ComputerModelDefinition
            ' Fills the model list in ComputerModelDefinition's order, so a model's combo index
            ' equals its number. Both the type byte and the EEPROM setting use that number.
            cmb_SettingComputerModel.Items.Add(ComputerModel)
        Next
        cmb_SettingComputerModel_PalNtsc.Items.AddRange(VideoSystemDefinition)
        ' Eleven columns, in the order the directory rows fill their sub-items. Columns 2
        ' (filename), 5 and 6 (first and last address) are read back by position when extracting,
        ' so this order must match Read_Flash_Directory_files_of_type.
        For Each column As String In {"Index", "Size (blocks)", "Filename", "Filetype", "Computer model", "First address", "Last address", "Real size", "First block", "Date", "Time"}
            ListView.Columns.Add(column, 85)
        Next
        ListView.Columns(2).Width = 200
        ListView.Columns(3).Width = 190
        ListView.Columns(4).Width = 140
        ' Preselects the first byte count, so btn_ReadFlash_Click always has an item to convert
        ' with CInt.
        cmb_numberofbytes.SelectedIndex = 0

        ' ************** Screen setup
        int_original_window_size = Size.Width

        ' ************** Load user settings
        chk_CompressTapFiles.Checked = My.Settings.bln_CompressTapFiles
        ' Only the three check boxes are saved on close; the two direct-load paths are saved the
        ' moment they are chosen.
        chk_ShowFilesForAllComputermodels.Checked = My.Settings.bln_ShowFilesForAllComputermodels
        chk_RequestComputermodel.Checked = My.Settings.bln_RequestComputermodel
        txt_VirtualPrgFile.Text = My.Settings.str_UsedDirectLoadFile
        txt_VirtualTapFile.Text = My.Settings.str_UsedDirectLoadTapFile

        ' The designer leaves the timer off; it runs phase 2 of the start once the form shows.
        tmr_Startup.Enabled = True
    End Sub

    ''' <summary>
    ''' Fires once after the form starts. Without a device the buttons disabled in Load stay
    ''' disabled.
    ''' </summary>
    Private Sub tmr_Startup_Tick(sender As Object, e As EventArgs) Handles tmr_Startup.Tick
        ' Turned off first, so the device is read only once however long the reads take.
        tmr_Startup.Enabled = False

        If USB_device_available = True Then
            txt_VersionInfoCassiopei.Text = clsUSB.GetVersionInfo()
            txt_VersionInfoCassiopeiManager.Text = "Version " & My.Application.Info.Version.ToString
            ' The settings come first: the directory shows the files of their computer model.
            Read_Settings()
            Read_Flash_Directory()
            Buttons_Enable()
        End If
    End Sub

    ' ****** Save User settings to setting file
    Private Sub frm_Main_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Settings.bln_CompressTapFiles = chk_CompressTapFiles.Checked
        My.Settings.bln_ShowFilesForAllComputermodels = chk_ShowFilesForAllComputermodels.Checked
        My.Settings.bln_RequestComputermodel = chk_RequestComputermodel.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Every control that talks to the device.
    ''' </summary>
    Private Function Device_Buttons() As Control()
        ' Buttons_Disable and Buttons_Enable switch exactly these controls. A new control that
        ' sends commands must be added here, or it stays usable while the device is busy.
        Return New Control() {btn_Directory, btn_AddPlayFile, btn_AddMenuFile, btn_AddDataFile, btn_EraseAllFlash,
                              btn_ReadFlash, btn_CheckFilesystem, btn_BackupFlashFilesystem, btn_RestoreFlashFilesystem,
                              btn_SelectVirtual_PRG_File, btn_SendVirtual_PRG_File, btn_SelectVirtual_TAP_File, btn_SendVirtual_TAP_File,
                              btn_Settings, btn_WriteSettingsToEEPROM, btn_TAPStatus, btn_TAPPlay, btn_TAPStop, btn_TAPRewind, btn_TAPForward,
                              btn_TAPRecord, btn_TAPPlay_2, btn_TAPRewind_2, btn_TAPForward_2, btn_TAPStop_2, btn_TAPEject}
    End Function

    ''' <summary>
    ''' Disables the device buttons during USB communication. The delete button's state is saved
    ''' and restored by Buttons_Enable, so calls must be paired and not nested.
    ''' </summary>
    Private Sub Buttons_Disable()
        DeleteButtonState = btn_DeleteFile.Enabled
        btn_DeleteFile.Enabled = False
        ' Removing the context menu blocks delete, extract and "use this file" on the list while
        ' the device is busy.
        ListView.ContextMenuStrip = Nothing
        For Each button As Control In Device_Buttons()
            button.Enabled = False
        Next
    End Sub

    Private Sub Buttons_Enable()
        ' Puts the delete button back to its saved state rather than turning it on, since it needs
        ' a selected row.
        btn_DeleteFile.Enabled = DeleteButtonState
        ListView.ContextMenuStrip = ContextMenuStrip1
        ' Every listed control comes back on, whatever its state was before Buttons_Disable.
        For Each button As Control In Device_Buttons()
            button.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' "Refresh directory and settings", as its tooltip says.
    ''' </summary>
    Private Sub btn_Directory_Click(sender As Object, e As EventArgs) Handles btn_Directory.Click
        ' Reads the settings first, so the directory read next lists the files of the model now
        ' stored on the device.
        btn_Settings_Click(sender, e)
        Read_Flash_Directory()
    End Sub

    ''' <summary>
    ''' Lists every stored file of the settings' computer model, or of every model when
    ''' chk_ShowFilesForAllComputermodels is checked, one row per file.
    ''' </summary>
    Private Sub Read_Flash_Directory()
        Dim models As New List(Of Integer)
        Dim model As Integer

        Buttons_Disable()
        ListView.Items.Clear()
        btn_DeleteFile.Enabled = False
        ' Clearing the saved state too stops Buttons_Enable at the end from turning the delete
        ' button back on with no row selected.
        DeleteButtonState = False

        If chk_ShowFilesForAllComputermodels.Checked Then
            models.AddRange(Enumerable.Range(0, ComputerModelDefinition.Length))
        Else
            ' With nothing selected (index -1), the files of model 0 are listed.
            models.Add(Math.Max(cmb_SettingComputerModel.SelectedIndex, 0))
        End If

        For Each model In models
            ' Only these file types are queried, one type byte per call. The high four bits hold
            ' the model and the low four the type, so model 2 with type 4 gives &H24 (36).
            For Each filetype As Byte In {1, 2, 3, 4, 5, 6, 14, 15}
                Read_Flash_Directory_files_of_type(CByte(model << 4 Or filetype))
            Next
        Next

        ' Read_RemainingSpace counts free blocks of 4096 bytes; 100 free blocks show as 409600
        ' bytes.
        Dim int_freespace As Integer = CInt(clsUSB.Read_RemainingSpace())
        FreeSpaceOnCassiopei = int_freespace * 4096
        txt_Status.Text = ListView.Items.Count & " files found, free space = " & int_freespace & " blocks or " & FreeSpaceOnCassiopei & " Bytes"

        Buttons_Enable()
    End Sub

    ''' <summary>
    ''' Adds a row for each file of one type byte. The row's Tag holds its index within that type
    ''' byte and the type byte, which delete, extract and "use this file" send to the device.
    ''' </summary>
    Private Sub Read_Flash_Directory_files_of_type(typebyte As Byte)
        ' index is the file's position within this one type byte, in the order the device returns
        ' files. It is shown as two digits, so 7 appears as "07".
        Dim index As Integer = 0
        ' search_mode is 0 for the first query of a type byte and 1 for each later one, so each
        ' query continues after the previous file. The loop ends when Read_FileInfo returns False.
        Dim search_mode As Byte = 0

        ' The cap of 256 keeps CByte(index) within 0 to 255 for the row tag.
        Do While index < 256 AndAlso clsUSB.Read_FileInfo(search_mode, typebyte)
            With clsUSB
                Dim row As New ListViewItem(index.ToString("D2"))
                ' The sub-items fill columns 1 to 10 in order. Extract_File later reads the
                ' addresses back as text from columns 5 and 6.
                row.SubItems.AddRange(New String() {.FileInfo_BlockSize.ToString, .FileInfo_Name.Trim, .FileInfo_Type, ComputerModelDefinition(.FileInfo_CompModel),
                                                    .FileInfo_AdrFirst, .FileInfo_AdrLast, .FileInfo_RealSize, .FileInfo_FirstBlock, .FileInfo_Date, .FileInfo_Time})
                ' The tag, not the row's position, identifies the file on the device, because the
                ' list holds the files of several type bytes one after another.
                row.Tag = New Byte() {CByte(index), typebyte}
                ListView.Items.Add(row)
            End With
            search_mode = 1
            index = index + 1
        Loop
    End Sub

    Private Sub ListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView.SelectedIndexChanged
        ' The delete button follows the selection, and Buttons_Disable saves whatever state this
        ' leaves.
        btn_DeleteFile.Enabled = ListView.SelectedItems.Count > 0
    End Sub

    Private Function Settings_Combos() As ComboBox()
        ' The position in this list is the EEPROM address of the setting (002's layout, with
        ' PAL/NTSC added at 4).
        Return New ComboBox() {cmb_SettingFileMode, cmb_SettingFileIndex, cmb_SettingComputerModel, cmb_SettingFeedbackVolume, cmb_SettingComputerModel_PalNtsc}
    End Function

    ''' <summary>
    ''' Loads the settings from EEPROM addresses 0 to 4 into their combo boxes and shows address 5,
    ''' the C128 mode of operation. A stored value out of range restores the defaults.
    ''' </summary>
    Private Sub Read_Settings()
        Try
            Load_Settings_Combos()
            ' Address 5 is only shown, as two hex digits; it is neither written nor reset here.
            txt_C128_mode_of_operation.Text = clsUSB.Read_Byte_From_EEPROM(5).ToString("X2")
        Catch
            ' Any exception while reading lands here, including a stored value beyond its combo's
            ' item count. Answering Yes writes 0 to addresses 0 to 4 and reloads them, so each
            ' combo shows its first item.
            If MessageBox.Show("An error occurred during reading of EEPROM values." & vbNewLine &
                               "Restore settings to default?",
                               "Restore settings?",
                               Windows.Forms.MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                For adr As Byte = 0 To 4
                    clsUSB.Write_Byte_To_EEPROM(adr, 0)
                Next
                Load_Settings_Combos()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selects each setting's stored value; a value out of range throws.
    ''' </summary>
    Private Sub Load_Settings_Combos()
        Dim combos As ComboBox() = Settings_Combos()
        For adr As Byte = 0 To 4
            ' Setting SelectedIndex to a value at or beyond the item count raises
            ' ArgumentOutOfRangeException, which Read_Settings catches.
            combos(adr).SelectedIndex = clsUSB.Read_Byte_From_EEPROM(adr)
        Next
    End Sub

    Private Sub btn_Settings_Click(sender As Object, e As EventArgs) Handles btn_Settings.Click
        Buttons_Disable()
        Read_Settings()
        Buttons_Enable()
    End Sub

    ''' <summary>
    ''' Each setting is stored as its combo index, then read back so the display shows what the
    ''' device holds.
    ''' </summary>
    Private Sub btn_WriteSettingsToEEPROM_Click(sender As Object, e As EventArgs) Handles btn_WriteSettingsToEEPROM.Click
        Buttons_Disable()
        Dim combos As ComboBox() = Settings_Combos()
        For adr As Byte = 0 To 4
            ' An unselected combo (index -1) is stored as 0, because a byte cannot hold -1.
            clsUSB.Write_Byte_To_EEPROM(adr, CByte(Math.Max(combos(adr).SelectedIndex, 0)))
        Next
        ' Reading back straight after writing shows any value that the device did not keep.
        Read_Settings()

        MsgBox("Please press the reset button of the Cassiopei in order to use the new settings.")
        Buttons_Enable()
        ' The directory is reread because the stored model decides which files are listed.
        Read_Flash_Directory()
    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** File manager: add, delete, extract and use files
    '
    Private Function Select_File(filter As String) As String
        ' ValidateNames False lets the dialog return names it would otherwise reject. An empty
        ' string means the user cancelled, and every caller tests for it.
        OpenFileDialog.ValidateNames = False
        OpenFileDialog.FileName = ""
        OpenFileDialog.Filter = filter
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            Return OpenFileDialog.FileName
        End If
        Return ""
    End Function

    Private Sub btn_AddPlayFile_Click(sender As Object, e As EventArgs) Handles btn_AddPlayFile.Click
        Dim filepath As String = Select_File("Programs and games (*.PRG;*.TAP)|*.PRG;*.TAP")
        If filepath <> "" Then Add_File(filepath, False)
    End Sub

    Private Sub btn_AddMenuFile_Click(sender As Object, e As EventArgs) Handles btn_AddMenuFile.Click
        Dim filepath As String = Select_File("Programs and games (*.PRG)|*.PRG")
        If filepath <> "" Then Add_File(filepath, True)
    End Sub

    Private Sub btn_AddDataFile_Click(sender As Object, e As EventArgs) Handles btn_AddDataFile.Click
        Dim filepath As String = Select_File("Vocabulary (*.VOC)|*.VOC|WAVe audio (*.WAV)|*.WAV|DATa file (*.DAT)|*.DAT|System (*.SYS)|*.SYS")
        If filepath <> "" Then Add_Data_File(filepath)
    End Sub

    ''' <summary>
    ''' Compared in bytes against the free blocks times 4096 of the last directory read.
    ''' </summary>
    Private Function Fits_In_Flash(filepath As String) As Boolean
        input_filesize = CInt(New IO.FileInfo(filepath).Length)
        ' For example, 10 free blocks give 40960 bytes, so a 41000-byte file is refused. The
        ' file's size on disk is compared, even for a TAP that is sent compressed.
        If FreeSpaceOnCassiopei < input_filesize Then
            MessageBox.Show("The Cassiopei has not enough flash available to store the file." & vbNewLine &
                            "Filesize: " & input_filesize & " bytes, " &
                            "available space: " & FreeSpaceOnCassiopei & " bytes",
                            "File transfer failed",
                            Windows.Forms.MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Stores a .PRG or .TAP for the PLAY button, or a .PRG as the configuration program for the
    ''' MENU button, under the computer model asked for or taken from the settings.
    ''' </summary>
    Friend Sub Add_File(filepath As String, menufile As Boolean)
        ' The model stored in the settings is the default, or 0 when none is selected; the dialog
        ' below may replace it.
        Dim model As Byte = CByte(Math.Max(cmb_SettingComputerModel.SelectedIndex, 0))
        Dim fileextension As String = IO.Path.GetExtension(filepath).ToUpper

        ' A .PRG passes for both buttons, but a .TAP only when menufile is False. A .TAP for the
        ' menu gives True And (True Or False), so it is refused.
        If fileextension <> ".PRG" And (menufile Or fileextension <> ".TAP") Then
            MessageBox.Show("The selected filetype is not (yet) supported")
            Exit Sub
        End If
        If Not Fits_In_Flash(filepath) Then Exit Sub
        ' Cancelling the model dialog ends the add before anything is sent to the device.
        If chk_RequestComputermodel.Checked Then
            Using dia As New dia_ComputerModel
                dia.SetFilename(filepath)
                If dia.ShowDialog() <> DialogResult.OK Then Exit Sub
                model = dia.CompModel
            End Using
        End If

        Buttons_Disable()
        ' The low four bits of the type byte give the kind of file: 14 for the menu program, 2 for
        ' a PRG and 4 for a TAP. The model sits in the high four bits, so model 1 with a PRG gives
        ' &H12.
        If menufile Then
            clsUSB.Send_user_File(filepath, CByte(model << 4 Or 14))
        ElseIf fileextension = ".PRG" Then
            clsUSB.Send_user_File(filepath, CByte(model << 4 Or 2))
        Else
            clsUSB.Send_TAP_File(filepath, CByte(model << 4 Or 4), chk_CompressTapFiles.Checked)
        End If
        Buttons_Enable()
        Read_Flash_Directory()
    End Sub

    ''' <summary>
    ''' Stores a .VOC, .WAV or .DAT file; a .SYS file replaces the whole flash, after asking.
    ''' </summary>
    Friend Sub Add_Data_File(filepath As String)
        Dim fileextension As String = IO.Path.GetExtension(filepath).ToUpper

        ' Array.IndexOf returns -1 for an extension not in the list, so only these four extensions
        ' reach the device.
        If Array.IndexOf({".VOC", ".WAV", ".DAT", ".SYS"}, fileextension) < 0 Then
            MessageBox.Show("The selected filetype is not (yet) supported")
            Exit Sub
        End If
        If Not Fits_In_Flash(filepath) Then Exit Sub

        If fileextension = ".SYS" Then
            If MessageBox.Show("Adding a system file requires the flash chip to be completely empty" & vbNewLine &
                               "Are you sure you want to erase the flash chip and add system file?",
                               "Erase flash chip and add system file",
                               Windows.Forms.MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If

        Buttons_Disable()
        Select Case fileextension
            Case ".VOC"
                ' A .VOC goes through the user-file path with type byte 3, that is model 0 and
                ' type 3.
                clsUSB.Send_user_File(filepath, 3)
            Case ".WAV"
                clsUSB.Send_WAV_File(filepath)
            Case ".DAT"
                clsUSB.Send_DAT_File(filepath)
            Case ".SYS"
                ' The erase comes before the send because the system file must go into empty
                ' flash. Send_data_File gets the same zero arguments as a restore.
                clsUSB.EraseAllFlash()
                clsUSB.Send_data_File(filepath, 0, 0, 0)
        End Select
        Buttons_Enable()
        Read_Flash_Directory()
    End Sub

    Private Sub btn_DeleteFile_Click(sender As Object, e As EventArgs) Handles btn_DeleteFile.Click, DeleteFileToolStripMenuItem.Click
        ' Guards the context-menu route, which can fire with no row selected.
        If ListView.SelectedItems.Count = 0 Then Exit Sub
        If MessageBox.Show("Are you sure you want to delete the selected file(s) from flash?",
                           "Delete file from flash chip",
                           Windows.Forms.MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Delete_Selected_Files()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected rows, the highest index first, so that no deletion shifts the index of
    ''' a file still to be deleted.
    ''' </summary>
    Friend Sub Delete_Selected_Files()
        ' The tags are taken before Buttons_Disable, while the selection is still readable.
        ' Sorting by tag(0) in descending order means that indices 5, 3 and 1 are deleted in that
        ' order.
        Dim rows As List(Of Byte()) = ListView.SelectedItems.Cast(Of ListViewItem).Select(Function(row) CType(row.Tag, Byte())).OrderByDescending(Function(tag) tag(0)).ToList()
        Buttons_Disable()
        For Each tag As Byte() In rows
            clsUSB.Delete_file(tag(0), tag(1))
        Next
        Buttons_Enable()
        ' The remaining rows' indices are stale after a deletion, so the directory is reread
        ' before any further action.
        Read_Flash_Directory()
    End Sub

    Private Sub ExtractFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExtractFileToolStripMenuItem.Click
        If ListView.SelectedItems.Count = 0 Then Exit Sub
        ' Only the first selected row is extracted, even when several are selected.
        Dim row As ListViewItem = ListView.SelectedItems(0)
        ' Only files whose type byte has 2 (PRG) or 14 (menu program) in its low four bits can be
        ' extracted.
        If Array.IndexOf({2, 14}, CType(row.Tag, Byte())(1) And &HF) < 0 Then
            MessageBox.Show("The selected file is not a .PRG file")
            Exit Sub
        End If
        SaveFileDialog.ValidateNames = False
        ' Suggests the stored name in lower case with a .prg extension, so "GAME" becomes
        ' "game.prg".
        SaveFileDialog.FileName = IO.Path.ChangeExtension(row.SubItems(2).Text.ToLower, ".prg")
        SaveFileDialog.Filter = "Programs and games (*.PRG)|*.PRG|All files (*.*)|*.*"
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            Extract_File(row, SaveFileDialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Saves a PRG row's file with the addresses shown in its row ("$0801" columns).
    ''' </summary>
    Friend Function Extract_File(row As ListViewItem, filepath As String) As Boolean
        Dim tag As Byte() = CType(row.Tag, Byte())
        ' The address columns hold a one-character prefix followed by hex digits. "$0801" loses
        ' its prefix and parses as 2049.
        Dim firstaddress As UInteger = Convert.ToUInt32(row.SubItems(5).Text.Substring(1), 16)
        Dim lastaddress As UInteger = Convert.ToUInt32(row.SubItems(6).Text.Substring(1), 16)
        Buttons_Disable()
        ' Assigning to the function name sets the return value, which is the result of
        ' clsUSB.Extract_file.
        Extract_File = clsUSB.Extract_file(tag(0), tag(1), filepath, firstaddress, lastaddress)
        Buttons_Enable()
    End Function

    ''' <summary>
    ''' Makes the device start the selected file: a file mode that fits its type, and its index.
    ''' </summary>
    Private Sub UseThisFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UseThisFileToolStripMenuItem.Click
        If ListView.SelectedItems.Count = 0 Then Exit Sub
        Dim tag As Byte() = CType(ListView.SelectedItems(0).Tag, Byte())
        Dim mode As Integer
        Select Case tag(1) And &HF
            Case 2
                ' Keeps a PRG flash mode that is already chosen (00 or 01).
                mode = If(cmb_SettingFileMode.SelectedIndex = 1, 1, 0)
            Case 4
                ' TAP files are started with file mode 3.
                mode = 3
            Case Else
                MessageBox.Show("Only .PRG and .TAP files can be started with the mode and index setting")
                Exit Sub
        End Select
        Buttons_Disable()
        ' Address 0 holds the file mode and address 1 the file index, as in Settings_Combos. The
        ' index is the file's position within its type byte, shown in the first column.
        clsUSB.Write_Byte_To_EEPROM(0, CByte(mode))
        clsUSB.Write_Byte_To_EEPROM(1, tag(0))
        Read_Settings()
        Buttons_Enable()
        ' Switches to the Settings tab so the new mode and index are visible.
        TabControl.SelectedTab = Settings
    End Sub

    Private Sub btn_EraseAllFlash_Click(sender As Object, e As EventArgs) Handles btn_EraseAllFlash.Click
        If MessageBox.Show("Are you sure you want to erase the entire flash chip of the Cassiopei?",
                           "Erase flash chip",
                           Windows.Forms.MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Buttons_Disable()
            clsUSB.EraseAllFlash()
            Buttons_Enable()
            Read_Flash_Directory()
        End If
    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** Flash monitor
    '
    Private Sub btn_ReadFlash_Click(sender As Object, e As EventArgs) Handles btn_ReadFlash.Click
        Buttons_Disable()
        ' SelectedItem is converted with CInt, so each item of cmb_numberofbytes must read as a
        ' whole number.
        txt_Flash.Text = Read_Flash(CInt(nud_FlashAddress.Value), CInt(cmb_numberofbytes.SelectedItem))
        Buttons_Enable()
    End Sub

    ''' <summary>
    ''' Rows of address, 16 hex bytes and their ASCII, read 32 bytes at a time (the layout of 002's
    ''' Read_32Bytes_From_Flash).
    ''' </summary>
    Friend Function Read_Flash(address As Integer, numberofbytes As Integer) As String
        Dim flashdata As New System.Text.StringBuilder
        Dim adr() As Byte
        ' Reads go in steps of 32 bytes, so the count is rounded up: asking for 100 bytes makes 4
        ' reads and shows 128 bytes.
        For offset As Integer = 0 To numberofbytes - 1 Step 32
            ' On a little-endian machine adr(0) is the low byte, so the 24-bit address is sent
            ' high byte first. &H012345 goes out as &H01, &H23, &H45, and adr(3) is dropped.
            adr = BitConverter.GetBytes(address + offset)
            If clsUSB.Read_32Bytes_From_Flash(adr(2), adr(1), adr(0)) Then
                For half As Integer = 0 To 16 Step 16
                    Dim hexdata As String = ""
                    Dim asciidata As String = ""
                    For ix As Integer = 0 To 15
                        ' Bytes 2 to 17 of DataFromDevice form the first row and bytes 18 to 33
                        ' the second.
                        hexdata = hexdata & clsUSB.DataFromDevice(2 + half + ix).ToString("X2") & " "
                        asciidata = asciidata & ASCII_table(clsUSB.DataFromDevice(2 + half + ix))
                    Next
                    ' Each row starts with its own six-digit hex address, 16 above the row before
                    ' it.
                    flashdata.Append((address + offset + half).ToString("X6") & ": " & hexdata & "  " & asciidata & vbCrLf)
                Next
            Else
                ' A failed read produces one line for the whole 32-byte step, and the loop goes on
                ' with the next address.
                flashdata.Append((address + offset).ToString("X6") & ": --  error reading data --" & vbCrLf)
            End If
            ' Lets the window repaint and handle input during long reads.
            Application.DoEvents()
        Next
        Return flashdata.ToString
    End Function

    Private Sub btn_CheckFilesystem_Click(sender As Object, e As EventArgs) Handles btn_CheckFilesystem.Click
        Buttons_Disable()
        clsUSB.CheckFilechains()
        Buttons_Enable()
        Read_Flash_Directory()
    End Sub

    Private Sub btn_BackupFlashFilesystem_Click(sender As Object, e As EventArgs) Handles btn_BackupFlashFilesystem.Click
        SaveFileDialog.ValidateNames = False
        SaveFileDialog.FileName = "Cassiopei_backup.bin"
        SaveFileDialog.Filter = "Backup file (*.BIN)|*.BIN|All files (*.*)|*.*"
        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
            Buttons_Disable()
            Backup_Flash(SaveFileDialog.FileName)
            Buttons_Enable()
        End If
    End Sub

    ''' <summary>
    ''' Saves the whole flash, 2048 blocks of 4096 bytes, as CheckFilechains counts it.
    ''' </summary>
    Friend Function Backup_Flash(filepath As String) As Boolean
        ' 2048 blocks of 4096 bytes make 8388608 bytes.
        Const flashsize As Integer = 2048 * 4096
        Dim adr() As Byte
        Dim PF As New frm_ProgressBar
        PF.Init("Saving the flash filesystem to a backup file", 0, flashsize)
        PF.Show()
        Using backup As New IO.FileStream(filepath, IO.FileMode.Create)
            Dim address As Integer = 0
            Do While address < flashsize
                adr = BitConverter.GetBytes(address)
                ' Each successful read is taken to supply 63 bytes, starting at index 2 of
                ' DataFromDevice. A failed read stops the backup and returns False; the bytes
                ' already written stay in the file, which the Using block closes.
                If Not clsUSB.Read_Bytes_From_Flash(adr(2), adr(1), adr(0)) Then
                    MessageBox.Show("Reading the flash has not received the expected response of the slave device", "Problem during backup", MessageBoxButtons.OK)
                    PF.Dispose()
                    Return False
                End If
                ' 8388608 is not a multiple of 63. After 133152 full reads, 8388576 bytes are
                ' written, and the last read keeps only 32 bytes.
                Dim count As Integer = Math.Min(63, flashsize - address)
                backup.Write(clsUSB.DataFromDevice, 2, count)
                address = address + count
                ' The address rises by 63 each time, so it passes each multiple of 65536 exactly
                ' once with a remainder below 63. The bar and the window therefore update about
                ' 128 times instead of after every read.
                If address Mod 65536 < 63 Then
                    PF.Value(address)
                    Application.DoEvents()
                End If
            Loop
        End Using
        PF.Dispose()
        Return True
    End Function

    Private Sub btn_RestoreFlashFilesystem_Click(sender As Object, e As EventArgs) Handles btn_RestoreFlashFilesystem.Click
        If MessageBox.Show("Are you sure you want to overwrite the flash filesystem of the Cassiopei with a backup file?",
                           "Restore filesystem",
                           Windows.Forms.MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The confirmation comes before the file is chosen; cancelling the file dialog still
            ' leaves the flash untouched.
            Dim filepath As String = Select_File("Backup file (*.BIN)|*.BIN|All files (*.*)|*.*")
            If filepath <> "" Then Restore_Flash(filepath)
        End If
    End Sub

    Friend Sub Restore_Flash(filepath As String)
        Buttons_Disable()
        ' The backup file is sent whole, with the same call and zero arguments that store a system
        ' file.
        clsUSB.Send_data_File(filepath, 0, 0, 0)
        Buttons_Enable()
        Read_Flash_Directory()
    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** Virtual files
    '
    Private Sub btn_SelectVirtual_PRG_File_Click(sender As Object, e As EventArgs) Handles btn_SelectVirtual_PRG_File.Click
        Dim filepath As String = Select_File("Programs and games (*.PRG)|*.PRG")
        If filepath <> "" Then
            txt_VirtualPrgFile.Text = filepath
            ' Saved at once, so the path is kept even if the program does not close normally.
            My.Settings.str_UsedDirectLoadFile = filepath
            My.Settings.Save()
        End If
    End Sub

    Private Sub btn_SelectVirtual_TAP_File_Click(sender As Object, e As EventArgs) Handles btn_SelectVirtual_TAP_File.Click
        Dim filepath As String = Select_File("TAPe emulation (*.TAP)|*.TAP")
        If filepath <> "" Then
            txt_VirtualTapFile.Text = filepath
            My.Settings.str_UsedDirectLoadTapFile = filepath
            My.Settings.Save()
        End If
    End Sub

    Private Function File_Selected(filepath As String) As Boolean
        If filepath = "" Then
            MessageBox.Show("Please select a file to be transferred.",
                            "No file selected",
                            Windows.Forms.MessageBoxButtons.OK)
            Return False
        End If
        Return True
    End Function

    Private Sub btn_SendVirtual_PRG_File_Click(sender As Object, e As EventArgs) Handles btn_SendVirtual_PRG_File.Click
        If File_Selected(txt_VirtualPrgFile.Text) Then
            Buttons_Disable()
            clsUSB.Send_Virtual_PRG_File(txt_VirtualPrgFile.Text)
            Buttons_Enable()
        End If
    End Sub

    ''' <summary>
    ''' Created for each virtual TAP transfer and disposed by Timer_TAP_Tick when the transfer ends.
    ''' </summary>
    Dim VirtualTapProgress As frm_ProgressBar

    ''' <summary>
    ''' Loads the TAP and lets Timer_TAP send it packet by packet, so the window stays usable.
    ''' </summary>
    Private Sub btn_SendVirtual_TAP_File_Click(sender As Object, e As EventArgs) Handles btn_SendVirtual_TAP_File.Click
        ' If Init_TAP_file returns False, nothing is disabled or sent.
        If File_Selected(txt_VirtualTapFile.Text) AndAlso clsTAP.Init_TAP_file(txt_VirtualTapFile.Text, False) Then
            Buttons_Disable()
            ' Each transfer starts from the beginning of the data.
            VirtualTapCounter = 0
            VirtualTapMode = 1
            txt_TAPfilename.Text = IO.Path.GetFileName(txt_VirtualTapFile.Text)
            VirtualTapProgress = New frm_ProgressBar
            VirtualTapProgress.Init("Sending the virtual TAP file", 0, clsTAP.Datasize)
            VirtualTapProgress.Show()
            ' From here Timer_TAP_Tick does the sending, and the device controls stay disabled
            ' until it finishes.
            Timer_TAP.Enabled = True
        End If
    End Sub

    Private Sub Timer_TAP_Tick(sender As Object, e As EventArgs) Handles Timer_TAP.Tick
        Dim counter As UInt32
        ' Off while this tick works, so a failure's message box does not let the next tick in.
        Timer_TAP.Enabled = False
        ' A few packets a tick; Send_Virtual_TAP_Packet returns 0 when a packet failed.
        For packet As Integer = 1 To 16
            ' Ends this tick early once the position has reached Datasize.
            If VirtualTapCounter >= clsTAP.Datasize Then Exit For
            counter = clsUSB.Send_Virtual_TAP_Packet(VirtualTapCounter)
            If counter = 0 Then
                VirtualTapMode = 0
                Exit For
            End If
            VirtualTapCounter = counter
        Next
        ' Math.Min keeps the shown count from going above Datasize.
        txt_TAP_status.Text = Math.Min(VirtualTapCounter, clsTAP.Datasize) & " / " & clsTAP.Datasize
        VirtualTapProgress.Value(VirtualTapCounter)
        ' A failed packet and a complete transfer end the same way: the progress window closes,
        ' the mode returns to 0 and the controls come back.
        If VirtualTapMode = 0 Or VirtualTapCounter >= clsTAP.Datasize Then
            VirtualTapProgress.Dispose()
            VirtualTapMode = 0
            Buttons_Enable()
        Else
            ' The timer is rearmed only while data remains, so only one tick works at a time.
            Timer_TAP.Enabled = True
        End If
    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** TAP file control
    '
    Private Sub PlaySound(sound As IO.Stream)
        Try
            ' WaitToComplete plays the sounds one after another and blocks the window while each
            ' plays. A sound that cannot be played is only written to the debug output.
            My.Computer.Audio.Play(sound, AudioPlayMode.WaitToComplete)
        Catch ex As Exception
            Debug.Print("Sound could not be played: " & ex.Message)
        End Try
    End Sub

    Private Sub btn_TAPStatus_Click(sender As Object, e As EventArgs) Handles btn_TAPStatus.Click
        txt_TAP_status.Text = clsUSB.TAPstatus().ToString
    End Sub

    Private Sub btn_TAPPlay_Click(sender As Object, e As EventArgs) Handles btn_TAPPlay.Click
        clsUSB.TAPplay()
        FlashTapMode = 1
        ' Besides animating, the timer refreshes the counter on each tick.
        Timer_TAPanim.Enabled = True
    End Sub

    Private Sub btn_TAPStop_Click(sender As Object, e As EventArgs) Handles btn_TAPStop.Click
        clsUSB.TAPstop()
        FlashTapMode = 0
        ' Stopping the animation leaves its last frame in place. The position is then read once
        ' more, so the counter shows where the tape stopped.
        Timer_TAPanim.Enabled = False
        Show_Tape_Position()
    End Sub

    Private Sub btn_TAPRewind_Click(sender As Object, e As EventArgs) Handles btn_TAPRewind.Click
        Tape_Move(-1)
    End Sub

    Private Sub btn_TAPForward_Click(sender As Object, e As EventArgs) Handles btn_TAPForward.Click
        Tape_Move(1)
    End Sub

    ''' <summary>
    ''' Moves the tape position one hundredth of the counter's range back or on, within the range,
    ''' and returns the new position.
    ''' </summary>
    Friend Function Tape_Move(direction As Integer) As Long
        ' The step is one hundredth of the track bar's maximum, by integer division. With a
        ' maximum of 50000 the step is 500, so a rewind from 300 gives -200, which is then clamped
        ' to 0. A negative status from TAPstatus counts as position 0.
        Dim position As Long = Math.Max(clsUSB.TAPstatus(), 0) + direction * (trk_TAPfile.Maximum \ 100)
        position = Math.Min(Math.Max(position, 0), trk_TAPfile.Maximum)
        ' The clamped position is sent, then read back for the display.
        clsUSB.TAPposition(position)
        Show_Tape_Position()
        Return position
    End Function

    Private Sub Show_Tape_Position()
        Dim position As Long = clsUSB.TAPstatus()
        ' A negative status is ignored, so the counter and the bar keep their last values.
        If position >= 0 Then
            txt_Counter.Text = position.ToString("D5")
            ' Capped because a TrackBar throws when Value is set above Maximum.
            trk_TAPfile.Value = CInt(Math.Min(position, trk_TAPfile.Maximum))
        End If
    End Sub

    ''' <summary>
    ''' Turns the tape picture through Tape000 to Tape007 while the tape plays, and lets the counter
    ''' follow the position.
    ''' </summary>
    Private Sub Timer_TAPanim_Tick(sender As Object, e As EventArgs) Handles Timer_TAPanim.Tick
        ' Static keeps the frame between ticks. It is advanced before use, so the frames run 1 to
        ' 7 and then 0.
        Static frame As Integer
        frame = (frame + 1) Mod 8
        ' Frame 3, for example, loads the resource named "Tape003".
        pbx_TapeAnimation.Image = CType(My.Resources.ResourceManager.GetObject("Tape00" & frame), Image)
        Show_Tape_Position()
    End Sub

    ' The keys drawn on the datasette picture act as a datasette's keys, with their sounds.
    Private Sub btn_TAPPlay_2_Click(sender As Object, e As EventArgs) Handles btn_TAPPlay_2.Click, btn_TAPRecord.Click
        ' There is no record command: RECORD takes PLAY down with it, as on a datasette.
        PlaySound(My.Resources.C2N_ButtonPress)
        ' This key sends the play command through Simulate_Button_Play instead of TAPplay.
        clsUSB.Simulate_Button_Play()
        FlashTapMode = 1
        Timer_TAPanim.Enabled = True
        ' The play sound begins only after the key sound has finished, because PlaySound waits for
        ' each sound.
        PlaySound(My.Resources.C2N_Play)
    End Sub

    Private Sub btn_TAPStop_2_Click(sender As Object, e As EventArgs) Handles btn_TAPStop_2.Click, btn_TAPEject.Click
        ' STOP/EJECT releases every key, which stops the tape.
        PlaySound(My.Resources.C2N_ButtonRelease)
        ' Uses the plain stop handler, so the stop command, the animation stop and the counter
        ' update are the same as for btn_TAPStop.
        btn_TAPStop_Click(sender, e)
    End Sub

    Private Sub btn_TAPForward_2_Click(sender As Object, e As EventArgs) Handles btn_TAPForward_2.Click
        PlaySound(My.Resources.C2N_ButtonPress)
        PlaySound(My.Resources.C2N_FFWD)
        ' Both sounds finish before the tape moves.
        Tape_Move(1)
    End Sub

    Private Sub btn_TAPRewind_2_Click(sender As Object, e As EventArgs) Handles btn_TAPRewind_2.Click
        PlaySound(My.Resources.C2N_ButtonPress)
        ' The stop sound plays only when the clamped position comes out as 0.
        PlaySound(My.Resources.C2N_RWD)
        ' At the start of the tape the motor stops and the key comes up.
        If Tape_Move(-1) = 0 Then PlaySound(My.Resources.C2N_RWD_and_Stop)
    End Sub

End Class

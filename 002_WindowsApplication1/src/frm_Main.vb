Imports System.IO
''' <summary>
''' Main window of the Cassiopei manager. All device access goes through USB_CPIO. Every action that
''' talks to the device brackets its USB work with Buttons_Disable and Buttons_Enable.
''' </summary>
Public Class frm_Main
    '
    ' *****************************************************************************************************************************************
    '
    '   Description:    Cassiopei CPIO manager
    '
    '           This software is meant for use with the PC-version of the Cassiopei CPIO board.
    '
    ' *****************************************************************************************************************************************
    '
    ' ************** User Interface **************
    '
    ' ************************ Form size and grow *******************
    Dim int_original_window_size As Integer        ' original with of the form in pixels


    ' ************** CPIO file loading **************
    ' ********** READ DIRECTORY ***********
    Dim str_arr_FilesInFolder() As String      ' String array that holds the length and filename of each entry in folder
    Dim int_number_of_files_in_folder As Integer ' number of files in folder
    Dim str_EntryInFolder As String

    ' ********** LOAD FILE ***********
    Dim input_filepath As String
    Dim input_filename As String
    Dim input_filesize As Integer
    Dim FreeSpaceOnCassiopei As Integer
    Dim DeleteButtonState As Boolean
    Dim ExtractButtonState As Boolean

    ' *****************************************************************************************************************************************
    ' *****************************************************************************************************************************************
    ' ************** "User definitions" **************
    ' ************ USB HID based communication ************

    Dim USB_device_available As Boolean = False
    ''' <summary>
    ''' Created together with the form. Initialize in Load decides whether the startup timer goes on
    ''' to talk to the device.
    ''' </summary>
    Public USB_CPIO As New cls_USB_CPIO


    '
    ' *****************************************************************************************************************************************
    ' ***** Load and start the form: only run once
    '
    Private Sub frm_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '
        ' *****************************************************************************************************************************************
        ' **** Initialize USB communication
        '
        USB_device_available = USB_CPIO.Initialize()

        '
        ' *****************************************************************************************************************************************
        ' **** Disable al buttons. They are enabled again after USB initialisation
        '
        Buttons_Disable()

        '
        ' *****************************************************************************************************************************************
        ' **** Set initial flash address and number of bytes
        '
        cmb_A2.SelectedIndex = 0
        cmb_A1.SelectedIndex = 0
        cmb_A0.SelectedIndex = 0
        cmb_numberofbytes.SelectedIndex = 0

        '
        ' *****************************************************************************************************************************************
        ' ************** Screen setup
        '
        int_original_window_size = Size.Width

        '
        ' *****************************************************************************************************************************************
        ' ************** Load user settings
        '
        ' ************** Load last used files in textboxes
        txt_VirtualFile.Text = My.Settings.str_UsedDirectLoadFile


    End Sub

    ''' <summary>
    ''' Fires once, one second after the form starts (interval set in the designer), then switches
    ''' itself off. Without a device the buttons disabled in Load stay disabled.
    ''' </summary>
    Private Sub tmr_Startup_Tick(sender As Object, e As EventArgs) Handles tmr_Startup.Tick

        '
        ' *****************************************************************************************************************************************
        ' **** Disable timer. No need for timer, now that init sequence is done after init of form
        '
        tmr_Startup.Enabled = False

        '
        ' *****************************************************************************************************************************************
        ' **** Continue only when USB communication was initialized
        '

        If USB_device_available = True Then

            ' ********************* EXECUTE INIT PHASE 2 CODE
            '
            ' *****************************************************************************************************************
            ' **** Get version information from Cassiopei
            '
            txt_VersionInfoCassiopei.Text = USB_CPIO.GetVersionInfo()
            txt_VersionInfoCassiopeiManager.Text = "Version 20" & 13.ToString & "." & 5.ToString & "." & 20.ToString

            '
            ' *****************************************************************************************************************************************
            ' ************** Get Flash directory
            '
            Read_Flash_Directory()

            '
            ' *****************************************************************************************************************************************
            ' ************** Read EEPROM contents
            '
            ReadEEPROMContents()

            ' Reached only with a device present. It pairs with the Buttons_Disable in Load.
            Buttons_Enable()

        End If

    End Sub


    ' ****** Save User settings to setting file
    Private Sub frm_Main_formclosed(sender As Object, e As EventArgs) Handles MyBase.FormClosed
        ' Persists the settings, including the last virtual file path that Load puts back in
        ' txt_VirtualFile.
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Returns the length in bytes as a Double. FileInfo.Length throws when the file does not
    ''' exist.
    ''' </summary>
    Function GetFilesize(filename As String) As Double

        Dim Info As New IO.FileInfo(filename)
        ' Return with filesize in bytes
        Return Info.Length
    End Function
    '
    ' *****************************************************************************************************************************************
    ' ************************************************** Play WAV file **************************************************
    Private Sub PlaySound(filepath As String)
        Try
            ' WaitToComplete blocks the UI thread until playback ends.
            My.Computer.Audio.Play(filepath, AudioPlayMode.WaitToComplete)
        Catch ex As Exception
            ' Every exception is reported as a missing file, whatever the cause.
            MessageBox.Show("Wav file could not be played." + Chr(13) + Chr(10) + filepath & " could not been found.",
                            "PlayWav error",
                            Windows.Forms.MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End Try
    End Sub
    ' *****************************************************************************************************************************************
    ' **** Disable all buttons during USB communication
    '
    Private Sub Buttons_Disable()

        ' ************ Remember the current state of the delete and extract button
        DeleteButtonState = btn_DeleteFile.Enabled
        ' The saved state above is restored by Buttons_Enable. Calls must be paired and not
        ' nested. A second Buttons_Disable before Buttons_Enable would save the already cleared
        ' False states.
        btn_DeleteFile.Enabled = False
        ExtractButtonState = btn_ExtractFile.Enabled
        btn_ExtractFile.Enabled = False

        btn_AddFile.Enabled = False

        ' ********** Disable main buttons
        btn_CPIOdir.Enabled = False

        ' ********** Disable transfer virtual file group
        btn_SelectVirtualFile.Enabled = False
        btn_SendVirtualFile.Enabled = False

        ' ********** Disable read flash group
        btn_ReadFlash.Enabled = False
        btn_EraseAllFlash.Enabled = False

        ' ********** Disable save EEPROM group
        btn_ReadEEPROM.Enabled = False
        btn_WriteEEPROM.Enabled = False


        btn_WriteSettingsToEEPROM.Enabled = False

        ' ************ Enable progress bar
        ProgressBar1.Enabled = True

    End Sub


    ''' <summary>
    ''' Restores delete and extract to the state saved by the last Buttons_Disable. Every other
    ''' button is switched on whatever its earlier state was.
    ''' </summary>
    Private Sub Buttons_Enable()

        ' ************ Restore the state of the delete and extract button
        btn_DeleteFile.Enabled = DeleteButtonState
        btn_ExtractFile.Enabled = ExtractButtonState

        btn_AddFile.Enabled = True

        ' ********** Enable main buttons
        btn_CPIOdir.Enabled = True

        ' ********** Enable transfer virtual file group
        btn_SelectVirtualFile.Enabled = True
        btn_SendVirtualFile.Enabled = True

        ' ********** Enable read flash group
        btn_ReadFlash.Enabled = True
        btn_EraseAllFlash.Enabled = True

        ' ********** Enable save EEPROM group
        btn_ReadEEPROM.Enabled = True
        btn_WriteEEPROM.Enabled = True

        btn_WriteSettingsToEEPROM.Enabled = True

        ' ************ Disable progress bar
        ProgressBar1.Enabled = False

    End Sub


    ''' <summary>
    ''' Buttons_Enable runs before Read_Flash_Directory because that method does its own
    ''' disable/enable pair. Calling it while buttons are still disabled would save False for delete
    ''' and extract.
    ''' </summary>
    Private Sub btn_EraseAllFlash_Click(ByVal sender As System.Object,
                                     ByVal e As System.EventArgs) Handles btn_EraseAllFlash.Click

        '
        ' *****************************************************************************************************************
        ' **** Ask user for confirmation
        '

        If MessageBox.Show("Are you sure you want to erase the entire flash chip of the CPIO device?",
                           "Erase flash chip",
                           Windows.Forms.MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            '
            ' **** Disable buttons during CPIO erase action
            '
            Buttons_Disable()

            '
            ' *****************************************************************************************************************
            ' **** Action: erase entire Flash chip
            '
            USB_CPIO.EraseAllFlash()

            '
            ' **** Enable buttons again after CPIO erase action
            '
            Buttons_Enable()

            '
            ' *****************************************************************************************************************
            ' **** Read the current content of the flash file system
            '
            Read_Flash_Directory()

        End If

    End Sub

    Private Sub btn_CPIOdir_Click(sender As Object, e As EventArgs) Handles btn_CPIOdir.Click
        Read_Flash_Directory()
    End Sub


    Private Sub Read_Flash_Directory()


        Dim int_totalblocksfound As Integer

        '
        ' *****************************************************************************************************************
        ' **** Disable buttons during CPIO read directory action
        Buttons_Disable()

        '
        ' *****************************************************************************************************************
        ' **** Reset results from last Flash read directory command
        '
        ListBox_FlashFiles.Items.Clear()
        ' No row is selected after the clear, so delete and extract come back disabled.
        DeleteButtonState = False
        ExtractButtonState = False

        ' The order of the type codes here fixes the order of rows in the list box. Each call
        ' restarts its two-digit index at 00, so the index is only unique within one type.
        int_totalblocksfound = Read_Flash_Directory_files_of_type(1)

        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(3)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(16)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(2)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(4)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(5)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(6)
        int_totalblocksfound = int_totalblocksfound + Read_Flash_Directory_files_of_type(32)

        ' The free space comes back in 4096-byte blocks.
        Dim int_freespace As Integer = USB_CPIO.Read_RemainingSpace
        ' Byte value used by the add-file size check, e.g. 100 free blocks gives 409600 bytes. It
        ' stays 0 until the first directory read, so before that every file is rejected as too
        ' large.
        FreeSpaceOnCassiopei = int_freespace * 4096
        ' The check below treats the summed size fields as blocks of a 2048-block flash. With 300
        ' summed and 1748 free it passes. With 1740 free it reports calc=1748, real=1740.
        txt_Status.Text = ListBox_FlashFiles.Items.Count & " files found, free space = " & int_freespace & " blocks or " & FreeSpaceOnCassiopei & " Bytes"

        '
        ' *****************************************************************************************************************************************
        ' ******************** Quality check: Verify if the calculated bytes used corresponds to the number provided by the Cassiopei
        '
        ' ********** If the total number of used blocks =/= the number of blocks used, or in other words: If used space <> (2048 - free space) then we could have a problem
        '           This is not necessary but most likely it is caused by an application that aborted the file transfer
        '
        If 2048 - int_totalblocksfound <> int_freespace Then

            '
            ' **** Display warning message on screen
            '
            txt_Status.Text = txt_Status.Text & vbNewLine & "ATTENTION: filesystem contains incomplete file(s) (calc=" & 2048 - int_totalblocksfound & ", real=" & int_freespace & ")"

            '
            ' **** Ask user if he wants as to identify the incorrect file
            '
            If MessageBox.Show("Filesystem contains incomplete files. Do you want to identify these files?",
                       "Incomplete files on filesystem",
                       Windows.Forms.MessageBoxButtons.YesNo,
                       MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                MsgBox("Function not yet implemented, but there is a workaround to solve this." & vbNewLine &
                        "Most likely you've recently aborted a filetransfer, delete the file you've last added (see the file's timestamp) and the filesystem will be OK" & vbNewLine &
                        "You can ignore this situation and add more files without problems, however the file that is incomplete will never work and the more files you add the more difficult it will be to find out what the incomplete file is!")
            End If
        End If

        '
        ' *****************************************************************************************************************************************
        ' ********************** Enable buttons after Flash read directory command finished
        '
        Buttons_Enable()

    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** Read directory for files of a certain type
    '
    Private Function Read_Flash_Directory_files_of_type(filetype As Byte) As Integer

        ' Lists every file of one type. Returns the sum of the leading number of each entry. The
        ' first request passes 0, each later request passes 1, and an empty string ends the list.
        Dim str_fileinfo As String        ' to hold the complete file information: filename, size, etc....
        Dim int_totalblocksfound As Integer
        Dim int_fileindex As Integer
        Dim byt_filecounter As Byte
        int_totalblocksfound = 0
        int_fileindex = 0


        '
        ' *****************************************************************************************************************************************
        ' ********************** Read directory for all files of 'filetype'. Every time a file is found the file information is added to the listbox
        '
        Try
            '
            ' **** Read filename of first file of filetype
            '
            str_fileinfo = USB_CPIO.Read_FileInfo(0, filetype)


            ' An empty reply means this type has no file at all. The function then returns 0.
            If str_fileinfo <> "" Then
                ListBox_FlashFiles.Items.Add(int_fileindex.ToString("X2") & "   " & str_fileinfo)
                int_fileindex = int_fileindex + 1
                ' Val takes only the leading number of the entry and gives 0 when the entry does
                ' not start with a digit.
                int_totalblocksfound = Val(str_fileinfo)


                ' ************************** Read all further files of this file type (file type 1 holds a single file)
                If filetype <> 1 Then

                    ' ********** Read filename of all other files
                    For byt_filecounter = 0 To 255
                        ' At most 256 further entries are requested per type.
                        str_fileinfo = USB_CPIO.Read_FileInfo(1, filetype)

                        If str_fileinfo = "" Then
                            Exit For
                        Else
                            ListBox_FlashFiles.Items.Add(int_fileindex.ToString("X2") & "   " & str_fileinfo)
                            int_fileindex = int_fileindex + 1
                            int_totalblocksfound = int_totalblocksfound + Val(str_fileinfo)

                        End If
                        ' Redrawn per entry so rows show up while the device is still answering.
                        ListBox_FlashFiles.Refresh()
                    Next
                End If

            End If

        Catch ex As Exception
            ' On any exception the loop stops. The sum gathered so far is still returned.
            MsgBox("Problem retrieving file information from CPIO device")

        End Try
        '
        ' *****************************************************************************************************************************************
        ' ********************** Return block counter
        '
        Return int_totalblocksfound

    End Function
    Private Sub btn_EraseSystemFileArea_Click(sender As Object, e As EventArgs)

        '
        ' *****************************************************************************************************************
        ' **** Ask user for confirmation
        '

        If MessageBox.Show("Are you sure you want to erase all system files on the flash chip?",
                           "Erase all system files from flash chip",
                           Windows.Forms.MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            '
            ' **** Disable buttons during CPIO action
            '
            Buttons_Disable()

            '
            ' **** Enable buttons again after CPIO action
            '
            Buttons_Enable()

            '
            ' *****************************************************************************************************************
            ' **** Read the current content of the flash file system
            '
            Read_Flash_Directory()
        End If
    End Sub

    ''' <summary>
    ''' Adds one PC file to flash. The extension picks the transfer call and file type. The
    ''' directory is reread at the end.
    ''' </summary>
    Private Sub btn_AddFile_Click(sender As Object, e As EventArgs) Handles btn_AddFile.Click

        '
        ' *****************************************************************************************************************************************
        ' ********************** Disable all buttons during USB file sendings
        ' *****************************************************************************************************************************************
        '
        Buttons_Disable()

        '
        ' *****************************************************************************************************************************************
        ' ********************** Open file to be transferred and check filename extension
        ' *****************************************************************************************************************************************
        ' *****************************************************************************************************************************************
        ' **** Provide filtered file list to OpenFileDialog file user dialog
        ' *****************************************************************************************************************************************
        ' ********** Allow user to select filename
        OpenFileDialog.ValidateNames = False
        OpenFileDialog.FileName = "" ' when the same file is selected several times at different file types, then don't provide default filename
        ' The filter order decides which filter index the dialog starts on. The extension check
        ' below does not use the filter.
        OpenFileDialog.Filter = "Programs and games (*.PRG)|*.PRG|TAPe emulation (*.TAP)|*.TAP|WAVe audio (*.WAV)|*.WAV|DATa file (*.DAT)|*.DAT|Vocabulary (*.VOC)|*.VOC|System (*.SYS)|*.SYS"

        ' StartTime stays 0 when no transfer branch runs.
        Dim time As New DateTime
        Dim StartTime As Long

        ' *****************************************************************************************************************************************
        ' ********** Open the file
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then

            ' ********** Initialize progress indicator for next file transfer
            ProgressBar1.Value = 0

            ' *****************************************************************************************************************************************
            ' ********** Check if file fits on the Flash
            If FreeSpaceOnCassiopei < GetFilesize(OpenFileDialog.FileName) Then
                ' Compared in bytes against the free-block total times 4096.
                Debug.Print("Size of selected file exceeds free space on Cassiopei's flash memory")
                MessageBox.Show("The Cassiopei has not enough flash available to store the file." & vbNewLine &
                                "Filesize: " & GetFilesize(OpenFileDialog.FileName) & " bytes, " &
                                "available space: " & FreeSpaceOnCassiopei & " bytes",
                                "File transfer failed",
                                Windows.Forms.MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            Else

                ' ********** Read file extension of file to be transferred
                Dim fileextension As String = Path.GetExtension(OpenFileDialog.FileName).ToUpper

                ' ******************************************************************************************************************************************
                ' *****************************************************************************************************************************************
                '
                ' *************************************** System file: .SYS
                ' *****************************************************************************************************************************************
                ' *****************************************************************************************************************************************
                Select Case fileextension
                    Case ".SYS"
                        Debug.Print("Systemfile detected")

                        '
                        ' **** If the flash chip is not empty then ask user if the erase the entire chip
                        '
                        Read_Flash_Directory()
                        ' Counts rows from the fresh read just above, so it reflects the flash as
                        ' it is now.
                        If ListBox_FlashFiles.Items.Count > 0 Then
                            If MessageBox.Show("The flash chip of the CPIO device is not empty?" & vbNewLine & vbNewLine &
                               "Adding a system file requires the flash chip to be completely empty" & vbNewLine &
                               "Are you sure you want to erase the flash chip and add system file?",
                               "Erase flash chip and add system file",
                               Windows.Forms.MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                Debug.Print("user want to continue")
                            Else
                                Debug.Print("User cancelled transfer of system file")
                                Exit Sub
                            End If
                        End If
                        ' The erase runs for every .SYS file, also when the list was already
                        ' empty.
                        USB_CPIO.EraseAllFlash()
                        Try

                            Debug.Print("start transfer of system file")
                            time = TimeOfDay
                            StartTime = time.Ticks

                            USB_CPIO.Send_data_File(OpenFileDialog.FileName, 0, 0, 0)

                            Debug.Print("transfer of system file finished")
                        Catch ex As Exception
                            MsgBox("System file transfer error")
                        End Try

                        '*******************************************************************************************************
                        ' *************************************** Application or configuration program file: .PRG
                    Case ".PRG"
                        Debug.Print("User file (type PRoGram) detected")
                        Try
                            ' Type 2 is the default for a .PRG. It becomes 16 only when the user
                            ' agrees and no type-16 file exists.
                            Dim byt_filetype As Byte = 2
                            ' ********** Look for existing configuration program 
                            If Read_Flash_Directory_files_of_type(16) = 0 Then
                                ' no configuration program present, so ask the user if this file is the configuration program
                                If MessageBox.Show("Do you want to use this file as the configuration program?",
                                                   "Mark this file as configuration program?",
                                                   Windows.Forms.MessageBoxButtons.YesNo,
                                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    ' Type 16 is the type Read_Flash_Directory lists and that the
                                    ' lookup above tests for.
                                    byt_filetype = 16
                                End If

                            End If


                            time = TimeOfDay
                            StartTime = time.Ticks
                            ' The lookup above also added rows to the list box. The closing
                            ' Read_Flash_Directory clears and rebuilds it.
                            USB_CPIO.Send_user_File(OpenFileDialog.FileName, byt_filetype)
                        Catch ex As Exception
                            MsgBox("User file transfer error")
                        End Try


                        '*******************************************************************************************************
                        ' *************************************** Tape file emulation: .TAP
                    Case ".TAP"
                        Debug.Print("Tape emulation file (type TAPe) detected")
                        Try
                            time = TimeOfDay
                            StartTime = time.Ticks
                            USB_CPIO.Send_TAP_File(OpenFileDialog.FileName)
                        Catch ex As Exception
                            MsgBox("User file transfer error")
                        End Try

                        '*******************************************************************************************************
                        ' *************************************** Vocabulary: .VOC
                    Case ".VOC"
                        Debug.Print("User file (type VOCabulary) detected")
                        Try
                            time = TimeOfDay
                            StartTime = time.Ticks
                            ' Type 3 is one of the types Read_Flash_Directory lists.
                            USB_CPIO.Send_user_File(OpenFileDialog.FileName, 3)
                        Catch ex As Exception
                            MsgBox("Vocabulary file transfer error")
                        End Try


                        '*******************************************************************************************************
                        ' *************************************** WAV file: Wave audio
                    Case ".WAV"
                        Debug.Print("User file (type WAVe) detected")
                        Try
                            time = TimeOfDay
                            StartTime = time.Ticks
                            USB_CPIO.Send_WAV_File(OpenFileDialog.FileName)
                        Catch ex As Exception
                            MsgBox("Wave file transfer error")
                        End Try


                        '*******************************************************************************************************
                        ' *************************************** DAT file: data
                    Case ".DAT"
                        Debug.Print("User file (type DATa) detected")
                        Try
                            time = TimeOfDay
                            StartTime = time.Ticks
                            USB_CPIO.Send_DAT_File(OpenFileDialog.FileName)
                        Catch ex As Exception
                            MsgBox("Data file transfer error")
                        End Try

                    Case Else
                        ' Reached for any extension outside the six handled. The timing code below
                        ' still runs.
                        MessageBox.Show("The selected filetype is not (yet) supported")
                End Select

            End If

            ' This runs for every path that closed the dialog with OK, including a rejected size
            ' or an unsupported type.
            time = TimeOfDay
            Dim EndTime As Long
            EndTime = time.Ticks
            Dim Dif_ticks As Long
            Dim Bytes_per_sec As Integer
            ' TimeOfDay carries only the time, so a transfer across midnight gives a negative
            ' difference and takes the "could not be determined" branch.
            Dif_ticks = EndTime - StartTime
            If Dif_ticks > 0 Then
                ' Ticks are 100 ns, so 10,000,000 ticks is one second. E.g. 50,000 bytes in
                ' 25,000,000 ticks (2.5 s) gives 20,000 bytes/sec. The Double result is rounded
                ' into the Integer.
                Bytes_per_sec = GetFilesize(OpenFileDialog.FileName) / (Dif_ticks / 10000000)
                Debug.Print("Transfer rate was " & Bytes_per_sec & " bytes/sec")
            Else
                Debug.Print("Transfer rate could not be determined")
            End If

        End If
        ' *****************************************************************************************************************************************
        ' ********************** Enable all buttons after USB file sendings
        ' *****************************************************************************************************************************************
        '
        Buttons_Enable()

        '
        ' *****************************************************************************************************************************************
        ' ********************** Refresh directory screen after file transfer
        ' *****************************************************************************************************************************************
        '
        Read_Flash_Directory()


    End Sub

    ' *****************************************************************************************************************************************
    ' **** Extract file from Cassiopei Flash
    '
    Private Sub btn_ExtractFile_Click(sender As Object, e As EventArgs) Handles btn_ExtractFile.Click


        Buttons_Disable()

        Dim str_selectedtype As String
        ' SelectedItem must not be Nothing. This button is only enabled while a row is selected.
        ' SelectedItem is an Object, so Remove is late bound and needs Option Strict Off.
        Dim firstaddress As UInt32
        Dim firstaddressstring As String
        ' Column layout the parsing below relies on. Each list row is a two-digit hex index plus
        ' three spaces (5 characters) in front of the device entry. Counted on the full row:
        ' filename at 19 (32 characters), first address at 58 (4 hex digits), last address at 64
        ' (4 hex digits), file type at 71 (15 characters). Changing the prefix written in
        ' Read_Flash_Directory_files_of_type shifts all of these offsets.
        Dim str_selectedentry As String = ListBox_FlashFiles.SelectedItem.Remove(0, 5)

        '****************
        '***   get type, name and start and end address from listbox
        '****************
        str_selectedtype = ListBox_FlashFiles.SelectedItem.Remove(0, 71)
        ' Keep the 15 type characters. The comparison further down needs them to match exactly,
        ' spacing included.
        str_selectedtype = str_selectedtype.Remove(15, str_selectedtype.Length - 15)
        Dim str_selectedfilename As String = ListBox_FlashFiles.SelectedItem.Remove(0, 19)
        ' The filename field is fixed-width padded. Trim below removes the padding.
        str_selectedfilename = str_selectedfilename.Remove(32, str_selectedfilename.Length - 32)
        '****************
        '***   make filename lowercase
        '****************
        str_selectedfilename = str_selectedfilename.ToLower
        '****************
        '***   trim filename
        '****************
        str_selectedfilename = str_selectedfilename.Trim
        '****************
        '***   add prg extension if needed
        '****************
        If System.IO.Path.GetExtension(str_selectedfilename) <> ".prg" Then
            str_selectedfilename = str_selectedfilename & ".prg"
        End If

        '****************
        '***   only go on if selected file type contains a user program loadable in memory
        '****************
        If ((str_selectedtype <> "userfile (.PRG)") And _
            (str_selectedtype <> "configprg(.PRG)")) Then
            MessageBox.Show("The selected file is not a .PRG file")
        Else
            firstaddressstring = ListBox_FlashFiles.SelectedItem.Remove(0, 58)
            firstaddressstring = firstaddressstring.Remove(4, firstaddressstring.Length - 4)
            ' Parsed as hexadecimal, e.g. "1000" gives 4096. Convert throws on a non-hex field.
            firstaddress = Convert.ToInt32(firstaddressstring, 16)
            Debug.Print("firstaddressstring=" & firstaddressstring & " value=" & firstaddress)

            Dim lastaddress As UInt32
            Dim lastaddressstring As String
            lastaddressstring = ListBox_FlashFiles.SelectedItem.Remove(0, 64)
            lastaddressstring = lastaddressstring.Remove(4, lastaddressstring.Length - 4)
            lastaddress = Convert.ToInt32(lastaddressstring, 16)
            Debug.Print("lastaddressstring=" & lastaddressstring & " value=" & lastaddress)

            ' ******************* Allow user to select filename
            SaveFileDialog.ValidateNames = False
            SaveFileDialog.FileName = str_selectedfilename
            SaveFileDialog.Filter = "Programs and games (*.PRG)|*.PRG|All files (*.*)|*.*"
            If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                Debug.Print("Extracting file from Cassiopei and saving to PC disk path: " & SaveFileDialog.FileName)
                ' str_selectedentry is the device entry without the 5-character index prefix, the
                ' same text Delete_file receives.
                USB_CPIO.Extract_file(str_selectedentry, SaveFileDialog.FileName, firstaddress, lastaddress)
            End If
        End If
        Buttons_Enable()
    End Sub

    Private Sub btn_DeleteFile_Click(sender As Object, e As EventArgs) Handles btn_DeleteFile.Click

        ' Strip the 5-character index prefix so the device receives its own entry text.
        Dim str_selectedentry As String = ListBox_FlashFiles.SelectedItem.Remove(0, 5)

        If MessageBox.Show("Are you sure you want to delete this file from flash?",
            "Delete file from flash chip",
            Windows.Forms.MessageBoxButtons.YesNo,
            MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Buttons_Disable()
            USB_CPIO.Delete_file(str_selectedentry)
            Buttons_Enable()
            ' Set False before the directory read so that its Disable/Enable pair saves and
            ' restores False. The row it referred to is gone after the refresh.
            btn_DeleteFile.Enabled = False
            Read_Flash_Directory()
        End If

    End Sub

    ''' <summary>
    ''' Dumps a range of flash starting at the chosen bank/block/address, in 32-byte reads.
    ''' </summary>
    Private Sub btn_ReadFlash_Click(sender As Object, e As EventArgs) Handles btn_ReadFlash.Click

        Dim bank As Byte = 0
        Dim block As Byte = 0
        Dim address As Byte = 0
        Dim flashdata As String
        Dim blockcount As Integer

        Buttons_Disable()

        ' The address combos list "00" to "FF" in order, so SelectedIndex equals the byte value.
        bank = cmb_A2.SelectedIndex
        block = cmb_A1.SelectedIndex
        address = cmb_A0.SelectedIndex

        ' Every choice is a multiple of 32, so this is a whole number of reads, e.g. 4096 / 32 =
        ' 128.
        blockcount = Val(cmb_numberofbytes.SelectedItem) / 32

        ProgressBar1.Value = 0
        ProgressBar1.Maximum = blockcount
        flashdata = ""
        For c = 1 To blockcount
            flashdata = flashdata + USB_CPIO.Read_32Bytes_From_Flash(bank, block, address)
            ' Steps of 32 within a block. E.g. address E0 in block 00 moves on to address 00 of
            ' block 01. A start address above E0 also wraps to 00 on the next step.
            If address < 224 Then
                address = address + 32
            Else
                address = 0
                ' After block FF the block wraps to 00 and the bank moves on by one.
                If block < &HFF Then
                    block = block + 1
                Else
                    block = 0
                    bank = bank + 1
                End If
            End If
            ' Lets the progress bar repaint during the loop. The disabled buttons keep this
            ' handler from being started again meanwhile.
            Application.DoEvents()
            ProgressBar1.Value = c
        Next

        txt_Flash.Text = flashdata
        txt_Flash.Refresh()


        Buttons_Enable()

    End Sub


    ''' <summary>
    ''' Shows the first 15 EEPROM bytes as a hex/ASCII row and loads settings bytes 0 to 3 into the
    ''' combo boxes.
    ''' </summary>
    Private Sub ReadEEPROMContents()

        Dim int_EEPROMaddress As Integer
        Dim int_outerloop As Integer
        Dim byt_returncode As Byte
        Dim str_data As String
        Dim str_ASCIIdata As String
        Dim int_innerloop As Integer

        '
        ' *****************************************************************************************************************************************
        ' **** Empty text buffer 
        '
        txt_EEPROM.Text = ""

        int_EEPROMaddress = 0
        ' A single row only. The inner loop reads 15 bytes, addresses 0 to 14.
        For int_outerloop = 0 To 0
            ' Gives the row prefix "000000: ".
            str_data = int_EEPROMaddress.ToString("X6") & ": "
            str_ASCIIdata = ""
            For int_innerloop = 0 To 15 - 1
                byt_returncode = USB_CPIO.Read_Byte_From_EEPROM(int_EEPROMaddress)
                int_EEPROMaddress += 1
                str_data = str_data & byt_returncode.ToString("X2") & " "
                str_ASCIIdata = str_ASCIIdata & ASCII_table(byt_returncode)
            Next int_innerloop
            txt_EEPROM.Text = txt_EEPROM.Text & str_data & "  " & str_ASCIIdata & vbNewLine

        Next int_outerloop

        Try
            ' Each byte is used as a combo index. Mode has 4 items, computer model 9, index and
            ' volume 256. A larger value throws, which leads to the default-restore path.
            cmb_SettingMode.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(0)
            cmb_SettingIndex.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(1)
            cmb_SettingComputerModel.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(2)
            cmb_SettingFeedbackVolume.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(3)
        Catch
            ' *************** Ask user for confirmation
            If MessageBox.Show("An error occurred during reading of EEPROM values." & vbNewLine &
                                "Restore settings to default?",
                                   "Restore settings?",
                                   Windows.Forms.MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' *************** Write default settings fort this Cassiopei to EEPROM
                ' Bytes 0 to 3 are reset to 0 only after Yes; No leaves the device's settings as
                ' they are.
                USB_CPIO.Write_Byte_To_EEPROM(0, 0)
                USB_CPIO.Write_Byte_To_EEPROM(1, 0)
                USB_CPIO.Write_Byte_To_EEPROM(2, 0)
                USB_CPIO.Write_Byte_To_EEPROM(3, 0)

                ' *********************** Restore settings visually on screen
                '
                Try
                    ' 0 is a valid index in every settings combo, so this succeeds once the writes
                    ' above took effect.
                    cmb_SettingMode.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(0)
                    cmb_SettingIndex.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(1)
                    cmb_SettingComputerModel.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(2)
                    cmb_SettingFeedbackVolume.SelectedIndex = USB_CPIO.Read_Byte_From_EEPROM(3)
                Catch ex As Exception
                    ' ******************** Expected error might happen here in case previous initialisation is not successfull, in which case other EEPROM values may be incorrect
                    MsgBox("An error occurred during restoration of EEPROM values." & vbNewLine &
                           "Please check your setup")
                End Try
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Each setting is stored as its combo index at EEPROM addresses 0 to 3. The bytes are then
    ''' read back so the display shows what the device holds.
    ''' </summary>
    Private Sub btn_WriteSettingsToEEPROM_Click(sender As Object, e As EventArgs) Handles btn_WriteSettingsToEEPROM.Click

        '
        ' *****************************************************************************************************************************************
        ' **** Save settings to EEPROM on Cassiopei
        '

        Buttons_Disable()

        USB_CPIO.Write_Byte_To_EEPROM(0, cmb_SettingMode.SelectedIndex)
        USB_CPIO.Write_Byte_To_EEPROM(1, cmb_SettingIndex.SelectedIndex)
        USB_CPIO.Write_Byte_To_EEPROM(2, cmb_SettingComputerModel.SelectedIndex)
        USB_CPIO.Write_Byte_To_EEPROM(3, cmb_SettingFeedbackVolume.SelectedIndex)
        ReadEEPROMContents()

        ' The device uses the new values only after its reset.
        MsgBox("Please press the reset button of the Cassiopei in order to use the new settings.")

        Buttons_Enable()

    End Sub


    ''' <summary>
    ''' Serves both the EEPROM read button and the settings read button.
    ''' </summary>
    Private Sub btn_ReadEEPROM_Click(sender As Object, e As EventArgs) Handles btn_ReadEEPROM.Click, btn_ReadSettingsToEEPROM.Click
        Buttons_Disable()
        ReadEEPROMContents()
        Buttons_Enable()
    End Sub

    Private Sub btn_WriteEEPROM_Click(sender As Object, e As EventArgs) Handles btn_WriteEEPROM.Click

        Buttons_Disable()
        ' Address and data are combo indexes, equal to their byte values. The contents are reread
        ' only when the write reports success.
        If USB_CPIO.Write_Byte_To_EEPROM(cmb_EEPROMadr.SelectedIndex, cmb_EEPROMdata.SelectedIndex) Then

            '
            ' *****************************************************************************************************************************************
            ' **** Read EEPROM contents
            '
            ReadEEPROMContents()
        Else
            MessageBox.Show("Problem reading EEPROM data",
                            "Problem during EEPROM read",
                            Windows.Forms.MessageBoxButtons.OK)
        End If
        Buttons_Enable()

    End Sub


    '
    ' *****************************************************************************************************************************************
    ' **** User selects file from Cassiopei flash
    '
    Private Sub ListBox_FlashFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_FlashFiles.SelectedIndexChanged
        ' -1 means no row is selected, for example after the list was cleared.
        If ListBox_FlashFiles.SelectedIndex = -1 Then
            btn_DeleteFile.Enabled = False
            btn_ExtractFile.Enabled = False
        Else
            btn_DeleteFile.Enabled = True
            btn_ExtractFile.Enabled = True

        End If
    End Sub


    '
    ' *****************************************************************************************************************************************
    ' **** Select virtual file to be transferred
    '
    Private Sub btn_SelectVirtualFile_Click(sender As Object, e As EventArgs) Handles btn_SelectVirtualFile.Click

        '
        ' *****************************************************************************************************************************************
        ' *****************************************************************************************************************************************
        ' **** Provide filtered file list to OpenFileDialog file user dialog
        ' *****************************************************************************************************************************************
        ' ********** Allow user to select filename
        OpenFileDialog.ValidateNames = False
        OpenFileDialog.FileName = "" ' when the same file is selected several times at different file types, then don't provide default filename
        OpenFileDialog.Filter = "Programs and games (*.PRG)|*.PRG"

        ' *****************************************************************************************************************************************
        ' ********** Open the file
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            ' Also saved right away, so the path is kept even if the form does not close normally.
            txt_VirtualFile.Text = OpenFileDialog.FileName

            ' ***** User has selected a file. Now save it into My.Settings
            My.Settings.str_UsedDirectLoadFile = OpenFileDialog.FileName
            My.Settings.Save()

        End If


    End Sub

    '
    ' *****************************************************************************************************************************************
    ' **** Virtual file transfer
    '

    Private Sub btn_SendVirtualFile_Click(sender As Object, e As EventArgs) Handles btn_SendVirtualFile.Click

        ' **** User must select a file
        If txt_VirtualFile.Text = "" Then
            ' Only an empty path is refused here. The file itself is not checked before sending.
            MessageBox.Show("Please select a file to be transferred.",
                            "No file selected",
                            Windows.Forms.MessageBoxButtons.OK)
        Else

            Buttons_Disable()
            ' The path comes from the read-only text box, which is filled by the select button or
            ' by the settings restored in Load.
            USB_CPIO.Send_VirtualFile(txt_VirtualFile.Text)
            Buttons_Enable()
        End If
    End Sub

End Class

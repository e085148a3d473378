Imports WindowsApplication1

''' <summary>
''' The CPIO manager's jobs, run through its main form and the stand-in device.
''' </summary>
Public Class CpioManagerTests

    ''' <summary>
    ''' Starts the form like the device manager's tests do, except that ready here means btn_AddFile
    ''' is enabled.
    ''' </summary>
    Private Shared Function Started() As frm_Main
        Dim form As frm_Main = WindowsApplication1.My.MyProject.Forms.frm_Main
        Return Start(form, Function() form.btn_AddFile.Enabled)
    End Function

    ''' <summary>
    ''' Erases through the form's own USB object and reads the directory again, so the list starts
    ''' empty; the EEPROM is left as it is.
    ''' </summary>
    Private Shared Function Empty_Flash() As frm_Main
        Dim form As frm_Main = Started()
        form.USB_CPIO.EraseAllFlash()
        Click(form.btn_CPIOdir)
        Return form
    End Function

    ''' <summary>
    ''' Each list box row is one formatted string, and the tests cut fixed columns out of it.
    ''' </summary>
    Private Shared Function Rows(form As frm_Main) As String()
        Return form.ListBox_FlashFiles.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub Start_shows_version_empty_directory_and_EEPROM_row()
        Run(Sub()
                ' Setting the default instance to Nothing drops the form left by earlier tests.
                ' Started then shows a new form, whose start sequence reads the device as prepared
                ' below.
                WindowsApplication1.My.MyProject.Forms.frm_Main = Nothing
                ' A USB object of the test's own, so the flash and EEPROM are set before the form
                ' exists.
                Dim usb As New cls_USB_CPIO
                usb.Initialize()
                usb.EraseAllFlash()
                For adr As Byte = 0 To 14
                    ' Bytes 0 to 3 get 3, 2, 1, 0, and bytes 4 to 14 get &H41 + adr, which runs
                    ' from &H45 to &H4F. The first four bytes become the selected indices of mode,
                    ' index, model and volume.
                    usb.Write_Byte_To_EEPROM(adr, CByte(If(adr < 4, 3 - adr, &H41 + adr)))
                Next

                Dim form As frm_Main = Started()

                Assert.Equal("Version 2026.1.0", form.txt_VersionInfoCassiopei.Text)
                Assert.Empty(Rows(form))
                ' An empty flash: 2048 blocks of 4096 bytes, 8388608 bytes in all.
                Assert.Equal("0 files found, free space = 2048 blocks or 8388608 Bytes", form.txt_Status.Text)
                ' The ASCII column goes through ASCII_table, so the bytes 03 to 00 show as dots
                ' and &H45 to &H4F show as letters.
                Assert.Equal("000000: 03 02 01 00 45 46 47 48 49 4A 4B 4C 4D 4E 4F   ....EFGHIJKLMNO", form.txt_EEPROM.Text.TrimEnd())
                Assert.Equal({3, 2, 1, 0}, {form.cmb_SettingMode.SelectedIndex, form.cmb_SettingIndex.SelectedIndex, form.cmb_SettingComputerModel.SelectedIndex, form.cmb_SettingFeedbackVolume.SelectedIndex})
            End Sub)
    End Sub

    <Fact>
    Public Sub Added_PRG_is_listed_and_extracts_to_the_same_bytes()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                Dim first As String = Prg("first.prg", 100, 1)
                Dim second As String = Prg("second.prg", 200, 7)
                Dim extracted As String = IO.Path.Combine(IO.Path.GetTempPath(), "cassiopei-tests", "extracted.prg")
                ' Answering No to the question asked when a PRG is added means neither file
                ' becomes the configuration program, so both are listed as userfiles.
                Answer = DialogResult.No
                Choose(form.OpenFileDialog, first)
                Click(form.btn_AddFile)
                Choose(form.OpenFileDialog, second)
                Click(form.btn_AddFile)

                Assert.Equal(2, Rows(form).Length)
                ' Each row starts with its two-digit index, so the second file is 01, and it takes
                ' one block.
                Assert.StartsWith("01   0001 blocks   SECOND.PRG", Rows(form)(1))
                ' The end address is $0801 plus the 200 data bytes: $0801 + $C8 = $08C9.
                Assert.Contains("$0801-$08C9   userfile (.PRG)", Rows(form)(1))
                Assert.StartsWith("2 files found, free space = 2046 blocks", form.txt_Status.Text)

                form.ListBox_FlashFiles.SelectedIndex = 1
                Choose(form.SaveFileDialog, extracted)
                Click(form.btn_ExtractFile)
                Assert.Equal(IO.File.ReadAllBytes(second), IO.File.ReadAllBytes(extracted))
                ' Removing the index and the three spaces after it leaves the entry text that
                ' Extract_file takes along with the addresses.
                Dim entry As String = Rows(form)(1).Remove(0, 5)
                ' Called directly while the device is present, Extract_file reports success.
                Assert.True(form.USB_CPIO.Extract_file(entry, extracted, &H801, &H8C9))

                ' The device is gone mid-extraction: a failure, and no made-up data in the file.
                Assert.False(Unplugged(form.USB_CPIO.HIDDUT, Function() form.USB_CPIO.Extract_file(entry, extracted, &H801, &H8C9)))
                ' Unplugged clears Shown before running the job, so this is the only dialog from
                ' the failed extraction.
                Assert.Equal({"Problem during extraction of file"}, Shown.ToArray())
                ' 202 bytes is the full file: two address bytes and 200 data bytes.
                Assert.True(New IO.FileInfo(extracted).Length < 202)

                ' A refresh clears the selection, and with it delete and extract.
                Click(form.btn_CPIOdir)
                Assert.False(form.btn_DeleteFile.Enabled)
                Assert.False(form.btn_ExtractFile.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Add_refuses_a_file_larger_than_the_free_space_and_an_unknown_type()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The file is 8388609 bytes, one more than the whole flash, so the add fails with
                ' a dialog.
                Choose(form.OpenFileDialog, Temp_File("big.dat", New Byte(8388608) {}))
                Click(form.btn_AddFile)
                Choose(form.OpenFileDialog, Temp_File("notes.xyz", New Byte(9) {}))
                ' An unknown extension shows a dialog with an empty caption and adds nothing.
                Click(form.btn_AddFile)

                Assert.Equal({"File transfer failed", ""}, Shown.ToArray())
                Assert.Empty(Rows(form))
            End Sub)
    End Sub

    <Fact>
    Public Sub Add_lists_each_type_and_the_first_PRG_may_become_the_configuration_program()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' 120 bytes: the magic word, the length 100 in byte 16, and the data after the
                ' 20-byte header.
                Dim tap As Byte() = New Byte(119) {}
                System.Text.Encoding.ASCII.GetBytes("C64-TAPE-RAW").CopyTo(tap, 0)
                tap(16) = 100
                For Each file As String In {Prg("menu.prg", 10, 0), Temp_File("game.tap", tap), Temp_File("sound.wav", {5, 0, 7}), Temp_File("table.dat", {1, 2, 3}), Prg("words.voc", 10, 0)}
                    Choose(form.OpenFileDialog, file)
                    ' Each add takes the default Yes answer, so menu.prg, the first PRG added,
                    ' becomes the configuration program.
                    Click(form.btn_AddFile)
                Next

                ' Characters 71 to 85 hold the type. The directory lists the VOC file first, even
                ' though it was added last.
                Assert.Equal({"vocabul. (.VOC)", "configprg(.PRG)", "tapefile (.TAP)", "audiofile(.WAV)", "datafile (.DAT)"}, Rows(form).Select(Function(row) row.Substring(71, 15)).ToArray())
                ' The status shows no warning after all five types have been added.
                Assert.DoesNotContain("ATTENTION", form.txt_Status.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Add_SYS_file_erases_the_flash_and_writes_it_from_address_0()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' A file already on the flash, to show that adding the SYS file removes it.
                form.USB_CPIO.Send_user_File(Prg("old.prg", 10, 0), 2)
                Choose(form.OpenFileDialog, Temp_File("speech.sys", System.Text.Encoding.ASCII.GetBytes("SYSTEM AREA")))
                Click(form.btn_AddFile)

                Assert.Equal({"Erase flash chip and add system file"}, Shown.ToArray())
                Assert.Empty(Rows(form))
                ' The system file lies from address 0 and its bytes are followed by 00.
                ' Read_32Bytes_From_Flash takes the address as three bytes.
                Assert.StartsWith("000000: 53 59 53 54 45 4D 20 41 52 45 41 00", form.USB_CPIO.Read_32Bytes_From_Flash(0, 0, 0))
            End Sub)
    End Sub

    <Fact>
    Public Sub Extract_of_a_non_PRG_row_is_refused()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The file is sent straight to the device, so a directory read is needed before it
                ' can be listed.
                form.USB_CPIO.Send_DAT_File(Temp_File("table.dat", {1, 2, 3}))
                Click(form.btn_CPIOdir)
                form.ListBox_FlashFiles.SelectedIndex = 0
                Click(form.btn_ExtractFile)

                ' The DAT row is not extracted; a dialog with an empty caption is the only result.
                Assert.Equal({""}, Shown.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub Delete_removes_only_the_selected_file_and_erase_removes_all()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                For Each name As String In {"a.prg", "b.prg", "c.prg"}
                    form.USB_CPIO.Send_user_File(Prg(name, 10, 0), 2)
                Next
                Click(form.btn_CPIOdir)
                form.ListBox_FlashFiles.SelectedIndex = 1
                ' Deleting the middle row leaves the other two in their order.
                Click(form.btn_DeleteFile)

                ' Characters 19 to 50 hold the name, padded with spaces.
                Assert.Equal({"A.PRG", "C.PRG"}, Rows(form).Select(Function(row) row.Substring(19, 32).Trim()).ToArray())
                Assert.StartsWith("2 files found, free space = 2046 blocks", form.txt_Status.Text)

                Click(form.btn_EraseAllFlash)
                Assert.Empty(Rows(form))
            End Sub)
    End Sub

    <Fact>
    Public Sub Read_flash_dumps_hex_and_ASCII_from_the_chosen_address()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The five bytes are written at the address given as three bytes, 00, 10 and E0,
                ' which is &H0010E0.
                form.USB_CPIO.Send_data_File(Temp_File("data.bin", System.Text.Encoding.ASCII.GetBytes("Hello")), 0, &H10, &HE0)
                form.cmb_A1.SelectedIndex = &H10
                ' The two combos pick the middle and low address bytes to match the write.
                form.cmb_A0.SelectedIndex = &HE0
                form.cmb_numberofbytes.SelectedIndex = 1
                ' Count index 1 gives four lines of 16 bytes, so the last line starts at &H10E0 +
                ' &H30 = &H1110.
                Click(form.btn_ReadFlash)

                Dim lines As String() = form.txt_Flash.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal(4, lines.Length)
                Assert.Equal("0010E0: 48 65 6C 6C 6F 00 00 00 00 00 00 00 00 00 00 00   Hello...........", lines(0))
                Assert.StartsWith("001110: 00 00 00 00 00 00 00 00 00 00 FF", lines(3))
            End Sub)
    End Sub

    <Fact>
    Public Sub EEPROM_byte_and_settings_are_written_and_read_back()
        Run(Sub()
                Dim form As frm_Main = Started()
                form.cmb_EEPROMadr.SelectedIndex = 6
                form.cmb_EEPROMdata.SelectedIndex = &H5A
                Click(form.btn_WriteEEPROM)
                ' Each dump line starts with 8 characters, "000000: ", and each byte takes 3, so
                ' byte 6 starts at 8 + 6 * 3 = 26.
                Assert.Equal("5A", form.txt_EEPROM.Text.Substring(8 + 6 * 3, 2))

                form.cmb_SettingMode.SelectedIndex = 1
                form.cmb_SettingIndex.SelectedIndex = 9
                form.cmb_SettingComputerModel.SelectedIndex = 8
                form.cmb_SettingFeedbackVolume.SelectedIndex = 200
                Click(form.btn_WriteSettingsToEEPROM)
                form.cmb_SettingMode.SelectedIndex = 0
                form.cmb_SettingComputerModel.SelectedIndex = 0
                ' Only mode and model are reset before the read, but all four values are checked
                ' afterwards.
                Click(form.btn_ReadSettingsToEEPROM)

                Assert.Equal({1, 9, 8, 200}, {form.cmb_SettingMode.SelectedIndex, form.cmb_SettingIndex.SelectedIndex, form.cmb_SettingComputerModel.SelectedIndex, form.cmb_SettingFeedbackVolume.SelectedIndex})
            End Sub)
    End Sub

    <Fact>
    Public Sub A_stored_setting_out_of_range_restores_the_defaults()
        Run(Sub()
                Dim form As frm_Main = Started()
                form.USB_CPIO.Write_Byte_To_EEPROM(2, 9)
                ' Model 9 is one past the 8 that the settings test writes and reads back; index 4
                ' is within range, yet it too comes back as 0 after the restore.
                form.USB_CPIO.Write_Byte_To_EEPROM(1, 4)
                Click(form.btn_ReadEEPROM)

                Assert.Equal({"Restore settings?"}, Shown.ToArray())
                ' Answering Yes to the restore resets all four combos to 0.
                Assert.Equal({0, 0, 0, 0}, {form.cmb_SettingMode.SelectedIndex, form.cmb_SettingIndex.SelectedIndex, form.cmb_SettingComputerModel.SelectedIndex, form.cmb_SettingFeedbackVolume.SelectedIndex})
            End Sub)
    End Sub

    <Fact>
    Public Sub Virtual_file_is_selected_kept_and_sent_whole()
        Run(Sub()
                Dim form As frm_Main = Started()
                form.txt_VirtualFile.Text = ""
                Click(form.btn_SendVirtualFile)
                ' An empty box gives a warning and sends nothing.
                Assert.Equal({"No file selected"}, Shown.ToArray())

                Dim file As String = Prg("direct.prg", 200, 3)
                Choose(form.OpenFileDialog, file)
                Click(form.btn_SelectVirtualFile)
                Assert.Equal(file, form.txt_VirtualFile.Text)
                ' The picked path goes into the text box and into the user settings.
                Assert.Equal(file, WindowsApplication1.My.MySettings.Default.str_UsedDirectLoadFile)

                Click(form.btn_SendVirtualFile)
                ' The bar ends at 200, equal to the file's 200 data bytes.
                Assert.Equal(200, form.ProgressBar1.Value)
                ' Only the warning from the start remains, so sending shows no dialog.
                Assert.Single(Shown)
            End Sub)
    End Sub

End Class

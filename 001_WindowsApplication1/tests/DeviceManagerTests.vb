Imports WindowsApplication1

''' <summary>
''' The device manager's jobs, run through its main form and the stand-in device.
''' </summary>
Public Class DeviceManagerTests

    ''' <summary>
    ''' Gives the main form's default instance, shown and started only once. Start pumps events
    ''' until btn_AddMenuFile is enabled, so a test begins only after the start sequence has
    ''' finished.
    ''' </summary>
    Private Shared Function Started() As frm_Main
        ' The default instance stays the same form across tests until it is closed. After Close,
        ' My.Forms hands out a fresh instance, and the start test relies on this to restart the
        ' program.
        Dim form As frm_Main = WindowsApplication1.My.MyProject.Forms.frm_Main
        Return Start(form, Function() form.btn_AddMenuFile.Enabled)
    End Function

    ''' <summary>
    ''' The started form with an erased flash, model 0 in the settings and all manager options off.
    ''' </summary>
    Private Shared Function Empty_Flash() As frm_Main
        Dim form As frm_Main = Started()
        ' The three manager options are turned off first, so the listing below shows only files of
        ' the settings model and adds store TAP files plain.
        form.chk_ShowFilesForAllComputermodels.Checked = False
        form.chk_RequestComputermodel.Checked = False
        form.chk_CompressTapFiles.Checked = False
        ' EEPROM byte 2 is the computer model index; the start test writes 3 there and reads back
        ' Commodore C16. Writing 0 therefore makes Commodore 64 the listed model.
        form.clsUSB.Write_Byte_To_EEPROM(2, 0)
        form.clsUSB.EraseAllFlash()
        ' The list changes only when the directory is read again, so without this click, rows left
        ' from an earlier test would stay on screen.
        Click(form.btn_Directory)
        Return form
    End Function

    ''' <summary>
    ''' A TAP file with the given magic word and data length, its data repeating a short pattern.
    ''' </summary>
    Private Shared Function Tap(name As String, magic As String, length As Integer) As String
        ' data(19 + length) has 20 + length elements: a 20-byte header followed by the data. A
        ' length of 5000 therefore gives a 5020-byte file.
        Dim data(19 + length) As Byte
        System.Text.Encoding.ASCII.GetBytes(magic).CopyTo(data, 0)
        ' Byte 12 is the TAP version; 1 is accepted, and the refusal test rewrites it to 5.
        data(12) = 1
        ' The length goes into bytes 16 to 19 in the byte order BitConverter uses, which is
        ' little-endian on the usual machines.
        BitConverter.GetBytes(length).CopyTo(data, 16)
        For i As Integer = 20 To data.Length - 1
            ' Mod binds tighter than +, so the bytes cycle from &H30 to &H34. For example, i = 20
            ' gives &H30 and i = 24 gives &H34.
            data(i) = CByte(&H30 + i Mod 5)
        Next
        Return Temp_File(name, data)
    End Function

    ''' <summary>
    ''' Returns the text of one column for every row, in list order. As the PRG test reads them, the
    ''' columns are index, blocks, name, type, model, start address, end address, and size at 7.
    ''' </summary>
    Private Shared Function Column(form As frm_Main, index As Integer) As String()
        Return form.ListView.Items.Cast(Of ListViewItem)().Select(Function(row) row.SubItems(index).Text).ToArray()
    End Function

    <Fact>
    Public Sub Class_finds_the_device_and_reads_its_version()
        Run(Sub()
                ' A separate instance from the form's own, so this checks that the class finds the
                ' device by itself.
                Dim usb As New cls_USB_Cassiopei
                Assert.True(usb.Initialize())
                ' The device under test reports this version string, which the start test also
                ' expects in txt_VersionInfoCassiopei.
                Assert.Equal("20260100", usb.GetVersionInfo())
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_shows_versions_settings_and_keeps_the_manager_options()
        Run(Sub()
                Dim form As frm_Main = Started()
                form.chk_CompressTapFiles.Checked = True
                form.chk_RequestComputermodel.Checked = True
                ' Byte 2 holds the model index and byte 4 the video system index. The values 3 and
                ' 1 come back as Commodore C16 and NTSC.
                form.clsUSB.Write_Byte_To_EEPROM(2, 3)
                form.clsUSB.Write_Byte_To_EEPROM(4, 1)
                ' Closing disposes the form, so Started builds and starts a new one, which must
                ' read the options and the EEPROM again.
                form.Close()

                form = Started()
                Assert.Equal("20260100", form.txt_VersionInfoCassiopei.Text)
                Assert.StartsWith("Version ", form.txt_VersionInfoCassiopeiManager.Text)
                Assert.Equal("Commodore C16", form.cmb_SettingComputerModel.Text)
                Assert.Equal("NTSC", form.cmb_SettingComputerModel_PalNtsc.Text)
                Assert.True(form.chk_CompressTapFiles.Checked)
                Assert.True(form.chk_RequestComputermodel.Checked)
                Assert.False(form.chk_ShowFilesForAllComputermodels.Checked)
                Assert.True(form.btn_AddDataFile.Enabled)
                ' No row is selected on a freshly started form, so the delete button stays
                ' disabled.
                Assert.False(form.btn_DeleteFile.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub Directory_lists_the_files_of_the_settings_model_or_of_all_models()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' In type byte &H12, the high nibble 1 is the model (Commodore VIC 20) and the low
                ' nibble 2 is the type listed as 02:userfile. The &H4 below is model 0 with type
                ' 4, a tapefile.
                form.clsUSB.Send_user_File(Prg("vic.prg", 10, 0), &H12)
                form.clsUSB.Send_TAP_File(Tap("c64.tap", "C64-TAPE-RAW", 100), &H4, False)

                Click(form.btn_Directory)
                Assert.Equal({"C64.TAP"}, Column(form, 2))
                ' Each file takes one block, so 2048 - 2 = 2046 blocks stay free even though only
                ' one file is listed.
                Assert.StartsWith("1 files found, free space = 2046 blocks", form.txt_Status.Text)

                ' Only the EEPROM byte changes and no combo is touched, yet the next directory
                ' read already shows the other model's file.
                form.clsUSB.Write_Byte_To_EEPROM(2, 1)
                Click(form.btn_Directory)
                Assert.Equal({"VIC.PRG"}, Column(form, 2))

                form.chk_ShowFilesForAllComputermodels.Checked = True
                Click(form.btn_Directory)
                Assert.Equal({"C64.TAP", "VIC.PRG"}, Column(form, 2))
                Assert.Equal({"Commodore 64", "Commodore VIC 20"}, Column(form, 4))
            End Sub)
    End Sub

    <Fact>
    Public Sub Settings_are_applied_and_read_back()
        Run(Sub()
                Dim form As frm_Main = Started()
                Dim combos As ComboBox() = {form.cmb_SettingFileMode, form.cmb_SettingFileIndex, form.cmb_SettingComputerModel, form.cmb_SettingFeedbackVolume, form.cmb_SettingComputerModel_PalNtsc}
                Dim values As Integer() = {4, 17, 2, 9, 1}
                For i As Integer = 0 To 4
                    ' Each index is in range for its list: for example, model 2 of 5 and video
                    ' system 1 of 2.
                    combos(i).SelectedIndex = values(i)
                Next
                Click(form.btn_WriteSettingsToEEPROM)
                For Each combo As ComboBox In combos
                    ' Every combo is zeroed before the read, so the assertion can pass only if
                    ' btn_Settings loads the values back from EEPROM.
                    combo.SelectedIndex = 0
                Next
                Click(form.btn_Settings)

                Assert.Equal(values, combos.Select(Function(combo) combo.SelectedIndex).ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub A_stored_setting_out_of_range_restores_the_defaults()
        Run(Sub()
                Dim form As frm_Main = Started()
                ' Only byte 2 is out of range: it holds 7, while the model indices run from 0 to
                ' 4. Byte 0 gets 1, a value the file mode list accepts.
                form.clsUSB.Write_Byte_To_EEPROM(0, 1)
                form.clsUSB.Write_Byte_To_EEPROM(2, 7)
                Click(form.btn_Settings)

                Assert.Equal({"Restore settings?"}, Shown.ToArray())
                Assert.Equal(0, form.cmb_SettingFileMode.SelectedIndex)
                ' Answering Yes to the restore question resets every setting, so the file mode
                ' goes back to 0 along with the model, even though byte 0 held a valid value.
                Assert.Equal(0, form.cmb_SettingComputerModel.SelectedIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub Added_PRG_is_listed_with_its_model_and_extracts_to_the_same_bytes()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The file has 150 data bytes after the two-byte load address $0801, so it is 152
                ' bytes long. Its last byte loads at $0801 + 149 = $0896, the end address the row
                ' shows.
                Dim file As String = Prg("game.prg", 150, 9)
                Dim extracted As String = IO.Path.Combine(IO.Path.GetTempPath(), "cassiopei-tests", "game-out.prg")
                ' With the model question on, answering OK while byt_CompmodelSuggestion is 2
                ' gives the file model 2, Commodore Plus4. Show-all is needed because the settings
                ' model is 0, and without it the file would not be listed.
                form.chk_RequestComputermodel.Checked = True
                form.chk_ShowFilesForAllComputermodels.Checked = True
                WindowsApplication1.My.MySettings.Default.byt_CompmodelSuggestion = 2
                Answer = DialogResult.OK
                ' The queued path is typed into the open dialog that the add button shows.
                Choose(form.OpenFileDialog, file)
                Click(form.btn_AddPlayFile)

                Dim row As ListViewItem = form.ListView.Items(0)
                Assert.Equal({"00", "1", "GAME.PRG", "02:userfile (.PRG)", "Commodore Plus4", "$0801", "$0896"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(7).Select(Function(item) item.Text).ToArray())
                row.Selected = True
                Choose(form.SaveFileDialog, extracted)
                ' Extraction writes the selected row to the SaveFileDialog path, and the byte
                ' comparison includes the two load-address bytes.
                Click(form.ExtractFileToolStripMenuItem)
                Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(extracted))

                ' 24507 bytes in 389 whole packets, with 44 bytes of overhead, end one byte short of 6 blocks.
                form.clsUSB.Send_user_File(Prg("long.prg", 24505, 0), 2)
                ' Send_user_File writes straight to the device, so the list needs a fresh
                ' directory read before the row can be found.
                Click(form.btn_Directory)
                row = form.ListView.Items.Cast(Of ListViewItem)().Single(Function(item) item.SubItems(2).Text = "LONG.PRG")
                Assert.Equal("6", row.SubItems(1).Text)

                ' The device is gone mid-extraction: a failure, and no made-up data in the file.
                Assert.False(Unplugged(form.clsUSB.HIDDUT, Function() form.Extract_File(row, extracted)))
                ' Unplugged clears Shown before running the job, so this is the only dialog raised
                ' by the failed extraction.
                Assert.Equal({"Problem during extraction of file"}, Shown.ToArray())
                ' 24507 is the full file size: 24505 data bytes plus the two-byte load address.
                Assert.True(New IO.FileInfo(extracted).Length < 24507)
            End Sub)
    End Sub

    <Fact>
    Public Sub Menu_file_is_stored_as_the_configuration_program()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The file is added with btn_AddMenuFile rather than the play-file button, so the
                ' same PRG shape is stored under type 14.
                Choose(form.OpenFileDialog, Prg("menu.prg", 10, 0))
                Click(form.btn_AddMenuFile)

                Assert.Equal({"14:configprogram (.PRG)"}, Column(form, 3))
            End Sub)
    End Sub

    <Fact>
    Public Sub TAP_added_plain_and_compressed_is_listed_with_its_real_size()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                Dim file As String = Tap("long.tap", "C64-TAPE-RAW", 5000)
                ' The same file is added twice, once plain and then again after compression is
                ' switched on.
                form.Add_File(file, False)
                form.chk_CompressTapFiles.Checked = True
                form.Add_File(file, False)

                Assert.Equal({"04:tapefile (.TAP)", "04:tape compressed(.TAP)"}, Column(form, 3))
                ' Both rows list 5004, which is the header length of 5000 plus 4, whether or not
                ' the file was compressed.
                Assert.Equal({"5004", "5004"}, Column(form, 7))
                ' The plain copy's 5020 bytes are more than one 4096-byte block, so it takes 2
                ' blocks; the compressed copy fits in 1.
                Assert.Equal({"2", "1"}, Column(form, 1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Data_files_are_listed_by_type_and_a_SYS_file_replaces_the_flash()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' Add_Data_File picks the type from the extension: the VOC file has a PRG's
                ' content, but its .voc name decides its type.
                For Each file As String In {Prg("words.voc", 10, 0), Temp_File("sound.wav", {5, 0, 7}), Temp_File("table.dat", {1, 2, 3})}
                    form.Add_Data_File(file)
                Next
                Assert.Equal({"03:vocabululary (.VOC)", "05:audiofile (.WAV)", "06:datafile (.DAT)"}, Column(form, 3))
                ' Only the DAT row shows a size, its 3 bytes; the VOC and WAV rows show a dash.
                Assert.Equal({"-", "-", "3"}, Column(form, 7))

                ' A .sys file is not added beside the others. After the erase question is answered
                ' Yes, the list is empty and the flash holds the system file from address 0.
                form.Add_Data_File(Temp_File("speech.sys", System.Text.Encoding.ASCII.GetBytes("SYSTEM")))
                Assert.Equal({"Erase flash chip and add system file"}, Shown.ToArray())
                Assert.Empty(form.ListView.Items)
                ' Read_Flash returns a hex dump, in which the six bytes of SYSTEM are followed by
                ' 00.
                Assert.StartsWith("000000: 53 59 53 54 45 4D 00", form.Read_Flash(0, 32))
            End Sub)
    End Sub

    <Fact>
    Public Sub Add_refuses_a_file_larger_than_the_free_space_and_an_unknown_type()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                ' The file is 8388609 bytes, one more than the whole flash of 2048 blocks of 4096
                ' bytes, so the add fails and no row is made.
                form.Add_File(Temp_File("huge.prg", New Byte(8388608) {}), False)
                ' An unknown extension, on either add path, shows a dialog with an empty caption;
                ' this gives the two empty strings below.
                form.Add_File(Temp_File("notes.txt", New Byte(9) {}), False)
                form.Add_Data_File(Temp_File("notes.xyz", New Byte(9) {}))

                Assert.Equal({"File transfer failed", "", ""}, Shown.ToArray())
                Assert.Empty(form.ListView.Items)
            End Sub)
    End Sub

    <Fact>
    Public Sub Delete_removes_only_the_selected_files_and_erase_removes_all()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                For Each name As String In {"a.prg", "b.prg", "c.prg"}
                    ' Each file is sent straight to the device as type 2 with model 0, the model
                    ' Empty_Flash stored in the settings.
                    form.clsUSB.Send_user_File(Prg(name, 10, 0), 2)
                Next
                Click(form.btn_Directory)
                form.ListView.Items(0).Selected = True
                ' The first and third rows are selected, so both must be deleted while the middle
                ' one stays.
                form.ListView.Items(2).Selected = True
                Assert.True(form.btn_DeleteFile.Enabled)
                Click(form.btn_DeleteFile)
                Assert.Equal({"B.PRG"}, Column(form, 2))

                Click(form.btn_EraseAllFlash)
                Assert.Empty(form.ListView.Items)
                ' After the erase, all 2048 blocks are free again.
                Assert.StartsWith("0 files found, free space = 2048 blocks", form.txt_Status.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub Use_this_file_sets_mode_and_index()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                For Each name As String In {"a.tap", "b.tap"}
                    form.clsUSB.Send_TAP_File(Tap(name, "C64-TAPE-RAW", 50), 4, False)
                Next
                Click(form.btn_Directory)
                form.ListView.Items(1).Selected = True
                ' Use this file takes the selected row. The file mode goes to index 3 for a
                ' tapefile, the index goes to the row's position 1, and EEPROM byte 1 receives
                ' that index too.
                Click(form.UseThisFileToolStripMenuItem)

                Assert.Equal(3, form.cmb_SettingFileMode.SelectedIndex)
                Assert.Equal(1, form.cmb_SettingFileIndex.SelectedIndex)
                Assert.Equal(1, form.clsUSB.Read_Byte_From_EEPROM(1))
            End Sub)
    End Sub

    ''' <summary>
    ''' An image of block 0 left erased and the header of block 1 zeroed, which no chain reaches.
    ''' </summary>
    Private Shared Function Orphan_Image() As String
        ' 58 * 71 = 4118 bytes. The first 4096 are set to &HFF, an erased block 0, and the last 22
        ' stay zero, which places them at &H1000, the start of block 1.
        Dim image(58 * 71 - 1) As Byte
        For i As Integer = 0 To 4095
            image(i) = &HFF
        Next
        Return Temp_File("orphan.bin", image)
    End Function

    <Fact>
    Public Sub Restored_image_is_read_back_and_saved_whole_by_backup()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                Dim image As Byte() = IO.File.ReadAllBytes(Orphan_Image())
                ' The text is placed at &H20 inside the erased block, so the dump below has known
                ' bytes to show.
                System.Text.Encoding.ASCII.GetBytes("Cassiopei").CopyTo(image, &H20)
                Dim restored As String = Temp_File("restored.bin", image)
                Dim backup As String = IO.Path.Combine(IO.Path.GetTempPath(), "cassiopei-tests", "backup.bin")
                Choose(form.OpenFileDialog, restored)
                ' Restore writes the image from address 0 over the flash that Empty_Flash erased.
                Click(form.btn_RestoreFlashFilesystem)

                form.nud_FlashAddress.Value = &H20
                ' The dump shows 16 lines of 16 bytes, starting from nud_FlashAddress. The bytes
                ' after the text are still &HFF from the erased block.
                Click(form.btn_ReadFlash)
                Assert.StartsWith("000020: 43 61 73 73 69 6F 70 65 69 FF FF FF FF FF FF FF   Cassiopei.......", form.txt_Flash.Text)
                Assert.Equal(16, form.txt_Flash.Lines.Count(Function(line) line <> ""))

                Choose(form.SaveFileDialog, backup)
                Click(form.btn_BackupFlashFilesystem)
                Dim saved As Byte() = IO.File.ReadAllBytes(backup)
                ' The backup covers the whole flash, 2048 blocks of 4096 bytes, and not only the
                ' part that restore wrote.
                Assert.Equal(2048 * 4096, saved.Length)
                Assert.Equal(image, saved.Take(image.Length).ToArray())
                ' Everything past the image is still erased, because Empty_Flash cleared the chip
                ' before the restore.
                Assert.True(saved.Skip(image.Length).All(Function(b) b = &HFF))
            End Sub)
    End Sub

    <Fact>
    Public Sub Check_erases_an_orphaned_block_after_yes()
        Run(Sub()
                Dim form As frm_Main = Empty_Flash()
                form.Restore_Flash(Orphan_Image())
                ' The only dialog, Scan results, is answered with the default Yes, and that answer
                ' leads to the orphaned block being erased.
                Click(form.btn_CheckFilesystem)

                Assert.Equal({"Scan results"}, Shown.ToArray())
                ' The zeros that Orphan_Image put at &H1000 are gone, so block 1 has been erased.
                Assert.StartsWith("001000: FF FF FF FF", form.Read_Flash(&H1000, 32))
            End Sub)
    End Sub

    <Fact>
    Public Sub Virtual_PRG_and_TAP_are_sent_whole_and_need_a_selection()
        Run(Sub()
                Dim form As frm_Main = Started()
                form.txt_VirtualPrgFile.Text = ""
                ' With the text boxes empty there is no file to send, so each send shows the same
                ' warning and sends nothing.
                Click(form.btn_SendVirtual_PRG_File)
                form.txt_VirtualTapFile.Text = ""
                Click(form.btn_SendVirtual_TAP_File)
                Assert.Equal({"No file selected", "No file selected"}, Shown.ToArray())

                Dim prgfile As String = Prg("direct.prg", 300, 1)
                Choose(form.OpenFileDialog, prgfile)
                Click(form.btn_SelectVirtual_PRG_File)
                ' Picking a PRG stores its path in the user settings.
                Assert.Equal(prgfile, WindowsApplication1.My.MySettings.Default.str_UsedDirectLoadFile)
                Click(form.btn_SendVirtual_PRG_File)
                ' Sending the PRG adds no further dialog to the two warnings.
                Assert.Equal(2, Shown.Count)

                Dim tapfile As String = Tap("direct.tap", "C64-TAPE-RAW", 1000)
                Choose(form.OpenFileDialog, tapfile)
                Click(form.btn_SelectVirtual_TAP_File)
                Assert.Equal(tapfile, WindowsApplication1.My.MySettings.Default.str_UsedDirectLoadTapFile)
                Click(form.btn_SendVirtual_TAP_File)
                ' The test waits until the TAP send button is enabled again before reading the
                ' status.
                Pump(Function() form.btn_SendVirtual_TAP_File.Enabled)
                ' The sent count matches the total, so all 1004 counted bytes went out.
                Assert.Equal("1004 / 1004", form.txt_TAP_status.Text)
                Assert.Equal("TAP file info", Shown.Last())
            End Sub)
    End Sub

    <Fact>
    Public Sub TAP_with_a_wrong_magic_word_or_an_unknown_version_is_refused()
        Run(Sub()
                Dim form As frm_Main = Started()
                ' Init_TAP_file shows its info dialog before refusing. Each refused file therefore
                ' gives two dialogs, as the last assertion lists.
                Assert.False(form.clsTAP.Init_TAP_file(Tap("bad.tap", "C64-TAPE-BAD", 10), False))
                Dim version5 As String = Tap("v5.tap", "C64-TAPE-RAW", 10)
                Dim data As Byte() = IO.File.ReadAllBytes(version5)
                data(12) = 5
                IO.File.WriteAllBytes(version5, data)
                Assert.False(form.clsTAP.Init_TAP_file(version5, False))
                Assert.Equal({"TAP file info", "TAP not supported", "TAP file info", "TAP not supported"}, Shown.ToArray())
            End Sub)
    End Sub

    <Fact>
    Public Sub TAP_control_moves_plays_and_shows_the_position()
        Run(Sub()
                Dim form As frm_Main = Started()
                ' The position is set to 0 first, so the forward clicks below are measured from
                ' the start.
                form.clsUSB.TAPposition(0)
                Click(form.btn_TAPForward)
                Click(form.btn_TAPForward_2)
                Click(form.btn_TAPStatus)
                ' After the two forward clicks, the position reads 160000 in both the status and
                ' the counter.
                Assert.Equal("160000", form.txt_TAP_status.Text)
                Assert.Equal("160000", form.txt_Counter.Text)

                Click(form.btn_TAPRewind)
                Click(form.btn_TAPRewind_2)
                ' The two rewinds bring the track bar back to 0 from 160000.
                Assert.Equal(0, form.trk_TAPfile.Value)

                Dim picture As Drawing.Image = form.pbx_TapeAnimation.Image
                Click(form.btn_TAPPlay_2)
                ' Play starts the tape animation, so the picture box changes its image within the
                ' pump's 10 seconds.
                Pump(Function() form.pbx_TapeAnimation.Image IsNot picture)
                Click(form.btn_TAPEject)
                Assert.False(form.Timer_TAPanim.Enabled)
                ' None of the tape buttons raises a dialog.
                Assert.Empty(Shown)
            End Sub)
    End Sub

End Class

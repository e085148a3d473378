' Drives a single USB HID device found by vendor and product ID, exchanging fixed-size reports
' through the shared DataToDevice and DataFromDevice buffers. Initialize must run first: it opens
' the first matching device, or sets an error flag that makes every later send and receive return
' False at once. Each command method puts 0 in byte 0 and a command code in byte 1, calls
' SendDataToDevice and then GetDataFromDevice, and accepts the reply only when DataFromDevice(1)
' holds the same code. On top of that exchange the class reads flash and EEPROM, lists, extracts
' and deletes files in the device's store, and uploads files in 63-byte packages. Progress is
' shown on frm_Main.ProgressBar1 and failures in message boxes.
#Region "imports"

#End Region 'imports

Public Class cls_USB_CPIO

#Region "variables and constants"

    ''' <summary>
    ''' Initialize fills this with every device matching VID and PID; only entry 0 is ever used.
    ''' </summary>
    Private HidDeviceList() As HIDLibrary.HidDevice
    ''' <summary>
    ''' Only Initialize assigns this device. SendDataToDevice and GetDataFromDevice test
    ''' USB_IO_error before touching it, and Initialize sets that flag on both of its failure paths.
    ''' </summary>
    Public WithEvents HIDDUT As HIDLibrary.HidDevice
    ''' <summary>
    ''' Set by Initialize when no device is found or when an exception occurs, and never cleared
    ''' anywhere in this class. After one failure, all USB traffic stays disabled for the life of
    ''' this instance.
    ''' </summary>
    Dim USB_IO_error As Boolean = False

    ' the data to/from the device
    Public DataToDevice(0 To 65) As Byte
    ''' <summary>
    ''' Both buffers are 66 bytes (indices 0 to 65) and every command shares them. A command sets
    ''' only the positions it uses, so all other positions keep the values left by earlier commands.
    ''' GetDataFromDevice fills indices 0 to 64 only.
    ''' </summary>
    Public DataFromDevice(0 To 65) As Byte

    ' USB variables
    Const VID As Int32 = 1240
    ''' <summary>
    ''' Initialize enumerates only HID devices with exactly this vendor and product ID pair.
    ''' </summary>
    Const PID As Int32 = 2

#End Region 'variables and constants

#Region "Initialize"

    ''' <summary>
    ''' Opens the first enumerated device if it is not already open and returns True. With no match
    ''' it sets USB_IO_error, shows a help box and returns False. Any exception from enumeration or
    ''' Open is shown through DisplayException, sets the flag and is rethrown, so the caller gets
    ''' the exception instead of a return value.
    ''' </summary>
    Function Initialize() As Boolean
        Initialize = True

        Try
            HidDeviceList = HIDLibrary.HidDevices.Enumerate(VID, PID)

            If HidDeviceList.Length > 0 Then
                ' With several matching devices connected, index 0 is taken, so the enumeration
                ' order decides which one is used.
                HIDDUT = HidDeviceList(0)
                If Not HIDDUT.IsOpen Then HIDDUT.Open()
            Else
                USB_IO_error = True
                Initialize = False
                MessageBox.Show("Solve problem then restart program, untill then all USB-IO related action are disabled." + vbNewLine + vbNewLine +
                                "Possible causes/sollutions for this problem: " + vbNewLine + vbTab +
                                "- check if the USB-IO device is connected to the computer" + vbNewLine + vbTab +
                                "- check if the USB cable is inserted properly" + vbNewLine + vbTab +
                                "- check if the USB-IO device is powered", "The device could not be detected", MessageBoxButtons.OK)
            End If

        Catch ex As Exception
            DisplayException("USB-IO", ex)
            USB_IO_error = True
            Initialize = True
            ' Throw without an argument rethrows the original exception with its stack trace,
            ' after the message box has already been shown.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Writes the whole DataToDevice array as one report. It returns False without writing when the
    ''' error flag is set or the device is closed. Exceptions are shown and rethrown, so a caller
    ''' that tests this call inside an If never reaches its own failure message in that case.
    ''' </summary>
    Public Function SendDataToDevice() As Boolean
        If USB_IO_error Then Return (False)

        Try
            If HIDDUT.IsOpen Then
                HIDDUT.Write(DataToDevice)
                SendDataToDevice = True
            Else
                SendDataToDevice = False
            End If
        Catch ex As Exception
            DisplayException("USB-IO", ex)
            SendDataToDevice = False
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Waits for one incoming report, passing 250 milliseconds to Read as the timeout, and copies
    ''' its first 65 bytes into DataFromDevice; index 65 is never written. It returns False without
    ''' reading when the flag is set or the device is closed.
    ''' </summary>
    Public Function GetDataFromDevice() As Boolean
        If USB_IO_error Then Return (False)

        Try
            If HIDDUT.IsOpen Then
                Dim buffer = HIDDUT.Read(250)
                ' buffer.Data is indexed directly, so a report shorter than 65 bytes throws
                ' IndexOutOfRangeException. The Catch below then shows that exception and rethrows
                ' it.
                For ix = 0 To 64
                    DataFromDevice(ix) = buffer.Data(ix)
                Next

                GetDataFromDevice = True
            Else
                GetDataFromDevice = False
            End If
        Catch ex As Exception
            DisplayException("USB-IO", ex)
            GetDataFromDevice = False
            Throw
        End Try
    End Function

#End Region 'Initialize

#Region "commands to the embedded device"

    ''' <summary>
    ''' Sends a bare command code with no parameters and returns only whether the write happened. No
    ''' reply is read here.
    ''' </summary>
    Function SendCommand(ByVal command As Byte) As Boolean
        DataToDevice(0) = 0
        DataToDevice(1) = command
        Return (SendDataToDevice())
    End Function

    ''' <summary>
    ''' Requests 32 bytes of flash with command 65, starting at the 24-bit address adr2:adr1:adr0.
    ''' It formats them as two dump lines of 16 bytes: a six-digit hex address, the bytes in hex,
    ''' two spaces, then their ASCII_table renderings. A failed or mismatched reply gives two error
    ''' lines at the same addresses instead, so the result always has two lines ending in CR LF.
    ''' </summary>
    Function Read_32Bytes_From_Flash(ByVal adr2 As Byte, ByVal adr1 As Byte, ByVal adr0 As Byte) As String
        Dim line1_string As String
        Dim line2_string As String
        Dim total_string As String
        total_string = ""

        'make first data package as data and then send a command that request for data stored in the flash
        'prepare the data
        DataToDevice(0) = 0
        DataToDevice(1) = 65
        ' The address bytes go most significant first, in DataToDevice(2) to (4).
        DataToDevice(2) = adr2
        DataToDevice(3) = adr1
        DataToDevice(4) = adr0
        'send data there and request for data from PC
        SendDataToDevice()

        'convert the starting_address
        Dim address_no_ul As UInt64 = CULng(adr2 * 256 * 256 + adr1 * 256 + adr0)

        'display data from the device into the view data window
        ' and display data into the total_string string for the address- and HEX-view
        'first convert the data into a string that can be displayed in a Litlebox
        If GetDataFromDevice() And DataFromDevice(1) = 65 Then
            ' Example: adr2 = 1, adr1 = 2 and adr0 = 0 give 1*65536 + 2*256 + 0 = 66048. This
            ' prints as 010200 on the first line and, after adding 16, as 010210 on the second.
            ' The result of the send above is ignored; success rests only on the read and on byte
            ' 1 echoing 65.
            line1_string = address_no_ul.ToString("X6") & ": "
            line2_string = ""
            For ix = 0 To 15
                ' Reply data starts at index 2, after bytes 0 and 1, so flash bytes 0 to 31 sit at
                ' DataFromDevice(2) to (33).
                Dim DataFromDevice_ix As Int32 = ix + 2
                line1_string = line1_string & DataFromDevice(DataFromDevice_ix).ToString("X2") & " "
                line2_string = line2_string & ASCII_table(DataFromDevice(DataFromDevice_ix))
            Next
            total_string = total_string & line1_string & "  " & line2_string & vbCrLf
            address_no_ul = address_no_ul + 16
            line1_string = address_no_ul.ToString("X6") & ": "
            line2_string = ""
            For ix = 16 To 31
                Dim DataFromDevice_ix As Int32 = ix + 2
                line1_string = line1_string & DataFromDevice(DataFromDevice_ix).ToString("X2") & " "
                line2_string = line2_string & ASCII_table(DataFromDevice(DataFromDevice_ix))
            Next
            total_string = total_string & line1_string & "  " & line2_string & vbCrLf
        Else
            ' The error path repeats the address arithmetic, so the caller still gets two lines
            ' labelled with the requested addresses.
            total_string = address_no_ul.ToString("X6") & ": --  error reading data --" & vbCrLf
            address_no_ul = address_no_ul + 16
            total_string = total_string & address_no_ul.ToString("X6") & ": --  error reading data --" & vbCrLf
        End If
        Return (total_string)
    End Function

    ''' <summary>
    ''' Reads one EEPROM byte with command 97: the address goes in byte 2 and the value comes back
    ''' in reply byte 2. On failure a message box is shown and 0 is returned, the same value a
    ''' stored zero gives, so the return value alone does not tell the two apart.
    ''' </summary>
    Function Read_Byte_From_EEPROM(ByVal adr As Byte) As Byte
        'this function read a single byte from EEPROM and return its value
        'prepare the data
        DataToDevice(0) = 0
        DataToDevice(1) = 97
        DataToDevice(2) = adr
        'send data there and request for data from PC
        SendDataToDevice()

        If GetDataFromDevice() And DataFromDevice(1) = 97 Then
            Read_Byte_From_EEPROM = DataFromDevice(2)
        Else
            MessageBox.Show("Problem reading EEPROM data", "Problem during EEPROM read", MessageBoxButtons.OK)
            Read_Byte_From_EEPROM = 0
        End If
    End Function

    ''' <summary>
    ''' Command 98 carries the address in byte 2 and the value in byte 3. Success is judged only by
    ''' the reply echoing 98; the value is not read back.
    ''' </summary>
    Function Write_Byte_To_EEPROM(ByVal adr As Byte, ByVal data As Byte) As Byte
        'this function writes a single byte to EEPROM and returns 255 on success, 0 on failure
        'prepare the data
        DataToDevice(0) = 0
        DataToDevice(1) = 98
        DataToDevice(2) = adr
        DataToDevice(3) = data
        'send data there and request for data from PC
        SendDataToDevice()

        If GetDataFromDevice() And DataFromDevice(1) = 98 Then
            Debug.Print("Write byte to EEPROM succesfull")
            Return (255)
        Else
            Debug.Print("Write byte to EEPROM failed at address:" + adr.ToString("X2"))
            Return (0)
        End If
    End Function

    ''' <summary>
    ''' The block count comes back little-endian in reply bytes 2 and 3. For example, 0x10 and 0x02
    ''' give 16 + 2*256 = 528. On failure a message box is shown and 0 is returned, the same value
    ''' as no space left.
    ''' </summary>
    Function Read_RemainingSpace() As UInt32
        ' this function returns the number of remaining 4096-byte blocks in the depository
        DataToDevice(0) = 0
        DataToDevice(1) = 5
        ' VB's And evaluates every operand, so GetDataFromDevice runs even when the send returned
        ' False. The echo test on DataFromDevice(1) then decides the outcome.
        If (SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 5) Then
            Return (CType(DataFromDevice(2) + DataFromDevice(3) * 256, UInt32))
        Else
            MessageBox.Show("Problem reading file info (required for directory information)", "Problem during reading of file info", MessageBoxButtons.OK)
            Return (0)
        End If
    End Function

    Function Read_FileInfo(ByVal search_mode As Byte, ByVal search_type As Byte) As String
        ' if the search_mode equals 0 then the directory pointer is reset to its initial position and the
        ' read process will start at the first file available in the depository
        ' else the last location of the directory pointer will be used start reading, this mode is generally
        ' used to obtain a list of files in the depository one by one

        'the search_type can be
        '   0 = everything
        '   1 = .sys files
        '   2 = .prg files
        '   3 = .vocabulary files
        '   4 = .tap files
        '   5 = .wav files
        '   6 = data files
        '  16 = config program files
        '  32 = setting files

        DataToDevice(0) = 0
        ' Command 81 takes the mode in byte 2 and the type filter in byte 3. When reply byte 2 is
        ' 1, the reply carries a 32-character name in bytes 3 to 34, a three-byte size, six date
        ' and time bytes, and, for program files, end and start addresses.
        DataToDevice(1) = 81
        DataToDevice(2) = search_mode
        DataToDevice(3) = search_type

        ' The result stays an empty string when no more files are available and when the exchange
        ' fails (after a message box). Extract_file and Delete_file treat an empty string as the
        ' end of a type's list.
        Dim overall_string As String
        overall_string = ""

        If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 81 Then
            'the DataFromDevice(2) location holds the "still_files_avail" flag, if = 0 means no more files available
            If DataFromDevice(2) = 1 Then
                ' Exactly 32 name bytes are converted, however long the stored name is.
                For ix = 0 To 31
                    overall_string = overall_string & ASCII_table(DataFromDevice(ix + 3))
                Next
                Dim filesize As Int32
                ' The size is a big-endian byte count in bytes 35 to 37, divided by 4092 and
                ' rounded by CInt to a block count. For example, 0x00 0x2F 0xF4 is 12276 bytes,
                ' which gives 3. The upload methods below store a multiple of 4092 in these same
                ' three bytes.
                filesize = CInt((DataFromDevice(35) * 65536 + DataFromDevice(36) * 256 + DataFromDevice(37)) / 4092)


                Dim century As Byte = DataFromDevice(38)
                Dim year As Byte = DataFromDevice(39)
                Dim month As Byte = DataFromDevice(40)
                Dim day As Byte = DataFromDevice(41)
                Dim hour As Byte = DataFromDevice(42)
                Dim minute As Byte = DataFromDevice(43)

                ' Century and year are each printed with two digits and joined, then month and
                ' day, giving a four-digit-year, dash-separated date. The upload methods store the
                ' same six fields from Date.Now in this order.
                Dim date_string As String = century.ToString("D2") & year.ToString("D2") & "-" & month.ToString("D2") & "-" & day.ToString("D2")
                Dim time_string As String = hour.ToString("D2") & ":" & minute.ToString("D2")

                ' The layout is chosen by the requested search_type, not by anything in the reply.
                ' With search_type 0, or any value not listed here, only the bare 32-character
                ' name is returned.
                Select Case search_type
                    Case 1
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   systemf. (.SYS)   " & date_string & "   " & time_string
                    Case 32
                        ' Setting files show no addresses and no date; dashes fill those columns.
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   settingf.(.EEP)   ----------   -----"

                    Case 16
                        Dim endadr As Int32
                        ' Program addresses are little-endian 16-bit values: the end in bytes 47
                        ' and 48, the start in 49 and 50, the same slots Send_user_File fills. For
                        ' example, start bytes 0x01 0x08 print as $0801.
                        endadr = (DataFromDevice(47) + DataFromDevice(48) * 256)
                        Dim startadr As Int32
                        startadr = (DataFromDevice(49) + DataFromDevice(50) * 256)

                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      $" & startadr.ToString("X4") & "-$" & endadr.ToString("X4") & "   configprg(.PRG)   " & date_string & "   " & time_string

                    Case 2
                        ' Same decoding as the configprg case; only the type label differs.
                        Dim endadr As Int32
                        endadr = (DataFromDevice(47) + DataFromDevice(48) * 256)
                        Dim startadr As Int32
                        startadr = (DataFromDevice(49) + DataFromDevice(50) * 256)

                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      $" & startadr.ToString("X4") & "-$" & endadr.ToString("X4") & "   userfile (.PRG)   " & date_string & "   " & time_string

                    Case 4
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   tapefile (.TAP)   " & date_string & "   " & time_string

                    Case 3
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   vocabul. (.VOC)   " & date_string & "   " & time_string

                    Case 5
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   audiofile(.WAV)   " & date_string & "   " & time_string

                    Case 6
                        overall_string = filesize.ToString("D4") & " blocks   " & overall_string & "      -----------   datafile (.DAT)   " & date_string & "   " & time_string

                End Select

            End If
        Else
            MessageBox.Show("Problem reading file info (required for directory information)", "Problem during reading of file info", MessageBoxButtons.OK)
        End If

        Return (overall_string)
    End Function

    ''' <summary>
    ''' Finds the file whose Read_FileInfo line equals info_string exactly, then streams lastaddress
    ''' minus firstaddress bytes from the device into name_string, preceded by two bytes of
    ''' firstaddress. It returns True when the file was found and the copy ended, and False when no
    ''' line matched or a data reply came back wrong.
    ''' </summary>
    Function Extract_file(ByVal info_string As String, ByVal name_string As String, ByVal firstaddress As UInt32, ByVal lastaddress As UInt32) As Boolean
        'this function extracts file from the file arrangement to an undefined device
        'the devices should also store the details of the file as info.
        Dim file_found As Boolean = False
        ' Types are tried from 1 up to 16, one full directory walk per type. Type 32 (setting
        ' files) is never reached, and types 7 to 15 produce bare names from Read_FileInfo.
        Dim search_type As Byte = 1

        Do
            ' Mode 0 restarts the device's directory pointer for each type; after the first call,
            ' mode 1 continues from where the walk stopped.
            Dim search_mode As Byte = 0
            Dim counter As Integer = 0
            Dim current_info As String
            Do
                current_info = Read_FileInfo(search_mode, search_type)
                search_mode = 1
                ' A match must equal the whole formatted line, including size, addresses, date,
                ' time and type label, so info_string has to be a line produced by Read_FileInfo.
                If current_info = "" Then Exit Do
                If current_info = info_string Then
                    file_found = True
                    Exit Do
                End If
                ' At most 256 entries are read per type, with counter running from 0 to 255.
                counter = counter + 1
            Loop Until counter > 255
            If file_found = True Then Exit Do
            search_type += 1
        Loop Until search_type > &H10

        ' so if the file has been found then the data can be extracted from the flash memory array
        ' the total amount of event will be firstaddress-lastaddress
        ' the data is written to the output file


        If file_found = True Then
            ' The progress bar counts one step per byte written. lastaddress must not be below
            ' firstaddress, because the UInt32 difference cannot go negative.
            frm_Main.ProgressBar1.Value = 0
            frm_Main.ProgressBar1.Maximum = CInt(lastaddress - firstaddress)

            'start at the first address of the file
            Dim address_no_ul As UInt32 = firstaddress

            ' create the output file; Using closes it also when a USB call throws
            Using outfile As New System.IO.FileStream(name_string, System.IO.FileMode.Create)
                ' write the two low bytes of the start address in front of the data
                Dim ByteArray() As Byte = BitConverter.GetBytes(firstaddress)
                ' BitConverter uses the machine's byte order, which is little-endian on Windows.
                ' The file therefore starts with the low byte and then the high byte, the two-byte
                ' load address that Send_user_File reads back.
                outfile.WriteByte(ByteArray(0))
                outfile.WriteByte(ByteArray(1))

                While address_no_ul < lastaddress
                    'get the data from the spi rom
                    DataToDevice(0) = 0
                    ' Command 83 carries no address or file id. The only selection made beforehand
                    ' is the directory walk that stopped on the matching entry. Each reply
                    ' supplies 63 data bytes in DataFromDevice(2) to (64).
                    DataToDevice(1) = 83
                    If Not (SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 83) Then
                        Debug.Print("1=" + DataFromDevice(1).ToString("X2"))
                        MessageBox.Show("File extraction has not received the expected response of the slave device", "Problem during extraction of file", MessageBoxButtons.OK)
                        ' On a bad reply, the partly written output file stays on disk and False
                        ' is returned.
                        outfile.Close()
                        Return (False)
                    End If

                    For ix = 0 To 62

                        ' The copy stops mid-package once the requested count is reached. For
                        ' 0x0801 to 0x0900 (255 bytes), four full replies give 252 bytes and the
                        ' fifth contributes 3 before this Return. When the count is an exact
                        ' multiple of 63, the While test ends the loop instead and the method
                        ' returns file_found, which is also True.
                        If address_no_ul = lastaddress Then
                            outfile.Close()
                            Return (True)
                        End If

                        outfile.WriteByte(DataFromDevice(2 + ix))
                        address_no_ul = address_no_ul + 1
                        frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                    Next

                    ' DoEvents lets the form repaint and handle input between packages.
                    Application.DoEvents()
                End While

                ' close the output file
                outfile.Close()
            End Using
        End If

        Extract_file = file_found
    End Function

    ''' <summary>
    ''' Finds the file the same way Extract_file does, then sends command 82. Returns True when the
    ''' line was found and the device confirmed the delete.
    ''' </summary>
    Function Delete_file(ByVal info_string As String) As Boolean
        'this function deletes file in the file arrangement from an undefined device

        'declare parameters
        Dim file_found As Boolean = False
        ' Same walk as Extract_file: mode 0 restarts the directory pointer for each type, types
        ' run from 1 to 16, and at most 256 entries are read per type.
        Dim search_type As Byte = 1

        'loop through the different types until the file is found
        Do
            Dim search_mode As Byte = 0
            'loop to a maximum of 255 files of a given type
            Dim counter As Integer = 0
            'current_info will hold the info of the current file. It will hold "" if the search_mode is 1 and there are no more files
            Dim current_info As String
            Do
                current_info = Read_FileInfo(search_mode, search_type)
                search_mode = 1
                If current_info = "" Then Exit Do
                If current_info = info_string Then
                    file_found = True
                    Exit Do
                End If
                counter = counter + 1
            Loop Until counter > 255
            If file_found = True Then Exit Do
            search_type += 1
        Loop Until search_type > &H10

        If file_found = True Then
            'send current request to the device and wait for its completion
            DataToDevice(0) = 0
            ' Command 82 names no file; which entry the device removes follows from the walk that
            ' just stopped on the match. A wrong echo turns the result into False even though the
            ' file was found.
            DataToDevice(1) = 82
            If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 82 Then
                Debug.Print("Delete succesfull")
            Else
                MessageBox.Show("Delete has not received the expected response of the slave device", "Problem during deleting of file", MessageBoxButtons.OK)
                file_found = False
            End If
        End If

        Delete_file = file_found
    End Function

    ''' <summary>
    ''' Uploads a program file whose first two bytes are its little-endian load address. An info
    ''' package (command 32) goes first, then the remaining bytes follow in 63-byte data packages
    ''' (command 33). Every step must get its command code echoed back; on the first failure a
    ''' message box is shown and the method returns.
    ''' </summary>
    Sub Send_user_File(ByVal filepath As String, ByVal filetype As Byte)
        Dim actual_time As DateTime = Date.Now
        ' Only the file-name part of the path is stored, upper-cased. In the info package it is
        ' cut or space-padded to 32 characters.
        Dim entry_filename As String = IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = " & entry_filename & "   filepath=" & filepath)

        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)
            Dim filesize As UInt32 = CUInt(input.Length)
            frm_Main.ProgressBar1.Maximum = CInt(filesize)

            input.Position = 0

            Using Reader As New System.IO.BinaryReader(input)
                ' convert the two bytes from file into an address corresponding with the start of the real content
                Dim lowadr As Byte = Reader.ReadByte()
                Dim highadr As Byte = Reader.ReadByte()

                ' Example: a 100-byte file starting 0x01 0x08 gives startadr 0x0801 = 2049 and
                ' endadr 2049 + 100 - 2 = 2147. The 98 content bytes cover 2049 to 2146, so endadr
                ' is one past the last byte.
                Dim startadr_64k As UInt32 = highadr * 256 + lowadr
                Dim endadr_64k As UInt32 = CUInt(startadr_64k + filesize - 2)

                Dim number_of_packets As UInt32
                Dim extra_padding As UInt32

                ' For 98 content bytes, 98 Mod 63 = 35, so 98 \ 63 + 1 = 2 packages. extra_padding
                ' is then 2*63 - 98 = 28 zero bytes in the last package.
                If ((endadr_64k - startadr_64k) Mod 63) = 0 Then
                    number_of_packets = CUInt((endadr_64k - startadr_64k) \ 63)
                Else
                    number_of_packets = CUInt((endadr_64k - startadr_64k) \ 63 + 1)
                End If
                Debug.Print("Transmitting the file using " & number_of_packets & " packages of " & 63 & " bytes each")

                extra_padding = CUInt(number_of_packets * 63 - (endadr_64k - startadr_64k))
                Debug.Print("number of extra bytes added to the file (extra_padding bytes) are " & extra_padding)

                'send the file info package
                DataToDevice(0) = 0
                DataToDevice(1) = 32
                DataToDevice(2) = filetype
                Dim a As Byte

                For a = 0 To 31
                    If a < entry_filename.Length Then
                        ' AscW of a character above 255 cannot convert to Byte and throws, so file
                        ' names must stay within that range.
                        DataToDevice(a + 3) = CType(AscW(entry_filename.Chars(a)), Byte)
                    Else
                        DataToDevice(a + 3) = 32
                    End If
                Next
                Dim filesize_in_blocks As Long
                ' The value is a byte count: content plus a 44-byte allowance plus padding,
                ' rounded up to a multiple of 4092. In the 100-byte example, 100 + 44 + 28 = 172
                ' rounds up to 4092, which Read_FileInfo later divides back to 1 block.
                If ((filesize + 44 + extra_padding) Mod 4092) = 0 Then
                    filesize_in_blocks = (filesize + 44 + extra_padding) \ 4092 * 4092
                Else
                    filesize_in_blocks = ((filesize + 44 + extra_padding) \ 4092 + 1) * 4092
                End If
                Dim ByteArray() As Byte = BitConverter.GetBytes(filesize_in_blocks)
                Debug.Print("The number of used blocks =" & filesize_in_blocks / 4092)
                ' The three low bytes of the little-endian Long go out most significant first,
                ' matching how Read_FileInfo decodes bytes 35 to 37.
                DataToDevice(35) = ByteArray(2)
                DataToDevice(36) = ByteArray(1)
                DataToDevice(37) = ByteArray(0)

                ' The upload time comes from Date.Now: century, two-digit year, month, day, hour
                ' and minute, one byte each, read back by Read_FileInfo in the same order.
                DataToDevice(38) = CType(actual_time.Year \ 100, Byte)
                DataToDevice(39) = CType(actual_time.Year Mod 100, Byte)
                DataToDevice(40) = CType(actual_time.Month, Byte)
                DataToDevice(41) = CType(actual_time.Day, Byte)
                DataToDevice(42) = CType(actual_time.Hour, Byte)
                DataToDevice(43) = CType(actual_time.Minute, Byte)

                ' Bytes 44 to 46 are 1 here. Send_TAP_File puts the TAP version in byte 44, while
                ' the WAV and DAT uploads put &H80 in bytes 44 to 50.
                DataToDevice(44) = 1
                DataToDevice(45) = 1
                DataToDevice(46) = 1
                ' End address and then start address, each little-endian, in the slots
                ' Read_FileInfo prints for program files.
                DataToDevice(47) = CType(endadr_64k Mod 256, Byte)
                DataToDevice(48) = CType(endadr_64k >> 8, Byte)
                DataToDevice(49) = CType(startadr_64k Mod 256, Byte)
                DataToDevice(50) = CType(startadr_64k >> 8, Byte)

                ' The empty Then branch means success just moves on; only failure is acted on.
                If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 32 Then
                Else
                    MessageBox.Show("Send_user_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If
                frm_Main.ProgressBar1.Value = 0

                ' address_no walks from startadr to endadr, so exactly endadr - startadr bytes are
                ' read, which is the content after the two-byte header.
                Dim address_no As Double = startadr_64k
                While address_no < endadr_64k
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 33
                    For ix = 0 To 62

                        ' Once the content runs out, the rest of the last package is filled with
                        ' zeros, the extra_padding counted above.
                        If address_no < endadr_64k Then
                            DataToDevice(2 + ix) = Reader.ReadByte()
                            address_no = address_no + 1
                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(2 + ix) = 0
                        End If
                    Next

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 33 Then
                    Else
                        MessageBox.Show("Send_user_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        Exit Sub
                    End If

                    Application.DoEvents()
                End While
            End Using
        End Using

        Debug.Print("Send_user_File has send file succesfully")
    End Sub

    ''' <summary>
    ''' Uploads a TAP file as file type 4. It parses a 16-byte header (12 bytes of magic text,
    ''' version, machine, video system and one unused byte), shows it in a message box and rejects
    ''' versions above 1. It then reads a four-byte little-endian data length and sends that many of
    ''' the following bytes in 63-byte packages, after a command 32 info package.
    ''' </summary>
    Sub Send_TAP_File(ByVal filepath As String)
        Dim actual_time As DateTime = Date.Now
        Dim entry_filename As String = IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = " & entry_filename & "   filepath=" & filepath)

        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)


            Using Reader As New System.IO.BinaryReader(input)
                '=read the header of the TAP file and extra info from the TAP file
                input.Position = 0
                ' The magic text is only displayed, not checked; any 12 bytes are accepted.
                Dim magic_word As String = ""
                For ix As Byte = 0 To 11
                    magic_word = magic_word & ASCII_table(Reader.ReadByte())
                Next
                Dim TAP_version As Byte = Reader.ReadByte()
                Dim TAP_computer As Byte = Reader.ReadByte()
                Dim TAP_video As Byte = Reader.ReadByte()
                Dim dummy As Byte = Reader.ReadByte()

                Dim TAP_version_string As String
                Select Case TAP_version
                    Case 0
                        TAP_version_string = "0"
                    Case 1
                        TAP_version_string = "1"
                    Case Else
                        TAP_version_string = "undefined"
                End Select

                Dim TAP_video_string As String
                Select Case TAP_video
                    Case 0
                        TAP_video_string = "PAL"
                    Case 1
                        TAP_video_string = "NTSC"
                    Case Else
                        TAP_video_string = "undefined"
                End Select

                Dim TAP_computer_string As String
                Select Case TAP_computer
                    Case 0
                        TAP_computer_string = "C64"
                    Case 1
                        TAP_computer_string = "VIC20"
                    Case 2
                        TAP_computer_string = "C16/Plus4"
                    Case Else
                        TAP_computer_string = "undefined"
                End Select

                MessageBox.Show("Magic word" & vbTab & ":" & magic_word & vbCrLf & "TAP File version" & vbTab & ":" & TAP_version_string & vbCrLf & "Machine      " & vbTab & ":" & TAP_computer_string & vbCrLf & "Video system " & vbTab & ":" & TAP_video_string, "TAP file info", MessageBoxButtons.OK)

                ' The refusal comes after the info box, so the user sees the header first. Nothing
                ' has been sent to the device at this point.
                If TAP_version > 1 Then
                    MessageBox.Show("Copy request denied !" & vbCrLf & "Contact me at maker@mail.example for further analysis of the file so I can attempt to implement it", "TAP not supported file info", MessageBoxButtons.OK)
                    Exit Sub
                End If

                ' The length is little-endian: bytes 0x10 0x27 0x00 0x00 give 16 + 39*256 = 10000.
                ' Any bytes in the file beyond this count are not sent.
                Dim filesize As UInt32 = CUInt(Reader.ReadByte() + (Reader.ReadByte() * 256) + (Reader.ReadByte() * 65536) + (Reader.ReadByte() * 16777216))
                Debug.Print("TAP file input filesize =" & filesize)
                frm_Main.ProgressBar1.Maximum = CInt(filesize)

                Dim number_of_packets As UInt32
                Dim extra_padding As UInt32

                ' For 10000 bytes, 10000 Mod 63 = 46, giving 159 packages and 159*63 - 10000 = 17
                ' padding bytes.
                If ((filesize) Mod 63) = 0 Then
                    number_of_packets = CUInt((filesize) \ 63)
                Else
                    number_of_packets = CUInt((filesize) \ 63 + 1)
                End If
                Debug.Print("Transmitting the file using " & number_of_packets & " packages of " & 63 & " bytes each")

                extra_padding = CUInt(number_of_packets * 63 - (filesize))
                Debug.Print("number of extra bytes added to the file (extra_padding bytes) are " & extra_padding)

                'send the file info package
                DataToDevice(0) = 0
                DataToDevice(1) = 32
                DataToDevice(2) = 4 ' filetype for tape
                Dim a As Byte

                For a = 0 To 31
                    If a < entry_filename.Length Then
                        DataToDevice(a + 3) = CType(AscW(entry_filename.Chars(a)), Byte)
                    Else
                        DataToDevice(a + 3) = 32
                    End If
                Next

                Dim filesize_in_blocks As Long
                ' For the same file, 10000 + 44 + 17 = 10061 is above 2*4092, so it rounds up to
                ' 3*4092 = 12276, sent as 0x00 0x2F 0xF4.
                If ((filesize + 44 + extra_padding) Mod 4092) = 0 Then
                    filesize_in_blocks = (filesize + 44 + extra_padding) \ 4092 * 4092
                Else
                    filesize_in_blocks = ((filesize + 44 + extra_padding) \ 4092 + 1) * 4092
                End If
                Dim ByteArray() As Byte = BitConverter.GetBytes(filesize_in_blocks)
                Debug.Print("The number of used blocks =" & filesize_in_blocks / 4092)
                DataToDevice(35) = ByteArray(2)
                DataToDevice(36) = ByteArray(1)
                DataToDevice(37) = ByteArray(0)

                DataToDevice(38) = CType(actual_time.Year \ 100, Byte)
                DataToDevice(39) = CType(actual_time.Year Mod 100, Byte)
                DataToDevice(40) = CType(actual_time.Month, Byte)
                DataToDevice(41) = CType(actual_time.Day, Byte)
                DataToDevice(42) = CType(actual_time.Hour, Byte)
                DataToDevice(43) = CType(actual_time.Minute, Byte)

                DataToDevice(44) = TAP_version ' TAP version
                DataToDevice(45) = 1
                DataToDevice(46) = 1
                DataToDevice(47) = 0 'slot of endadr_64k Mod 256
                DataToDevice(48) = 0 'slot of endadr_64k >> 8
                DataToDevice(49) = 0 'slot of startadr_64k Mod 256
                DataToDevice(50) = 0 'slot of startadr_64k >> 8

                If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 32 Then
                Else
                    MessageBox.Show("Send_TAP_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If
                frm_Main.ProgressBar1.Value = 0

                ' Counting starts at 0 because no load address precedes the data. The reader is
                ' already past the 20 header and length bytes.
                Dim address_no_ul As UInt32 = 0
                While address_no_ul < filesize
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 33
                    For ix = 0 To 62

                        If address_no_ul < filesize Then
                            DataToDevice(2 + ix) = Reader.ReadByte()
                            address_no_ul = address_no_ul + 1
                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(2 + ix) = 0
                        End If
                    Next

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 33 Then
                    Else
                        MessageBox.Show("Send_TAP_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    Application.DoEvents()
                End While
            End Using
        End Using

        Debug.Print("Send_TAP_File has send file succesfully")
    End Sub

    ''' <summary>
    ''' Uploads a whole file, header included, as type 5 without parsing it, using the same
    ''' info-plus-data sequence. Every data byte of 0 is sent as 1 and the final byte is forced to
    ''' 0, so within the file's own bytes only the last one is zero.
    ''' </summary>
    Sub Send_WAV_File(ByVal filepath As String)
        Dim actual_time As DateTime = Date.Now
        Dim entry_filename As String = IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = " & entry_filename & "   filepath=" & filepath)


        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)

            Dim filesize As UInt32 = CUInt(input.Length)
            frm_Main.ProgressBar1.Maximum = CInt(filesize)

            input.Position = 0

            Using Reader As New System.IO.BinaryReader(input)
                input.Position = 0
                Debug.Print("WAV file input filesize =" & filesize)
                frm_Main.ProgressBar1.Maximum = CInt(filesize)

                Dim number_of_packets As UInt32
                Dim extra_padding As UInt32

                If ((filesize) Mod 63) = 0 Then
                    number_of_packets = CUInt((filesize) \ 63)
                Else
                    number_of_packets = CUInt((filesize) \ 63 + 1)
                End If
                Debug.Print("Transmitting the file using " & number_of_packets & " packages of " & 63 & " bytes each")

                extra_padding = CUInt(number_of_packets * 63 - (filesize))
                Debug.Print("number of extra bytes added to the file (extra_padding bytes) are " & extra_padding)

                'send the file info package
                DataToDevice(0) = 0
                DataToDevice(1) = 32
                DataToDevice(2) = 5 ' filetype for audio
                Dim a As Byte

                For a = 0 To 31
                    If a < entry_filename.Length Then
                        DataToDevice(a + 3) = CType(AscW(entry_filename.Chars(a)), Byte)
                    Else
                        DataToDevice(a + 3) = 32
                    End If
                Next

                Dim filesize_in_blocks As Long
                If ((filesize + 44 + extra_padding) Mod 4092) = 0 Then
                    filesize_in_blocks = (filesize + 44 + extra_padding) \ 4092 * 4092
                Else
                    filesize_in_blocks = ((filesize + 44 + extra_padding) \ 4092 + 1) * 4092
                End If
                Dim ByteArray() As Byte = BitConverter.GetBytes(filesize_in_blocks)
                Debug.Print("The number of used blocks =" & filesize_in_blocks / 4092)
                DataToDevice(35) = ByteArray(2)
                DataToDevice(36) = ByteArray(1)
                DataToDevice(37) = ByteArray(0)

                DataToDevice(38) = CType(actual_time.Year \ 100, Byte)
                DataToDevice(39) = CType(actual_time.Year Mod 100, Byte)
                DataToDevice(40) = CType(actual_time.Month, Byte)
                DataToDevice(41) = CType(actual_time.Day, Byte)
                DataToDevice(42) = CType(actual_time.Hour, Byte)
                DataToDevice(43) = CType(actual_time.Minute, Byte)

                ' Bytes 44 to 50 hold &H80 for audio, in place of the version and address fields
                ' the other uploads use.
                DataToDevice(44) = &H80
                DataToDevice(45) = &H80
                DataToDevice(46) = &H80
                DataToDevice(47) = &H80
                DataToDevice(48) = &H80
                DataToDevice(49) = &H80
                DataToDevice(50) = &H80

                If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 32 Then
                Else
                    MessageBox.Show("Send_WAV_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If
                frm_Main.ProgressBar1.Value = 0

                Dim address_no_ul As UInt32 = 0
                While address_no_ul < filesize
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 33
                    For ix = 0 To 62

                        If address_no_ul < filesize Then
                            DataToDevice(2 + ix) = Reader.ReadByte()
                            address_no_ul = address_no_ul + 1
                            ' Example: source bytes 0x00 0x7F 0x00 go out as 0x01 0x7F 0x01. The
                            ' substitution runs before the last-byte check, so a final 0 first
                            ' becomes 1 and is then set back to 0.
                            If DataToDevice(2 + ix) = 0 Then
                                DataToDevice(2 + ix) = 1
                                Debug.Print("Value 0 detected, substituted by 1, because 0 is an end-of-sample marker")
                            End If

                            ' Only the file's last byte reaches this branch; any later slots in
                            ' the package are padding zeros from the Else branch.
                            If address_no_ul = filesize Then
                                Debug.Print("Last byte = " & DataToDevice(2 + ix) & " is substituted by 0 (end-of-sample marker)")
                                DataToDevice(2 + ix) = 0
                            End If

                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(2 + ix) = 0
                        End If
                    Next

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 33 Then
                    Else
                        MessageBox.Show("Send_WAV_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        Exit Sub
                    End If

                    Application.DoEvents()
                End While
            End Using
        End Using

        Debug.Print("Send_WAV_File has send file succesfully")
    End Sub

    ''' <summary>
    ''' Uploads a whole file unchanged as type 6. It uses the same info package as the WAV upload,
    ''' with &amp;H80 in bytes 44 to 50, then sends the bytes in 63-byte packages with zero padding
    ''' in the last one.
    ''' </summary>
    Sub Send_DAT_File(ByVal filepath As String)
        Dim actual_time As DateTime = Date.Now
        Dim entry_filename As String = IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = " & entry_filename & "   filepath=" & filepath)

        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)

            Dim filesize As UInt32 = CUInt(input.Length)
            frm_Main.ProgressBar1.Maximum = CInt(filesize)

            input.Position = 0

            Using Reader As New System.IO.BinaryReader(input)
                input.Position = 0
                Debug.Print("DAT file input filesize =" & filesize)
                frm_Main.ProgressBar1.Maximum = CInt(filesize)

                Dim number_of_packets As UInt32
                Dim extra_padding As UInt32

                If ((filesize) Mod 63) = 0 Then
                    number_of_packets = CUInt((filesize) \ 63)
                Else
                    number_of_packets = CUInt((filesize) \ 63 + 1)
                End If
                Debug.Print("Transmitting the file using " & number_of_packets & " packages of " & 63 & " bytes each")

                extra_padding = CUInt(number_of_packets * 63 - (filesize))
                Debug.Print("number of extra bytes added to the file (extra_padding bytes) are " & extra_padding)

                'send the file info package
                DataToDevice(0) = 0
                DataToDevice(1) = 32
                DataToDevice(2) = 6 ' filetype for data
                Dim a As Byte

                For a = 0 To 31
                    If a < entry_filename.Length Then
                        DataToDevice(a + 3) = CType(AscW(entry_filename.Chars(a)), Byte)
                    Else
                        DataToDevice(a + 3) = 32
                    End If
                Next

                Dim filesize_in_blocks As Long
                If ((filesize + 44 + extra_padding) Mod 4092) = 0 Then
                    filesize_in_blocks = (filesize + 44 + extra_padding) \ 4092 * 4092
                Else
                    filesize_in_blocks = ((filesize + 44 + extra_padding) \ 4092 + 1) * 4092
                End If
                Dim ByteArray() As Byte = BitConverter.GetBytes(filesize_in_blocks)
                Debug.Print("The number of used blocks =" & filesize_in_blocks / 4092)
                DataToDevice(35) = ByteArray(2)
                DataToDevice(36) = ByteArray(1)
                DataToDevice(37) = ByteArray(0)

                DataToDevice(38) = CType(actual_time.Year \ 100, Byte)
                DataToDevice(39) = CType(actual_time.Year Mod 100, Byte)
                DataToDevice(40) = CType(actual_time.Month, Byte)
                DataToDevice(41) = CType(actual_time.Day, Byte)
                DataToDevice(42) = CType(actual_time.Hour, Byte)
                DataToDevice(43) = CType(actual_time.Minute, Byte)

                DataToDevice(44) = &H80
                DataToDevice(45) = &H80
                DataToDevice(46) = &H80
                DataToDevice(47) = &H80
                DataToDevice(48) = &H80
                DataToDevice(49) = &H80
                DataToDevice(50) = &H80

                If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 32 Then
                Else
                    MessageBox.Show("Send_DAT_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If
                frm_Main.ProgressBar1.Value = 0

                Dim address_no_ul As UInt32 = 0
                While address_no_ul < filesize
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 33
                    For ix = 0 To 62

                        ' Bytes are copied exactly as read; no value is substituted, unlike in
                        ' Send_WAV_File.
                        If address_no_ul < filesize Then
                            DataToDevice(2 + ix) = Reader.ReadByte()
                            address_no_ul = address_no_ul + 1
                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(2 + ix) = 0
                        End If
                    Next

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 33 Then
                    Else
                        MessageBox.Show("Send_DAT_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    Application.DoEvents()
                End While
            End Using
        End Using

        Debug.Print("Send_DAT_File has send file succesfully")
    End Sub

    ''' <summary>
    ''' Streams a program file straight to the device with command 34, without an info package, name
    ''' or date. The first package carries the end and start addresses in bytes 2 to 5, followed by
    ''' 53 content bytes in bytes 6 to 58. Every later package uses bytes 2 to 58 for 57 content
    ''' bytes, and bytes 59 to 65 are not written here.
    ''' </summary>
    Sub Send_VirtualFile(ByVal filepath As String)
        Debug.Print("Transfer of virtual file: " & filepath)

        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)

            Dim filesize As UInt32 = CUInt(input.Length)

            input.Position = 0
            Using Reader As New System.IO.BinaryReader(input)
                ' convert the two bytes from file into an address corresponding with the start of the real content
                Dim lowadr As Byte = Reader.ReadByte()
                Dim highadr As Byte = Reader.ReadByte()

                Dim startadr_64k As UInt32 = highadr * 256 + lowadr
                ' As in Send_user_File, endadr is one past the last content byte: a 100-byte file
                ' starting 0x01 0x08 gives 0x0801 to 0x0863.
                Dim endadr_64k As UInt32 = CUInt(startadr_64k + filesize - 2)

                DataToDevice(2) = CType(endadr_64k Mod 256, Byte)
                DataToDevice(3) = CType(endadr_64k >> 8, Byte)
                DataToDevice(4) = lowadr
                DataToDevice(5) = highadr

                ' basic_adr is where content starts in the current package: 6 for the first
                ' package, so the address bytes survive, then 2 once they have been sent.
                Dim basic_adr As Int32 = 6

                frm_Main.ProgressBar1.Value = 0
                frm_Main.ProgressBar1.Maximum = CInt(filesize)

                Dim address_no As Double = startadr_64k

                Do While address_no < endadr_64k
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 34

                    Dim a As Byte
                    ' &H3A is 58, so the first package takes 53 bytes and later ones take 57. The
                    ' 98 bytes of the example need 53 and then 45, with 12 zeros closing the
                    ' second package.
                    For a = basic_adr To &H3A
                        If address_no < endadr_64k Then
                            DataToDevice(a) = Reader.ReadByte()
                            address_no = address_no + 1
                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(a) = 0
                        End If
                    Next
                    basic_adr = 2

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 34 Then
                    Else
                        MessageBox.Show("Virtual file 'data package' transfer has not received the expected response of the slave device", "Problem during sending direct load data", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    Application.DoEvents()
                Loop
            End Using
        End Using

        Debug.Print("Virtual file transfer succesfull")
    End Sub

    ''' <summary>
    ''' Writes a raw file to flash with command 66, starting at the 24-bit address
    ''' FlashAdr2:FlashAdr1:FlashAdr0. Each package holds 58 bytes in positions 5 to 62 and is
    ''' stamped with the address of its first byte.
    ''' </summary>
    Sub Send_data_File(ByVal filepath As String, ByVal FlashAdr2 As Byte, ByVal FlashAdr1 As Byte, ByVal FlashAdr0 As Byte)
        'this sub is used to send a normal file (NOT INCLUDING THE RELOCATION INFORMATION) to 
        ' addressable memory

        Using input = New System.IO.FileStream(filepath, IO.FileMode.Open)

            Dim filesize As UInt32 = CUInt(input.Length)
            frm_Main.ProgressBar1.Maximum = CInt(filesize)

            input.Position = 0

            Using Reader As New System.IO.BinaryReader(input)

                frm_Main.ProgressBar1.Value = 0

                Dim address_no As Double = 0
                While address_no < filesize
                    'send the actual data
                    DataToDevice(0) = 0
                    DataToDevice(1) = 66
                    DataToDevice(2) = FlashAdr2
                    DataToDevice(3) = FlashAdr1
                    DataToDevice(4) = FlashAdr0

                    Dim a As Byte
                    ' The address advances by one per slot, padding slots included, with carries
                    ' from byte 0 into byte 1 and from byte 1 into byte 2. Starting at low byte
                    ' 0xF0, 58 steps reach 0xF0 + 58 - 256 = 0x2A with byte 1 raised by one.
                    ' Raising FlashAdr2 past 255 overflows the Byte, so the target range must end
                    ' below 0x1000000.
                    For a = 0 To 57
                        If address_no < filesize Then
                            DataToDevice(5 + a) = Reader.ReadByte()
                            address_no = address_no + 1
                            frm_Main.ProgressBar1.Value = frm_Main.ProgressBar1.Value + 1
                        Else
                            DataToDevice(5 + a) = 0
                        End If
                        If FlashAdr0 < 255 Then
                            FlashAdr0 = FlashAdr0 + 1
                        Else
                            FlashAdr0 = 0
                            If FlashAdr1 < 255 Then
                                FlashAdr1 = FlashAdr1 + 1
                            Else
                                FlashAdr1 = 0
                                FlashAdr2 = FlashAdr2 + 1
                            End If
                        End If
                    Next

                    If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 66 Then
                    Else
                        MessageBox.Show("Send_data_file package has not received the expected response of the slave device", "Problem during sending of file", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                End While
            End Using
        End Using

        Debug.Print("Send_data_File has send file succesfully")
    End Sub

    ''' <summary>
    ''' Command 240 with no parameters. Success goes only to the debug output, failure to a message
    ''' box, and nothing is returned to the caller.
    ''' </summary>
    Sub EraseAllFlash()
        DataToDevice(0) = 0
        DataToDevice(1) = 240
        If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 240 Then
            Debug.Print("Erase all flash request send succesfully")
        Else
            MessageBox.Show("Erase all flash command has not received the expected response of the slave device", "Problem during erase all flash request", MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Shared, so it can be called without an instance. The message holds the exception text, the
    ''' module label passed in and the name of the method the exception came from.
    ''' </summary>
    Shared Sub DisplayException(ByVal moduleName As String, ByVal e As Exception)
        Dim errorMessage As String = "Exception: " + e.Message
        errorMessage += vbCr + vbLf + "Module: " + moduleName
        errorMessage += vbCr + vbLf + "Method: " + e.TargetSite.Name
        MessageBox.Show(errorMessage, "Unexpected Exception", MessageBoxButtons.OK)
    End Sub

    ''' <summary>
    ''' Command 2; reply bytes 2 to 4 become a version string. "20" is prefixed as text and CStr
    ''' adds no padding, so bytes 9, 1, 0 give "Version 209.1.0". Bytes 2 to 15 are also printed to
    ''' the debug output, and any failure returns "unknown".
    ''' </summary>
    Public Function GetVersionInfo() As String
        DataToDevice(0) = 0
        DataToDevice(1) = 2
        If SendDataToDevice() And GetDataFromDevice() And DataFromDevice(1) = 2 Then
            Dim version_string As String = "Version 20" & CStr(DataFromDevice(2)) & "." & CStr(DataFromDevice(3)) & "." & CStr(DataFromDevice(4))
            For ix As Int32 = 2 To 15
                Debug.Print(CStr(DataFromDevice(ix)))
            Next
            Return (version_string)
        Else
            Return ("unknown")
        End If
    End Function

#End Region
End Class

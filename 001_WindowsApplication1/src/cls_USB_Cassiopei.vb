' Drives one HID device through a request and reply protocol built on 65-byte reports. Each
' operation fills the shared DataToDevice buffer with a zero report ID in byte 0, a command byte
' in byte 1 and its parameters after that. It then writes the report, reads one reply into
' DataFromDevice and, in most methods, checks that reply byte 1 echoes the expected command.
' Initialize must run first: it opens the first matching device, and if it fails it sets a flag
' that makes every later send and read return False. Directory listing runs through Read_FileInfo,
' which leaves the decoded entry in the public FileInfo_ fields; Extract_file and Delete_file
' reuse it to step to an entry before acting on it. Because both report buffers are shared fields,
' two operations must never overlap.
Imports HIDLibrary


Public Class cls_USB_Cassiopei


    ''' <summary>
    ''' CheckFilechains stores these values in column 4 of its block table. A block still marked
    ''' undefined after every pass is reported as orphaned.
    ''' </summary>
    Public Enum BlockStatus
        undefined = 0
        used_by_file = &H1
        empty = &H2
    End Enum


    ''' <summary>
    ''' Holds every device the enumeration returned. Only element 0 is ever used.
    ''' </summary>
    Private HidDeviceList() As HidDevice
    ''' <summary>
    ''' Every write and read goes through this device. It stays Nothing until Initialize finds a
    ''' matching device.
    ''' </summary>
    Public WithEvents HIDDUT As HidDevice
    ''' <summary>
    ''' Set by Initialize on failure and never cleared anywhere in this class. While it is set,
    ''' SendDataToDevice and GetDataFromDevice return False without touching HIDDUT.
    ''' </summary>
    Private USB_IO_error As Boolean = False
    ''' <summary>
    ''' The upper bound of 65 gives 66 elements, and the whole array is written as one report. Index
    ''' 0 is the report ID and index 1 the command, so parameters and payload start at index 2.
    ''' </summary>
    Public DataToDevice(65) As Byte            ' byte array for sending data to device
    ''' <summary>
    ''' GetDataFromDevice fills indices 0 to 64. Index 1 holds the echoed command, which callers
    ''' compare before they trust bytes 2 onward.
    ''' </summary>
    Public DataFromDevice(65) As Byte          ' byte array for receiving data from device
    ''' <summary>
    ''' Read_FileInfo writes all FileInfo_ fields; this one holds the entry's size in 4092-byte
    ''' blocks.
    ''' </summary>
    Public FileInfo_BlockSize As UInteger      ' system entry
    Public FileInfo_Name As String             ' all filesystem entries where applicable
    Public FileInfo_AdrFirst As String         ' all filesystem entries where applicable
    Public FileInfo_AdrLast As String          ' all filesystem entries where applicable
    Public FileInfo_Type As String             ' all filesystem entries
    Public FileInfo_CompModel As Byte          ' all filesystem entries
    Public FileInfo_Date As String             ' all filesystem entries
    Public FileInfo_Time As String             ' all filesystem entries
    Public FileInfo_FirstBlock As String       ' system file entry
    Public FileInfo_RealSize As String         ' TAP file system entry

    ''' <summary>
    ''' Send_Virtual_TAP_Packet sets this from reply bytes 2 and 3, read big-endian.
    ''' </summary>
    Public buf_Underflow As UInteger           ' indicates loweest level of amount of data in the PC-send buffer during VirtualTAP playing process


    ''' <summary>
    ''' Enumerates HID devices with the given vendor and product IDs and opens the first one found.
    ''' It returns False and sets USB_IO_error when none is found or any step throws.
    ''' </summary>
    Public Function Initialize() As Boolean
        Dim retval As Boolean = True
        Try
            ' First we need to find all HID USB devices with an vendorID/productID = 0x4D8, 0x0002 as specified in the device code
            HidDeviceList = HidDevices.Enumerate(&H4D8, &H2)
            ' When nothing is found, HIDDUT stays unset, so the flag must be raised here; later
            ' sends check the flag before they touch HIDDUT.IsOpen.
            If (HidDeviceList.Length > 0) Then
                ' If there is a device found, then use the first device returned for all commands
                HIDDUT = HidDeviceList(0)
                ' Open is skipped when the device already reports itself open.
                If Not (HIDDUT.IsOpen) Then
                    HIDDUT.Open()
                End If
            Else
                ' For some reason we can't find the device
                USB_IO_error = True
                retval = False
            End If
        Catch ex As Exception
            DisplayException("USB-IO", ex)
            USB_IO_error = True
            retval = False
        End Try
        Return (retval)
    End Function


    ''' <summary>
    ''' Writes the whole DataToDevice array as one report. It returns False without writing when the
    ''' error flag is set or the device is closed, and turns any exception into a message box plus
    ''' False. Callers combine this result with VB's And, which does not short-circuit, so
    ''' GetDataFromDevice and the byte-1 comparison still run after a failed send.
    ''' </summary>
    Public Function SendDataToDevice() As Boolean
        If (USB_IO_error) Then
            Return (False)
        End If

        Try
            If HIDDUT.IsOpen Then
                HIDDUT.Write(DataToDevice)
                Return (True)
            Else
                Return (False)
            End If
        Catch ex As Exception
            DisplayException("USB-IO", ex)
            Return (False)
        End Try
    End Function


    ''' <summary>
    ''' Reads one report and copies its first 65 bytes into DataFromDevice. When the error flag is
    ''' set or the device is closed, it returns False and leaves the buffer holding the previous
    ''' reply.
    ''' </summary>
    Public Function GetDataFromDevice() As Boolean
        Dim Data As HidDeviceData
        Dim counter As Integer

        If (USB_IO_error) Then
            Return (False)
        End If

        Try
            If (HIDDUT.IsOpen) Then
                ' The HIDLibrary Read argument is a timeout in milliseconds.
                Data = HIDDUT.Read(250)
                ' Copies indices 0 to 64 only, which matches a 65-byte report with the report ID
                ' first.
                For counter = 0 To 64
                    DataFromDevice(counter) = Data.Data(counter)
                Next
                Return (True)
            Else
                Return (False)
            End If
        Catch ex As Exception
            DisplayException("USB-IO", ex)
            Return (False)
        End Try
    End Function

    ''' <summary>
    ''' Sends a command with no parameters and reads no reply. Bytes 2 onward still hold whatever
    ''' the previous operation left there.
    ''' </summary>
    Public Function SendCommand(command As Byte) As Boolean
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = command
        Return (SendDataToDevice())
    End Function


    ''' <summary>
    ''' Requests flash data at the 24-bit address given most significant byte first. It returns True
    ''' only when a reply arrives that echoes &amp;H41. The data stays in DataFromDevice for the
    ''' caller; CheckFilechains reads reply bytes 2 to 5 and 38 to 40 from it.
    ''' </summary>
    Public Function Read_32Bytes_From_Flash(adr2 As Byte, adr1 As Byte, adr0 As Byte) As Boolean
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H41
        DataToDevice(2) = adr2
        DataToDevice(3) = adr1
        DataToDevice(4) = adr0
        ' The result of the send is ignored; only the read and the echo decide the return value.
        SendDataToDevice()
        If GetDataFromDevice() And (DataFromDevice(1) = &H41) Then
            Return(true)
        else
            Return(false)
        End if
    End Function

    ''' <summary>
    ''' Same exchange as Read_32Bytes_From_Flash, but under command &amp;H43. How many bytes come
    ''' back is up to the device's reply, not this method.
    ''' </summary>
    Public Function Read_Bytes_From_Flash(adr2 As Byte, adr1 As Byte, adr0 As Byte) As Boolean
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H43
        DataToDevice(2) = adr2
        DataToDevice(3) = adr1
        DataToDevice(4) = adr0
        SendDataToDevice()
        If GetDataFromDevice() And (DataFromDevice(1) = &H43) Then
            Return(true)
        else
            Return(false)
        End if
    End Function

    ''' <summary>
    ''' Reads one EEPROM byte at an 8-bit address. On failure it shows a message and returns 0, so
    ''' to the caller a stored zero looks the same as a failed read.
    ''' </summary>
    Public Function Read_Byte_From_EEPROM(adr As Byte) As Byte
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H61
        DataToDevice(2) = adr
        SendDataToDevice()
        If GetDataFromDevice() And (DataFromDevice(1) = &H61) Then
            Return(DataFromDevice(2))
        else
            MessageBox.Show("Problem reading EEPROM data", "Problem during EEPROM read", MessageBoxButtons.OK)
            Return(0)
        End if
    End Function

    ''' <summary>
    ''' Returns 255 when the reply echoes &amp;H62 and 0 otherwise. A failure logs the address as
    ''' two hex digits, so address 10 is logged as "0A".
    ''' </summary>
    Public Function Write_Byte_To_EEPROM(adr As Byte, data As Byte) As Byte
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H62
        DataToDevice(2) = adr
        DataToDevice(3) = data
        SendDataToDevice()
        If GetDataFromDevice() And (DataFromDevice(1) = &H62) Then
            Return(255)
        else
            Debug.Print("Write byte to EEPROM failed at address:"+adr.ToString("X2"))
            Return(0)
        End if
    End Function


    ''' <summary>
    ''' Decodes reply bytes 2 and 3 little-endian: &amp;H10 and &amp;H02 give 16 + 2*256 = 528. It
    ''' returns 0 after showing a message when the exchange fails.
    ''' </summary>
    Public Function Read_RemainingSpace() As UInteger
        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H5
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H5) Then
            return( CType(DataFromDevice(2) + DataFromDevice(3)*256 , UInteger))
        Else
            MessageBox.Show("Problem reading file info (required for directory information)", "Problem during reading of file info", MessageBoxButtons.OK)
            Return (0)
        End If
    End Function

    ''' <summary>
    ''' Asks the device for the directory entry selected by search_mode and search_type, and decodes
    ''' the reply into the FileInfo_ fields. It returns False without touching those fields when
    ''' reply byte 2 is zero. Extract_file and Delete_file call it once with mode 0 and then with
    ''' mode 1 for each further entry to reach a given index.
    ''' </summary>
    Public Function Read_FileInfo(search_mode As Byte, search_type As Byte) As Boolean
        Dim FileInfo_FileSize As Integer
        Dim FileInfo_FileDate As String
        Dim FileInfo_FileTime As String
        Dim loopcount As Integer
        Dim arrayindex As Integer
        Dim century As Byte
        Dim year As Byte
        Dim month As Byte
        Dim day As Byte
        Dim hour As Byte
        Dim minute As Byte

        ' The high nibble of search_type is kept as FileInfo_CompModel, and the low nibble picks
        ' the type label further down. For example, search_type &H24 gives CompModel 2 and type 4.
        FileInfo_CompModel = (search_type And &HF0) >> 4

        DataToDevice(0) = &H0           ' first byte is reportID, irrelevant here
        DataToDevice(1) = &H51
        DataToDevice(2) = search_mode
        DataToDevice(3) = search_type


        ' This condition is evaluated in full even when the send fails, because And does not
        ' short-circuit.
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H51) Then

            ' There is a response with return data
            If DataFromDevice(2) = &H0 Then
                ' No data found, so we return false
                Return (False)
            End If
            ' Each of reply bytes 3 to 34 is mapped through ASCII_table and appended. Nothing here
            ' trims the &H20 padding that the Send_ routines write after short names.
            FileInfo_Name = ""
            For loopcount = 0 To 31
                arrayindex = loopcount + 3
                FileInfo_Name = FileInfo_Name + ASCII_table(DataFromDevice(arrayindex))
            Next loopcount

            ' The size field holds a byte total that is always a multiple of 4092, as built by
            ' Calculate_FilesizeInBlocks. Dividing gives blocks: $001FF8 = 8184 gives 2. CInt
            ' rounds to nearest, not down.
            FileInfo_FileSize = CInt((DataFromDevice(35) * 65536 + DataFromDevice(36) * 256 + DataFromDevice(37)) / 4092)

            ' The header the Send_ routines write: 38 century, 39 year in century, 40 month, 41
            ' day, 42 hour, 43 minute.
            century = DataFromDevice(38)
            ' Each date and time field is one byte, and each is formatted with two decimal digits
            ' below.
            year = DataFromDevice(39)
            month = DataFromDevice(40)
            day = DataFromDevice(41)
            hour = DataFromDevice(42)
            minute = DataFromDevice(43)

            ' The century and year digits are joined without a separator, and every part is
            ' zero-padded, so month 3 becomes "03". The time uses the same padding: hour 9 and
            ' minute 5 give "09:05".
            FileInfo_FileDate =  century.ToString("D2")+year.ToString("D2")+"-"+month.ToString("D2")+"-"+day.ToString("D2")
            FileInfo_FileTime =  hour.ToString("D2")+":"+minute.ToString("D2")

            ' These defaults apply to every entry; the Select below then overrides some of them
            ' per type.
            FileInfo_BlockSize = FileInfo_FileSize
            FileInfo_Type = "systemf. (.SYS)"
            ' Reply bytes 47 and 48 are read little-endian, minus one. The stored end is one past
            ' the last data byte: a program loading at $0801 from a 100-byte file is stored as
            ' $0863 and shown here as $0862.
            FileInfo_AdrLast =  "$" & (DataFromDevice(47) + DataFromDevice(48) * 256 - 1).ToString("X4")
            ' The load address from reply bytes 49 and 50, little-endian, as Send_user_File writes
            ' it.
            FileInfo_AdrFirst =  "$" & (DataFromDevice(49) + DataFromDevice(50) * 256).ToString("X4")
            FileInfo_Date = FileInfo_FileDate
            FileInfo_Time = FileInfo_FileTime
            ' Reply bytes 51 and 52 are read big-endian, and appending "00" scales the value by
            ' 256 in the text, so $0012 is shown as "$001200".
            FileInfo_FirstBlock = "$" & (DataFromDevice(51) * 256 + DataFromDevice(52)).ToString("X4")+"00"
            ' Only types 4 and 6 replace this "-".
            FileInfo_RealSize = "-"

            ' The label comes from the low nibble of the search_type the caller asked for, not
            ' from any type byte in the reply. Low nibbles not listed here, such as 7, keep the
            ' "systemf. (.SYS)" label and the address text set above.
            Select Case (search_type And &HF)
                Case 1
                    FileInfo_Type = "01:systemfile (.SYS)"
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
                Case 15
                    FileInfo_Type = "15:settingfile (.EEP)"
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
                Case 14
                    FileInfo_Type = "14:configprogram (.PRG)"
                Case 2  ' type 02 = user file
                    FileInfo_Type = "02:userfile (.PRG)"
                Case 4 ' type 04 = tapefile
                    ' Any value of byte 45 other than 1 gets the compressed label.
                    If DataFromDevice(45) = 1 Then
                        FileInfo_Type = "04:tapefile (.TAP)"
                    Else
                        FileInfo_Type = "04:tape compressed(.TAP)"
                    End if
                    ' For tape entries, bytes 47 to 49 hold a big-endian 24-bit size instead of
                    ' addresses. For example, 0, $12, $34 gives 4660.
                    FileInfo_RealSize = (DataFromDevice(47) * 256*256 + DataFromDevice(48)*256 + DataFromDevice(49)).ToString
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
                Case 3 ' type 03 = vocabulary file
                    FileInfo_Type = "03:vocabululary (.VOC)"
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
                Case 5 ' type 05 = audiofile
                    FileInfo_Type = "05:audiofile (.WAV)"
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
                case 6
                    FileInfo_Type = "06:datafile (.DAT)"
                    ' Data entries use the same 24-bit size, which Send_DAT_File fills in from the
                    ' host file's length.
                    FileInfo_RealSize = (DataFromDevice(47) * 256*256 + DataFromDevice(48)*256 + DataFromDevice(49)).ToString
                    FileInfo_AdrFirst  = "-"
                    FileInfo_AdrLast  =  "-"
            End select
            Return (True)
        Else
            MessageBox.Show("Problem reading file info (required for directory information)", "Problem during reading of file info", MessageBoxButtons.OK)
            Return (False)
        End If
    End Function


    ''' <summary>
    ''' Steps the directory to entry index, then streams bytes from the device into a new host file
    ''' with repeated &amp;H53 requests. firstaddress and lastaddress only set the byte count and
    ''' the progress range; the bytes themselves come from the entry the Read_FileInfo walk stopped
    ''' at. The return value reflects the last packet exchange.
    ''' </summary>
    Public Function Extract_file(index As Byte, type As Byte, name_string As String, firstaddress As UInteger, lastaddress As UInteger) As Boolean
        Dim a As Byte
        Dim PF As frm_ProgressBar
        Dim done As Boolean = false
        Dim RAMpointer As UInteger
        Dim present_index As Byte
        Dim retvalue As Boolean = False
        Dim fs As Boolean
        Dim PRGFile As System.IO.FileStream

        Debug.Print("first address="+firstaddress.ToString+", last address="+lastaddress.ToString+", index="+index.ToString+", type="+type.ToString)

        ' The loop runs index+1 times: the first call uses mode 0 and the rest use mode 1, so
        ' index 2 makes calls with modes 0, 1, 1. If any call finds no entry, the method returns
        ' before a host file is created.
        present_index = 0
        for a = 0 To index
            fs = Read_FileInfo(present_index, type)
            if Not(fs) Then
                Debug.Print("Not enough files to reach the requested index")
                return (false)
            End If
            present_index = 1
        Next a


        ' correction for PRG types, the lastaddress is 2 bytes less then the firstaddress at runtimen
        ' in the firmware, the last 2 bytes are treated as data!! In the file not!!
        lastaddress = lastaddress + 2

        ' The progress bar spans the adjusted address range, so PF.Value below takes addresses,
        ' not byte counts.
        PF = New frm_ProgressBar()
        PF.Init ("Extracting file from from Cassiopei's Flash memory", firstaddress, lastaddress)
        PF.Show()


        RAMpointer = firstaddress

        ' FileMode.Create truncates any existing file with this name.
        PRGFile = New System.IO.FileStream(name_string, System.IO.FileMode.Create)       ' bij schrijven (het bestand verlies zijn inhoud)
        ' For user files (low nibble 2), the load address is written first, low byte first on the
        ' usual little-endian platform. This gives the host file the same layout that
        ' Send_user_File reads.
        If ((type And &HF) = 2) Then
            Dim firstaddressbytes() As byte = BitConverter.GetBytes(firstaddress)
            PRGFile.WriteByte(firstaddressbytes(0))
            PRGFile.WriteByte(firstaddressbytes(1))
        End If

        ' Each pass requests one packet. DoEvents keeps the progress form responsive in between.
        Do While Not done
            Application.DoEvents()
            DataToDevice(0) = &H0       ' first byte is reportID, irrelevant here
            DataToDevice(1) = &H53

            ' A failed exchange ends the loop with False. The bytes already written stay in the
            ' host file, because the stream is closed below on both paths.
            If Not (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H53)) Then
                Debug.Print("1="+DataFromDevice(1).ToString("X2"))
                MessageBox.Show("File extraction has not received the expected response of the slave device", "Problem during extraction of file", MessageBoxButtons.OK)
                retvalue = False
                done = true
            else
                ' Each reply carries 63 data bytes at positions 2 to 64. The pointer is
                ' incremented before the comparison, and reaching lastaddress ends the transfer
                ' partway through a packet, so the rest of that packet is dropped.
                For a = 0 To 62
                    RAMpointer = RAMpointer + 1
                    If (RAMpointer = lastaddress) Then
                        done = True
                        Exit For
                    End If
                    PRGFile.WriteByte(DataFromDevice(2 + a))
                    PF.Value(RAMpointer)
                Next
                retvalue = True
            end if
        Loop

        ' Reached on both the success path and the failed-reply path, so a partial file remains on
        ' disk after a failure.
        PRGFile.Close()

        PF.Dispose()
        return (retvalue)

    End Function


    ''' <summary>
    ''' Walks to entry index the same way Extract_file does, then sends &amp;H52 with no parameters,
    ''' so the device acts on the entry the walk stopped at. It returns False when the index is out
    ''' of range or the reply does not echo the command.
    ''' </summary>
    Public Function Delete_file(index As Byte, type As Byte) As Boolean

        Dim PF As frm_ProgressBar
        Dim present_index As Byte
        Dim fs As Boolean

        PF = New frm_ProgressBar()
        ' The bar is set to full at once: deletion is a single exchange, so the form only shows
        ' that work is in progress.
        PF.Init ("Deleting file from Flash (patience please...)", (0), (10))
        PF.Value(10)
        PF.Show()
        Application.DoEvents()

        present_index = 0
        for a As Byte = 0 To index
            fs = Read_FileInfo(present_index, type)
            if Not(fs) Then
                Debug.Print("Not enough files to reach the requested index")
                PF.Dispose()
                return (false)
            End If
            present_index = 1
        Next a

        DataToDevice(0) = &H0
        DataToDevice(1) = &H52
        If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H52)) Then
            ' file has been deleted
            Debug.Print("Delete succesfull")
        Else
            MessageBox.Show("Delete has not received the expected response of the slave device", "Problem during deleting of file", MessageBoxButtons.OK)
            ' On success fs is still True from the last Read_FileInfo call, and that is what gets
            ' returned.
            fs = False
        End If
        PF.Dispose()
        Return (fs)
    End Function


    ''' <summary>
    ''' Unlike Delete_file and Extract_file, passes index and type directly in bytes 2 and 3 and
    ''' does no directory walk. Reply bytes 2 and 3 are decoded little-endian, so 3 and 1 give 259.
    ''' It returns 0 after a message when the exchange fails.
    ''' </summary>
    Public Function RealFileSize(index As Byte, type As Byte) As Integer

        Dim PF As frm_ProgressBar

        PF = New frm_ProgressBar()
        ' The progress form only shows that work is in progress; its value is set to the maximum
        ' at once.
        PF.Init ("Scanning filechain (patience please...)", (0), (10))
        PF.Value(10)
        PF.Show()
        Application.DoEvents()

        DataToDevice(0) = &H0
        DataToDevice(1) = &H54
        DataToDevice(2) = index
        DataToDevice(3) = type

        If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H54)) Then
            ' we exctracted the real filesize, return the amount of blocks
            RealFileSize = DataFromDevice(2) + DataFromDevice(3)*256
        Else
            MessageBox.Show("RealFileSize has not received the expected response of the slave device", "Problem requesting real file size", MessageBoxButtons.OK)
            RealFileSize = 0
        End If

        PF.Dispose()
        Return (RealFileSize)
    End Function

  ''' <summary>
  ''' Returns a byte total, not a block count. The file is padded to whole packets of payloadsize,
  ''' 44 (&amp;H2C) overhead bytes are added, and the sum is rounded up to a multiple of 4092
  ''' (&amp;H0FFC). Example: 1000 bytes with payload 63 needs 16 packets = 1008 bytes, so the
  ''' padding is 8; 1000 + 44 + 8 = 1052, which rounds up to 4092, one block.
  ''' </summary>
  Private Function Calculate_FilesizeInBlocks(filesize As UInt32, payloadsize As UInt32) As UInt32
    dim totaldatasize_incl_overhead as uint32
    dim numberofpacketsneeded as UInt32
    dim extra_padding as UInt32
    ' An empty file needs zero packets and zero padding, but the 44 overhead bytes still round up
    ' to one 4092-byte block.
    if (filesize mod  payloadsize = 0) then
        numberofpacketsneeded =    filesize \ payloadsize
    else
        numberofpacketsneeded =    filesize \ payloadsize + 1
    end if
    Debug.Print("Transmitting the file using " & numberofpacketsneeded & " packages of " & payloadsize & " bytes each")
    extra_padding  = (numberofpacketsneeded * payloadsize - filesize)
    Debug.Print("number of extra bytes added to the file (extra_padding bytes) are " & extra_padding)
    ' Example: 8000 bytes needs 127 packets = 8001 bytes, so the padding is 1. 8000 + 44 + 1 =
    ' 8045, which is not a multiple of 4092, so the result is (1 + 1) * 4092 = 8184.
    if ((filesize + &H2C + extra_padding) mod  &H0FFC = 0) then
        totaldatasize_incl_overhead = ((filesize + &H2C + extra_padding) \  &H0FFC) * &H0FFC
    else
        totaldatasize_incl_overhead = ((filesize + &H2C  + extra_padding)\  &H0FFC +  1) * &H0FFC
    end if
    Debug.Print("The number of used blocks =" & (totaldatasize_incl_overhead/&H0FFC))
    Return(totaldatasize_incl_overhead)
End Function


    ''' <summary>
    ''' Reads a host program file whose first two bytes are its load address, low byte first. It
    ''' sends a &amp;H20 header describing the file, then streams the remaining bytes in &amp;H21
    ''' packets of 63 bytes. Any failed exchange ends the transfer with a message box; nothing is
    ''' returned to the caller.
    ''' </summary>
    Public Sub Send_user_File(filepath As String, filetype As Byte)
        Dim aa As Byte
        Dim EntryFilename As String
        Dim PF As frm_ProgressBar
        Dim filesizeinblocks As Long
        Dim bb As Byte
        Dim loadaddress As UInt32
        Dim endaddress As UInt32
        Dim FileTimeandDate As DateTime = DateTime.Now
        Dim HighByte As Byte
        Dim LowByte As Byte
        Dim filesize As UInt32
        Dim address As Double
        Dim sizebytes() As byte

        EntryFilename = System.IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = "+EntryFilename+"   filepath="+filepath)
        Using PRGFile As New System.IO.FileStream(filepath, System.IO.FileMode.Open)         ' bij lezen (het bestand blijft behouden)
            filesize = PRGFile.Length
            PRGFile.Position = 0
            Using BRead As New System.IO.BinaryReader(PRGFile)
                LowByte = BRead.ReadByte
                HighByte = BRead.ReadByte
                ' Example: leading bytes $01, $08 give load address $0801. A 100-byte file then
                ' gives endaddress $0801 + 98 = $0863, one past the last data byte, because the
                ' two address bytes are not data.
                loadaddress = HighByte*256 + LowByte
                endaddress = filesize + loadaddress - 2

                ' send file details
                DataToDevice(0) = &H0
                DataToDevice(1) = &H20
                DataToDevice(2) = filetype
                ' Sends the upper-cased file name with its extension. Names longer than 32
                ' characters are cut, and shorter ones are padded with &H20 up to byte 34.
                For bb = 0 To 31
                    If bb < EntryFilename.Length Then
                        DataToDevice(bb + 3) = AscW(EntryFilename(bb))
                    Else
                        DataToDevice(bb + 3) = &H20
                    End If
                Next

                ' The payload size of 63 (&H3F) matches the 63 data bytes that each &H21 packet
                ' carries below.
                filesizeinblocks = Calculate_FilesizeInBlocks(filesize,  &h3F)
                ' GetBytes on a Long is little-endian, so sizebytes(2), sizebytes(1), sizebytes(0)
                ' store the low 24 bits big-endian. 8184 = $001FF8 becomes $00,$1F,$F8.
                sizebytes = System.BitConverter.GetBytes(filesizeinblocks)
                DataToDevice(35) = sizebytes(2)
                DataToDevice(36) = sizebytes(1)
                DataToDevice(37) = sizebytes(0)
                ' Bytes 38 to 43 come from the local clock at the moment this method started:
                ' century is Year \ 100, and year is Year Mod 100.
                DataToDevice(38) = FileTimeandDate.Year \ 100
                DataToDevice(39) = FileTimeandDate.Year Mod 100
                DataToDevice(40) = FileTimeandDate.Month
                DataToDevice(41) = FileTimeandDate.Day
                DataToDevice(42) = FileTimeandDate.Hour
                DataToDevice(43) = FileTimeandDate.Minute
                DataToDevice(44) = 1    ' type version
                DataToDevice(45) = 1    ' compression version
                DataToDevice(46) = 1    ' compression identifier
                ' The end address, then the load address, each written low byte first in bytes 47
                ' to 50. Read_FileInfo reads them back as the last and first address.
                DataToDevice(47) = endaddress Mod 256
                DataToDevice(48) = endaddress >> 8
                DataToDevice(49) = loadaddress mod 256
                DataToDevice(50) = loadaddress >> 8

                ' The empty Then branch means success simply continues with the data packets.
                If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H20)) Then
                Else
                    MessageBox.Show("Send_user_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If

                ' Send file data
                PF = New frm_ProgressBar()
                PF.Init ("Copying data to Cassiopei's Flash memory", loadaddress, endaddress)
                PF.Show()

                ' The address counts through load-address space from the load address up to
                ' endaddress. One byte is read per step, so exactly filesize - 2 data bytes are
                ' sent.
                address = loadaddress

                Do While (address < endaddress)
                    Application.DoEvents()
                    DataToDevice(0) = &H0
                    DataToDevice(1) = &H21

                    ' In the final packet, positions after the last data byte are filled with
                    ' zeros.
                    For aa = 0 To 62
                        If (address < endaddress) Then
                            DataToDevice(2 + aa) = BRead.ReadByte()
                            address = address + 1
                            PF.Value(address)

                        Else
                            DataToDevice(2 + aa) = 0
                        End If
                    Next


                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H21)) Then
                    Else
                        MessageBox.Show("Send_user_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                Debug.Print("Send_user_File has send file succesfully")
                ' Disposed here and on the data-failure path. A header failure exits before the
                ' form exists.
                PF.Dispose()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Uses frm_Main.clsTAP to prepare the TAP file, optionally compressing it, and sends the
    ''' compressed file it produced when compression took place. The header and data sequence is the
    ''' same as in Send_user_File. Header bytes 44 to 50 carry the TAP version, the compression
    ''' marker, the escape code and the 24-bit source size.
    ''' </summary>
    Public Sub Send_TAP_File(filepath As String, filetype As Byte, filecompress As Boolean)
        Dim aa As Byte
        Dim EntryFilename As String
        Dim PF As frm_ProgressBar
        Dim filesizeinblocks As Long
        Dim bb As Byte
        Dim counter As UInt32
        Dim FileTimeandDate As DateTime = DateTime.Now
        Dim filesize As UInt32
        Dim compressed As Boolean
        Dim SourceFilesize As Long
        Dim sizebytes() As byte

        EntryFilename = System.IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = "+EntryFilename+"   filepath="+filepath)
        ' Exits without a message of its own when Init_TAP_file returns False.
        If (frm_Main.clsTAP.Init_TAP_file(filepath, filecompress) = false) Then
            Exit Sub
        End If
        ' Taken from clsTAP before the path may switch to the compressed file. Both branches below
        ' put this value into bytes 47 to 49.
        SourceFilesize = frm_Main.clsTAP.Datasize
        compressed = False
        if (filecompress = true) Then
            If (frm_Main.clsTAP.Compressed = true) Then
                compressed = true
                filepath = frm_Main.clsTAP.CompressedFilename
            End if
        End If
        Using TAPfile As New System.IO.FileStream(filepath, System.IO.FileMode.Open)         ' bij lezen (het bestand blijft behouden)
            Using BRead As New System.IO.BinaryReader(TAPfile)
                If (compressed = True) Then
                    TAPfile.Position = 0
                    filesize = frm_Main.clsTAP.CompressedFilesize
                Else
                    ' Uncompressed input: a 32-bit little-endian length is read from offset &H10.
                    ' This leaves the stream at &H14, so the bytes before that point are never
                    ' sent. For example, $00, $10, $00, $00 gives 4096 data bytes.
                    TAPfile.Position = &H10
                    filesize = BRead.ReadByte + &H100 * BRead.ReadByte + &H10000 * BRead.ReadByte + &H1000000 * BRead.ReadByte
                    Debug.Print("TAP file input filesize =" & filesize)
                End If

                ' send file details
                DataToDevice(0) = &H0
                DataToDevice(1) = &H20
                DataToDevice(2) = filetype
                For bb = 0 To 31
                    If bb < EntryFilename.Length Then
                        DataToDevice(bb + 3) = AscW(EntryFilename(bb))
                    Else
                        DataToDevice(bb + 3) = &H20
                    End If
                Next

                ' The block count is based on the bytes actually sent, which for compressed input
                ' is the compressed size.
                filesizeinblocks = Calculate_FilesizeInBlocks(filesize,  &h3F)
                sizebytes = System.BitConverter.GetBytes(filesizeinblocks)
                DataToDevice(35) = sizebytes(2)
                DataToDevice(36) = sizebytes(1)
                DataToDevice(37) = sizebytes(0)

                DataToDevice(38) = FileTimeandDate.Year \ 100
                DataToDevice(39) = FileTimeandDate.Year Mod 100
                DataToDevice(40) = FileTimeandDate.Month
                DataToDevice(41) = FileTimeandDate.Day
                DataToDevice(42) = FileTimeandDate.Hour
                DataToDevice(43) = FileTimeandDate.Minute
                ' Byte 44 carries the version value reported by clsTAP.
                DataToDevice(44) = frm_Main.clsTAP.Version

                If (compressed = true) Then
                    ' &HC0 marks compressed data, and Read_FileInfo tests byte 45 for 1 to tell
                    ' the two apart. Bytes 47-49 carry the uncompressed size big-endian.
                    DataToDevice(45) = &HC0
                    DataToDevice(46) = frm_Main.clsTAP.Escapecode
                    sizebytes = System.BitConverter.GetBytes(SourceFilesize)
                Else
                    DataToDevice(45) = 1
                    DataToDevice(46) = 1
                    sizebytes = System.BitConverter.GetBytes(SourceFilesize)
                end if

                DataToDevice(47) = sizebytes(2)
                DataToDevice(48) = sizebytes(1)
                DataToDevice(49) = sizebytes(0)
                ' Byte 50 is zero here, whereas user files put the high byte of the load address
                ' in it.
                DataToDevice(50) = 0

                If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H20)) Then
                Else
                    MessageBox.Show("Send_TAP_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    Exit Sub
                End If

                PF = New frm_ProgressBar()
                ' Progress counts data bytes from 0 to filesize, not addresses.
                PF.Init ("Copying data to Cassiopei's Flash memory", (0), (filesize))
                PF.Show()

                counter = 0
                ' Same 63-byte &H21 packets as user files, with zero fill after the last byte.
                Do While (counter < filesize)
                    Application.DoEvents()
                    DataToDevice(0) = &H0
                    DataToDevice(1) = &H21

                    For aa = 0 To 62
                        If (counter < filesize) Then
                            DataToDevice(2 + aa) = BRead.ReadByte()
                            counter = counter + 1
                            PF.Value(counter)

                        Else
                            DataToDevice(2 + aa) = 0
                        End If
                    Next

                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H21)) Then
                    Else
                        MessageBox.Show("Send_TAP_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                PF.Dispose()
                Debug.Print("Send_TAP_File has send file succesfully")
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Sends a whole host file as type 5, with header bytes 44 to 50 all set to &amp;H80. Data
    ''' bytes are rewritten on the way out: every 0 is sent as 1, and the file's last byte is sent
    ''' as 0. For example, data 00 7F 80 goes out as 01 7F 00.
    ''' </summary>
    Public Sub Send_WAV_File(filepath As String)
        Dim aa As Byte
        Dim EntryFilename As String
        Dim PF As frm_ProgressBar
        Dim filesizeinblocks As Long
        Dim bb As Byte
        Dim counter As UInt32
        Dim FileTimeandDate As DateTime = DateTime.Now
        Dim filesize As UInt32
        Dim sizebytes() as byte

        EntryFilename = System.IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = "+EntryFilename+"   filepath="+filepath)
        Using WAVfile As New System.IO.FileStream(filepath, System.IO.FileMode.Open)         ' bij lezen (het bestand blijft behouden)
            filesize = WAVfile.Length
            WAVfile.Position = 0
            Using BRead As New System.IO.BinaryReader(WAVfile)
                WAVfile.Position = 0
                Debug.Print("WAV file input filesize =" & filesize)

                ' send file details
                PF = New frm_ProgressBar()
                PF.Init ("Copying file to Cassiopei's Flash memory", (0), (filesize))
                PF.Show()

                DataToDevice(0) = &H0
                DataToDevice(1) = &H20
                DataToDevice(2) = &H05    ' filetype = 5 (WAV)
                For bb = 0 To 31
                    If bb < EntryFilename.Length Then
                        DataToDevice(bb + 3) = AscW(EntryFilename(bb))
                    Else
                        DataToDevice(bb + 3) = &H20
                    End If
                Next

                filesizeinblocks = Calculate_FilesizeInBlocks(filesize,  &h3F)
                sizebytes = System.BitConverter.GetBytes(filesizeinblocks)
                DataToDevice(35) = sizebytes(2)
                DataToDevice(36) = sizebytes(1)
                DataToDevice(37) = sizebytes(0)
                DataToDevice(38) = FileTimeandDate.Year \ 100
                DataToDevice(39) = FileTimeandDate.Year Mod 100
                DataToDevice(40) = FileTimeandDate.Month
                DataToDevice(41) = FileTimeandDate.Day
                DataToDevice(42) = FileTimeandDate.Hour
                DataToDevice(43) = FileTimeandDate.Minute
                DataToDevice(44) = &H80
                DataToDevice(45) = &H80
                DataToDevice(46) = &H80
                DataToDevice(47) = &H80
                DataToDevice(48) = &H80
                DataToDevice(49) = &H80
                DataToDevice(50) = &H80

                If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H20)) Then
                Else
                    MessageBox.Show("Send_WAV_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    PF.Dispose()
                    Exit Sub
                End If

                counter = 0
                Do While (counter < filesize)
                    Application.DoEvents()
                    DataToDevice(0) = &H0

                    DataToDevice(1) = &H21
                    For aa = 0 To 62
                        If (counter < filesize) Then
                            DataToDevice(2 + aa) = BRead.ReadByte()
                            counter = counter + 1
                            ' The order matters: zero is replaced by 1 first, so the zero put into
                            ' the final byte on the next line is not undone.
                            If (DataToDevice(2+aa) = 0) Then DataToDevice(2+aa) = 1
                            if (counter = filesize) then DataToDevice(2+aa) = 0
                            PF.Value(counter)

                        Else
                            DataToDevice(2 + aa) = 0
                        End If
                    Next

                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H21)) Then
                    Else
                        MessageBox.Show("Send_WAV_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                Debug.Print("Send_WAV_File has send file succesfully")
                PF.Dispose()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Works like Send_WAV_File but with type 6 and no byte rewriting. Bytes 47 to 49 carry the
    ''' host file length big-endian, which Read_FileInfo shows as the real size.
    ''' </summary>
    Public Sub Send_DAT_File(filepath As String)
        Dim aa As Byte
        Dim EntryFilename As String
        Dim PF As frm_ProgressBar
        Dim filesizeinblocks As Long
        Dim bb As Byte
        Dim counter As UInt32
        Dim FileTimeandDate As DateTime = DateTime.Now
        Dim filesize As UInt32
        Dim sizebytes() As byte

        EntryFilename = System.IO.Path.GetFileName(filepath).ToUpper
        Debug.Print("filename = "+EntryFilename+"   filepath="+filepath)
        Using DATfile As New System.IO.FileStream(filepath, System.IO.FileMode.Open)         ' bij lezen (het bestand blijft behouden)
            filesize = DATfile.Length
            DATfile.Position = 0
            Using BRead As New System.IO.BinaryReader(DATfile)
                DATfile.Position = 0

                ' send file details
                PF = New frm_ProgressBar()
                PF.Init ("Copying file to Cassiopei's Flash memory", (0), (filesize))
                PF.Show()
                DataToDevice(0) = &H0
                DataToDevice(1) = &H20
                DataToDevice(2) = &H06    ' filetype = 6 (DAT)
                For bb = 0 To 31
                    If bb < EntryFilename.Length Then
                        DataToDevice(bb + 3) = AscW(EntryFilename(bb))
                    Else
                        DataToDevice(bb + 3) = &H20
                    End If
                Next

                filesizeinblocks = Calculate_FilesizeInBlocks(filesize,  &h3F)
                sizebytes = System.BitConverter.GetBytes(filesizeinblocks)
                DataToDevice(35) = sizebytes(2)
                DataToDevice(36) = sizebytes(1)
                DataToDevice(37) = sizebytes(0)
                DataToDevice(38) = FileTimeandDate.Year \ 100
                DataToDevice(39) = FileTimeandDate.Year Mod 100
                DataToDevice(40) = FileTimeandDate.Month
                DataToDevice(41) = FileTimeandDate.Day
                DataToDevice(42) = FileTimeandDate.Hour
                DataToDevice(43) = FileTimeandDate.Minute
                DataToDevice(44) = &H80
                DataToDevice(45) = &H80
                DataToDevice(46) = &H80
                ' GetBytes on the Long length is little-endian, and only the low 24 bits are sent:
                ' 70000 = $011170 becomes $01, $11, $70.
                sizebytes = System.BitConverter.GetBytes(DATfile.Length)
                DataToDevice(47) = sizebytes(2)
                DataToDevice(48) = sizebytes(1)
                DataToDevice(49) = sizebytes(0)
                DataToDevice(50) = &H80
                If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H20)) Then
                Else
                    MessageBox.Show("Send_DAT_File 'file info package' has not received the expected response of the slave device", "Problem during sending of file details", MessageBoxButtons.OK)
                    PF.Dispose()
                    Exit Sub
                End If

                counter = 0
                Do While (counter < filesize)
                    Application.DoEvents()
                    DataToDevice(0) = &H0

                    DataToDevice(1) = &H21
                    For aa = 0 To 62
                        If (counter < filesize) Then
                            DataToDevice(2 + aa) = BRead.ReadByte()
                            counter = counter + 1
                            PF.Value(counter)
                        Else
                            DataToDevice(2 + aa) = 0
                        End If
                    Next

                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H21)) Then
                    Else
                        MessageBox.Show("Send_DAT_File 'data package' has not received the expected response of the slave device", "Problem during sending of file data", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                Debug.Print("Send_DAT_File has send file succesfully")
                PF.Dispose()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Streams a program file straight to the device with command &amp;H22. There is no header
    ''' packet and no directory entry. The first packet carries the end address and load address in
    ''' bytes 2 to 5, followed by 58 data bytes; each later packet carries 62 data bytes at
    ''' positions 2 to &amp;H3F.
    ''' </summary>
    Public Sub Send_Virtual_PRG_File(filepath As String)
        Dim bb As Byte
        Dim PF As frm_ProgressBar
        Dim filesize As UInt32
        Dim loadaddress As UInt32
        Dim endaddress As UInt32
        Dim HighByte As Byte
        Dim LowByte As Byte
        Dim counter As Double
        Dim starting_datapos As Integer

        Debug.Print("Transfer of virtual PRG file: "+ filepath)
        Using PRGfile As New System.IO.FileStream(filepath, System.IO.FileMode.Open)         ' bij lezen (het bestand blijft behouden)
            filesize = PRGfile.Length
            PRGfile.Position = 0
            Using BRead As New System.IO.BinaryReader(PRGfile)
                LowByte = BRead.ReadByte
                HighByte = BRead.ReadByte
                loadaddress = HighByte*256 + LowByte
                ' Same end calculation as Send_user_File: one past the last data byte.
                endaddress = filesize+loadaddress-2
                ' These four bytes are set once before the loop and go out only in the first
                ' packet. Later packets overwrite them with data.
                DataToDevice(2) =  endaddress  Mod 256
                DataToDevice(3) = endaddress >> 8
                DataToDevice(4) = LowByte
                DataToDevice(5) = HighByte
                starting_datapos = 6
                PF = New frm_ProgressBar()
                PF.Init ("Copying file directly into the CBM's RAM", loadaddress, endaddress)
                PF.Show()

                counter = loadaddress
                Do While (counter < endaddress)
                    Application.DoEvents()
                    DataToDevice(0) = 0
                    DataToDevice(1) = &H22

                    For bb = starting_datapos To &H3F
                        If (counter < endaddress) Then
                            DataToDevice(bb) = BRead.ReadByte()
                            counter = counter + 1
                            PF.Value(counter)
                        Else
                            DataToDevice(bb) = 0
                        End If
                    Next
                    ' From the second packet on, data starts at byte 2.
                    starting_datapos = 2

                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H22)) Then
                    Else
                        MessageBox.Show("Virtual PRG file 'data package' transfer has not received the expected response of the slave device", "Problem during sending direct load data", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                Debug.Print("Virtual PRG file transfer succesfull")
                PF.Dispose()
            End Using
        End Using
    End Sub



    ''' <summary>
    ''' Copies 62 bytes (indices 3 to &amp;H40) from clsTAP.DataBuffer, starting at counter, into a
    ''' &amp;H23 packet with the TAP version in byte 2. It returns the advanced counter for the next
    ''' call, so counter 100 returns 162. A good reply answers with &amp;H24 rather than an echo. It
    ''' returns 0 both after a read past the buffer and after a bad reply.
    ''' </summary>
    Public Function Send_Virtual_TAP_Packet(counter As UInt32) As UInt32
        Dim aa As Byte

        DataToDevice(0) = 0
        DataToDevice(1) = &H23
        DataToDevice(2) = frm_Main.clsTAP.Version
        for aa = 3 To &H40
            ' An exception while indexing DataBuffer returns before the partly filled packet is
            ' sent.
            try
                DataToDevice(aa) = frm_Main.clsTAP.DataBuffer(counter)
                counter = counter + 1
            Catch ex As Exception
                Debug.Print("Error: during buffer read")
                Return (0)
            End Try
        Next
        If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H24)) Then
            Send_Virtual_TAP_Packet = counter
            ' Big-endian: reply bytes $01, $F4 give 500.
            buf_Underflow = DataFromDevice(2)*256 + DataFromDevice(3)   ' bottem Value (loweest Value) of hits spread over 2 bytes
        Else
            MessageBox.Show("Virtual TAP file 'data package' transfer has not received the expected response of the slave device", "Problem during data transfer", MessageBoxButtons.OK)
            Return (0)
        End If
        Return(counter)
    End Function


    ''' <summary>
    ''' Writes a host file to flash with &amp;H42 packets. Each packet carries a 24-bit address
    ''' big-endian in bytes 2 to 4, then 58 data bytes. The address is the file offset of the
    ''' packet's first byte, counted from 0, so the second packet is addressed 58 = $00, $00, $3A.
    ''' </summary>
    Public Sub Send_data_File(filepath As String, FlashAdr2 As byte, FlashAdr1 As byte, FlashAdr0 As byte)
        Dim aa As Byte
        Dim filesize As UInt32
        Dim counter As Long
        Dim PF As frm_ProgressBar
        Dim adrbytes() As Byte

        Using data_file As New System.IO.FileStream(filepath, System.IO.FileMode.Open)       ' bestand blijft behouden
            filesize = data_file.Length
            data_file.Position = 0
            Using Bread As New System.IO.BinaryReader(data_file)
                PF = New frm_ProgressBar()
                PF.Init ("Copying file to Cassiopei's Flash memory", 0UL, filesize)
                PF.Show()

                counter = 0L
                do while (counter < filesize)
                    ' GetBytes on the Long counter is little-endian, so index 2 is the most
                    ' significant of the three bytes sent.
                    adrbytes = BitConverter.GetBytes(counter)
                    DataToDevice(0) = &H0
                    DataToDevice(1) = &H42
                    DataToDevice(2) = adrbytes(2)
                    DataToDevice(3) = adrbytes(1)
                    DataToDevice(4) = adrbytes(0)

                    ' 58 data bytes at positions 5 to 62, with zero fill after the end of the
                    ' file.
                    for aa = 0 to 57
                        if (counter < filesize) then
                            DataToDevice(5 + aa) = Bread.ReadByte()
                            Counter = Counter + 1
                            ' Progress and DoEvents run only on each 4096-byte boundary, which
                            ' keeps UI work out of most byte steps.
                            if (Counter Mod 4096 = 0) then
                                PF.Value(counter)
                                Application.DoEvents
                            End if
                        else
                            DataToDevice(5 + aa) = 0
                        end if
                    next

                    If (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &H42)) Then
                    Else
                        MessageBox.Show("Send_data_file package has not received the expected response of the slave device", "Problem during sending of file", MessageBoxButtons.OK)
                        PF.Dispose()
                        Exit Sub
                    End If
                Loop
                Debug.Print("Send_data_File has send file succesfully")
                PF.Dispose()
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Reads the first bytes of each of 2048 blocks of 4096 bytes and classifies every block, then
    ''' reports any block still undefined as orphaned and offers to erase it with &amp;HF1. The
    ''' passes run in order: read the headers, mark the system area, mark the empty blocks, follow
    ''' chains from unclaimed blocks, then count. Each pass depends on the marks the earlier ones
    ''' left.
    ''' </summary>
    Public Sub CheckFilechains()
        ' first we have to fill the filechains array with the bye data
        Dim c As Byte
        Dim fa As Integer
        ' The bounds (2048, 5) give 2049 by 6 entries. Columns 0 to 2 hold the next-block address
        ' bytes, column 3 the flag byte, and column 4 a BlockStatus.
        Dim filechains(2048, 5) As Integer
        Dim b0, b1, b2 As Byte
        Dim ret As Boolean
        Dim PF As frm_ProgressBar
        Dim startblockscanner As Integer
        Dim fa_cnt As Integer
        Dim tempblock as integer
        Dim problem_counter As Integer
        dim adrbytes() as byte


        PF = New frm_ProgressBar()
        PF.Init ("Reading block headers", 0, 2047)
        PF.Show()

        For fa = 0 To 2047
            ' De drie eerste bytes representeren het eerstvolgende block
            ' Byte4 (MSB1) geeft aan of het een next block of een last block betreft
            ' MSB1 = 0 -> laatste block
            ' MSB! = 1-> volgend (next) block
            adrbytes = BitConverter.GetBytes(fa*4096)
            ' Block fa starts at flash address fa*4096, so block 3 is $003000 and is sent as $00,
            ' $30, $00. Any failed read aborts the whole check.
            ret = Read_32Bytes_From_Flash(adrbytes(2), adrbytes(1), adrbytes(0))
            If (ret = False) Then
                PF.Dispose()
                Exit Sub
            End If
            ' Reply bytes 2 to 5 are the first four bytes of the block.
            b2 = DataFromDevice(2)
            b1 = DataFromDevice(3)
            b0 = DataFromDevice(4)
            c = DataFromDevice(5)

            filechains(fa, 0) = b2
            filechains(fa, 1) = b1
            filechains(fa, 2) = b0
            filechains(fa, 3) = c
            filechains(fa, 4) = BlockStatus.undefined        ' default, in next block we test if block is empty
            PF.Value(fa)
            Application.DoEvents()
        Next


        PF.Hide()

        ' we check the presence of the system area and determine its size
        ' i.e. a block is used by the system if:
        ' byte value = 0:00:01 = next block, again 0:00:01
        ' The last block is 0 0 0 1 as well
        startblockscanner = 0
        ' A system area is detected when block 0 starts with 00 00 00 01. Its length is then read
        ' big-endian from reply bytes 38 to 40 of block 0.
        If ((filechains(0, 0) = 0) And (filechains(0, 1) = 0) And (filechains(0, 2) = 0) And (filechains(0, 3) = 1)) Then
            ' there is a systemfile area and we must read the total block requested size
            ret = Read_32Bytes_From_Flash(0, 0, 0)
            If (ret = False) Then
                PF.Dispose()
                Exit Sub
            End If
            b2 = DataFromDevice(38)
            b1 = DataFromDevice(39)
            b0 = DataFromDevice(40)
            startblockscanner = b2*&H10000+b1*&H100+b0
            Debug.Print("Systemfile is=" & startblockscanner)
            ' The upper bound is inclusive, so a length of 5 marks blocks 0 to 5 as used. Later
            ' passes start at startblockscanner, which is therefore already marked.
            for fa = 0 to startblockscanner
                  filechains(fa, 4) = BlockStatus.used_by_file
            next fa
        End if

        PF.Init ("Identifying empty blocks", 0, 2047)
        PF.Show()

        ' the first block of the SRAM file system (at f4000 is empty). 0:00:01 indicates
        ' gereseerved filesystem area. With 1:ff:ff:ff empty blocks are indicated
        ' to prevent the fetching of "empty flash", the empty blocks are marked also
        ' When in the filechain the block is marked empty, then this is the end of filechain
        ' we then stop our scanning. The block after usually contains empty info (block lengt
        ' zero). When we don't mark this block as "In Use" then we generate an "empty block"
        ' error, it also donst make sense to check more blocks .
        ' E.g. HMMMMMEEEEEEEEEE where H=systemfilearea, M = modelCasiopeiaArea, E = uused blocks
        For fa = startblockscanner to 2047
            ' A block counts as empty only when all four leading bytes are &HFF.
            If ((filechains(fa, 0) = &HFF) And (filechains(fa, 1) = &HFF) And (filechains(fa, 2) = &HFF) And (filechains(fa, 3) = &HFF)) Then
                ' empty block found (filled with ff)
                filechains(fa, 4) = BlockStatus.empty
            End if
            PF.Value(fa)
            Application.DoEvents()
        Next

        ' First we identify all existing model file as these contain 1 or more filechains
        ' A file is always terminated either with A) first block=last block, in this case byte[1] contains
        ' the filesize of the file model. If the first/last block differ, then filechain= first block
        ' content of each block will be 000000 (next block, last block) = block#1=1.filesize   block#2=2.filesize, block#3=3.filesize
        ' On the last block at the 1st byte, we'll see 000001 which indicates the last block.

        PF.Hide()
        PF.Init ("Scanning file chain(s)", 0, 2047)
        PF.Show()

        Dim filechain_found As Boolean
        filechain_found = false

        ' Repeats full scans until a pass starts no new chain. A chain start is any block that is
        ' still undefined and whose flag byte has a non-zero low nibble.
        do while  filechain_found = false
            filechain_found = true
            For fa = startblockscanner To 2047
                if (filechains(fa,4)=BlockStatus.undefined) and ((filechains(fa,3) and &h0F) > 0) then
                    ' is not an empty block and is not used yet
                    ' this block is not an empty block, thus first block of 1 or more files
                    ' start scanning for block 1 at the first block we identified and looking more blocks until we have all blocks
                    ' OK so as we have a block that is not empty and not used already, we assume it is the first block of 1 or more files
                    ' so we start traversing the file chain

                    filechain_found = false         ' because we found a block
                    tempblock = fa
                    ' Caps a chain at 2047 steps. A longer or circular chain ends the whole check
                    ' with a message.
                    fa_cnt = 2048   ' if there is such a big file, we would not have this freedom anyway
                    ret = False
                    Do While ret = False

                        fa_cnt = fa_cnt - 1
                        If fa_cnt = 0 Then
                            MsgBox("The filesystem contains a file that has no end, please erase the entire filesystem")
                            Exit Sub
                        End If

                        ' Each block is marked before the end test, so the final block of a chain
                        ' is counted as used too.
                        filechains(tempblock, 4) = BlockStatus.used_by_file
                        ' A next address of FF FF FF ends the chain. Otherwise the 24-bit address
                        ' divided by &H1000 gives the next block: $00, $30, $00 gives $3000 /
                        ' $1000 = 3. CInt rounds an address that does not fall on a block boundary
                        ' to the nearest block.
                        If (((filechains(tempblock, 0)) = &HFF) And ((filechains(tempblock, 1)) = &HFF) And (filechains(tempblock, 2) = &HFF)) Then        ' last block is marked with &HFFFFFF
                            ret = True
                        Else
                            tempblock = CInt((filechains(tempblock, 0) * &H10000 + filechains(tempblock, 1) * &H100 + filechains(tempblock, 2)) / &H1000)
                        End If
                    Loop                        ' ends as soon as the last block of the SRAM file is reached

                End If
                PF.Value(fa)
                Application.DoEvents()
            Next
        Loop

        PF.Hide()

        problem_counter = 0
        ' The file chain is terminatd with 00 00 01 . Instead of a next block 4 (bytes) are used, but a block
        ' can contain multiple files and everytime the Cassiopei terminates with 00 00 01 as a file is terminated.
        ' At the end of the file system, the last file chain is terminated with 00 00 01 and next all blocks are filled
        ' with FF. Thus EVERY block must be used either by a model file, by the sysFS or by a datafile.
        ' There is a bug causing millions of empty blocks and we'll try to scan for these blocks. No idea how they get misplaced, though...
        for blocktotal As Integer = 0 to 2047
            ' Any block that no pass reached counts as orphaned and is logged with its flash
            ' address; block 5 is logged as "005000".
            if (filechains(blocktotal,4)=BlockStatus.undefined) then
                fa = blocktotal * 4096
                Debug.Print("Block " & blocktotal & " (" & fa.ToString("X6") & ") is an orphaned block")
                problem_counter = problem_counter + 1
            end if
        next blocktotal

        If (problem_counter > 0) then
            If MessageBox.Show("Scan completed, " & problem_counter & " orphaned blocks found." & Chr(13) & Chr(10) & "Do you want to solve the problem and erase these blocks." & Chr(13) & Chr(10) & "This does not affect your currently installed files", "Scan results", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' erase all empty blocks we found
                For blocktotal As Integer = 0 To 2047
                    If (filechains(blocktotal,4)=BlockStatus.undefined) Then
                        DataToDevice(0) = 0
                        ' The erase command carries only the two upper address bytes, so block 5
                        ' ($005000) is sent as $00, $50.
                        DataToDevice(1) = &HF1
                        fa = blocktotal * 4096
                        adrbytes = BitConverter.GetBytes(fa)
                        DataToDevice(2) = adrbytes(2)
                        DataToDevice(3) = adrbytes(1)
                        If Not (SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &HF1)) Then
                            MessageBox.Show("Erase block command has not received the expected response of the slave device", "Aborting operation", MessageBoxButtons.OK)
                            ' A failure stops partway through; blocks already erased stay erased.
                            Exit Sub
                        End If
                    End If
                Next blocktotal

            Else
                MsgBox ("Filesystem has not been altered, the problem will remain!")
            End If
        End If
        PF.Dispose()
    End Sub

    ''' <summary>
    ''' A single &amp;HF0 exchange. Failure only shows a message; nothing is returned.
    ''' </summary>
    Public Sub EraseAllFlash()
        DataToDevice(0) = &H0
        DataToDevice(1) = &HF0
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = &HF0) Then
            Debug.Print("Erase all flash request send succesfully")
        Else
            MessageBox.Show("Erase all flash command has not received the expected response of the slave device", "Problem during erase all flash request", MessageBoxButtons.OK)
        End If
    End Sub

    Public Sub Simulate_Button_Play()
        DataToDevice(0) = &H0
        DataToDevice(1) = &HA
        ' 10 is the same value as the &HA sent in byte 1.
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = 10) Then
        Else
            MessageBox.Show("Could not simulate play-button action", "Problem simulating play-button action", MessageBoxButtons.OK)
        End If

    End Sub


    ''' <summary>
    ''' Shared, so it can be called without an instance. The message combines the exception text,
    ''' the caller's module name and the name of the method where the exception was thrown, taken
    ''' from TargetSite.
    ''' </summary>
    Public Shared Sub DisplayException(ByVal moduleName As String, ByVal e As Exception)
        Dim errorMessage As String

        errorMessage = "Exception: " & e.Message & vbCrLf & _
           "Module: " & moduleName & vbCrLf & _
           "Method: " & e.TargetSite.Name

        MessageBox.Show(errorMessage, "Unexpected Exception", MessageBoxButtons.OK)

    End Sub


    ''' <summary>
    ''' Sends up to 40 characters for position x, y under command 4, ending with a zero byte. For
    ''' "HI", bytes 4 and 5 get the character codes and byte 6 gets 0. It returns True only when the
    ''' reply echoes 4, and shows a message otherwise.
    ''' </summary>
    Public Function Display(ByVal x As Byte, ByVal y As Byte, ByVal text As String) As Boolean
        Dim m As Integer
        Dim num As Integer
        Dim token As Byte

        DataToDevice(0) = 0
        DataToDevice(1) = 4             ' command= <04>
        DataToDevice(2) = x
        DataToDevice(3) = y
        num = text.Length
        ' Longer text is cut to its first 40 characters.
        If num > 40 Then num = 40   ' display max 40 had length
        For m = 0 To num-1
            token = AscW(text(m))
            DataToDevice(4 + m) = token
        Next m
        ' After the loop m equals num, so the terminator lands at 4 + num. That is index 44 for a
        ' 40-character string, and index 4 for an empty one.
        DataToDevice(4+m) = 0       ' string is terminated with a nullbyte
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = 4) Then
            Display = True
        Else
            Display = False
            MessageBox.Show("The device does not respond as expected." & Chr(13) & Chr(10) & "If you've just connected or resetted the Cassiopei" & Chr(13) & Chr(10) & _
            "then please wait 10 seconds then try again. If this" & Chr(13) & Chr(10) & "persists, reset both the Cassiopei and the CBM"  & Chr(13) & Chr(10) & "computer and then try again.", "Cassiopei does not respond", MessageBoxButtons.OK)
        End If
    End Function

    ''' <summary>
    ''' Formats each of reply bytes 2 to 4 as two decimal digits after the prefix "20", so a byte of
    ''' 5 becomes "05". It returns "unknown" when the exchange fails.
    ''' </summary>
    Public Function GetVersionInfo() As String
        DataToDevice(0) = 0
        DataToDevice(1) = 2             ' command= <02>
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = 2) Then
            GetVersionInfo = "20"+DataFromDevice(2).ToString("D2")+DataFromDevice(3).ToString("D2")+DataFromDevice(4).ToString("D2")
        Else
            GetVersionInfo = "unknown"
        End If
    End Function

    ''' <summary>
    ''' Decodes reply bytes 3 to 5 as a 24-bit big-endian value, so $01, $00, $00 gives 65536; reply
    ''' byte 2 is not used. A failure returns -1, a value the decoding can never produce.
    ''' </summary>
    Public Function TAPstatus() As Long
        DataToDevice(0) = 0
        DataToDevice(1) = 3             ' command= <03>
        If SendDataToDevice() And GetDataFromDevice() And (DataFromDevice(1) = 3) Then
            TAPstatus = DataFromDevice(3) * &H10000 + DataFromDevice(4) * &H100 + DataFromDevice(5)
        Else
            TAPstatus = -1
        End If
    End Function

    ''' <summary>
    ''' Fire and forget: no reply is read, so success cannot be checked.
    ''' </summary>
    Public Sub TAPplay()
        DataToDevice(0) = 0
        DataToDevice(1) = &H72             ' command= <72>
        SendDataToDevice()
    End Sub

    ''' <summary>
    ''' Fire and forget, like TAPplay.
    ''' </summary>
    public Sub TAPstop()
        DataToDevice(0) = 0
        DataToDevice(1) = &H73             ' command= <73>
        SendDataToDevice()
    End Sub


    ''' <summary>
    ''' Sends the low 24 bits of pos big-endian, so 70000 goes out as $01, $11, $70 and any higher
    ''' bits are dropped. No reply is read.
    ''' </summary>
    Public Sub TAPposition(ByVal pos As Long)
        DataToDevice(0) = 0
        DataToDevice(1) = &H74             ' command= <74>
        Dim posbytes() As Byte = System.BitConverter.GetBytes(pos)
        DataToDevice(2) = posbytes(2)
        DataToDevice(3) = posbytes(1)
        DataToDevice(4) = posbytes(0)
        SendDataToDevice()
    End Sub

    ''' <summary>
    ''' Overwrites 21 character positions with spaces, starting at x, y, through Display.
    ''' </summary>
    Public Sub DisplayClearline(x As Byte, y As Byte)
        Call Display(x, y,"                     ")
    End Sub

End Class

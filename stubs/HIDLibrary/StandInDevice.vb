' STAND-IN for the USB tape-emulation device, which is not here. One per process, in memory. It answers
' the commands that cls_USB_Cassiopei and cls_USB_CPIO send, in their layout (reply byte 1 echoes the
' command, data from byte 2), and keeps what it is sent: EEPROM bytes, stored files, an 8 MB flash
' image and the tape position. Nothing it returns was not sent to it first.
Namespace HIDLibrary

    ''' <summary>
    ''' Answer reads the command from report byte 1 and works on state shared through the one
    ''' Instance. A file is stored by a &amp;H20 report, which opens a new entry, followed by
    ''' &amp;H21 reports whose bytes 2-64 are appended to that entry. A &amp;H51 search selects the
    ''' next entry with the given type byte and resets the read position; the search starts afresh
    ''' when report byte 2 is zero and otherwise continues past the last match. &amp;H52 then
    ''' deletes, and &amp;H53 reads, only that selected entry. Flash starts as all &amp;HFF, as it
    ''' is after &amp;HF0.
    ''' </summary>
    Public Class StandInDevice
        Public Const VendorId As Integer = &H4D8
        Public Const ProductId As Integer = &H2
        Public Const Blocks As Integer = 2048
        Public Const BlockSize As Integer = 4096

        Public Shared ReadOnly Instance As New StandInDevice

        ''' <summary>Firmware version reported by command &amp;H02 (bytes 2-4).</summary>
        Public Shared ReadOnly Version As Byte() = {26, 1, 0}

        Public ReadOnly Eeprom(255) As Byte
        Public ReadOnly Flash(Blocks * BlockSize - 1) As Byte
        Public TapePosition As Integer
        Public TapBytesReceived As Integer

        ''' <summary>A stored file: header bytes 2-50 of its &amp;H20 report, and its data.</summary>
        Private Class Entry
            Public Header(48) As Byte
            Public Data As New List(Of Byte)
            Public ReadOnly Property TypeByte As Byte
                Get
                    Return Header(0)
                End Get
            End Property
            Public ReadOnly Property SizeInBlocks As Integer
                Get
                    Return (CInt(Header(33)) * 65536 + CInt(Header(34)) * 256 + Header(35)) \ 4092
                End Get
            End Property
        End Class

        Private ReadOnly entries As New List(Of Entry)
        Private receiving As Entry
        Private selected As Entry
        Private searchFrom As Integer
        Private extractPos As Integer

        Private Sub New()
            EraseRange(0, Flash.Length)
        End Sub

        Private Sub EraseRange(start As Integer, count As Integer)
            For i As Integer = start To start + count - 1
                Flash(i) = &HFF
            Next
        End Sub

        Private Shared Function Address(report As Byte(), at As Integer) As Integer
            Return CInt(report(at)) * 65536 + CInt(report(at + 1)) * 256 + report(at + 2)
        End Function

        ''' <summary>
        ''' Carries out one report and gives the reply, or Nothing for a command that gets none.
        ''' </summary>
        Public Function Answer(report As Byte()) As Byte()
            Dim command As Byte = report(1)
            Dim r(65) As Byte
            r(1) = command
            Select Case command
                Case &H2
                    Array.Copy(Version, 0, r, 2, 3)
                Case &H3
                    r(3) = CByte((TapePosition >> 16) And &HFF)
                    r(4) = CByte((TapePosition >> 8) And &HFF)
                    r(5) = CByte(TapePosition And &HFF)
                Case &H5
                    Dim free As Integer = Blocks
                    For Each e As Entry In entries
                        free -= e.SizeInBlocks
                    Next
                    free = Math.Max(free, 0)
                    r(2) = CByte(free And &HFF)
                    r(3) = CByte(free >> 8)
                Case &H20
                    receiving = New Entry
                    Array.Copy(report, 2, receiving.Header, 0, 49)
                    entries.Add(receiving)
                Case &H21
                    If receiving IsNot Nothing Then
                        For i As Integer = 2 To 64
                            receiving.Data.Add(report(i))
                        Next
                    End If
                Case &H23
                    TapBytesReceived += 62
                    r(1) = &H24
                    Dim level As Integer = Math.Min(TapBytesReceived, &HFFFF)
                    r(2) = CByte(level >> 8)
                    r(3) = CByte(level And &HFF)
                Case &H41
                    Dim a As Integer = Address(report, 2)
                    If a < Flash.Length Then Array.Copy(Flash, a, r, 2, Math.Min(32, Flash.Length - a))
                Case &H43
                    Dim a As Integer = Address(report, 2)
                    If a < Flash.Length Then Array.Copy(Flash, a, r, 2, Math.Min(63, Flash.Length - a))
                Case &H42
                    Dim a As Integer = Address(report, 2)
                    If a < Flash.Length Then Array.Copy(report, 5, Flash, a, Math.Min(58, Flash.Length - a))
                Case &H51
                    If report(2) = 0 Then searchFrom = 0
                    selected = Nothing
                    extractPos = 0
                    Do While searchFrom < entries.Count
                        searchFrom += 1
                        If entries(searchFrom - 1).TypeByte = report(3) Then
                            selected = entries(searchFrom - 1)
                            Exit Do
                        End If
                    Loop
                    If selected IsNot Nothing Then
                        r(2) = 1
                        Array.Copy(selected.Header, 1, r, 3, 48)
                    End If
                Case &H52
                    If selected IsNot Nothing Then
                        entries.Remove(selected)
                        If receiving Is selected Then receiving = Nothing
                        selected = Nothing
                    End If
                Case &H53
                    If selected IsNot Nothing Then
                        For i As Integer = 0 To 62
                            If extractPos < selected.Data.Count Then r(2 + i) = selected.Data(extractPos)
                            extractPos += 1
                        Next
                    End If
                Case &H54
                    Dim found As Entry = entries.Where(Function(e) e.TypeByte = report(3)).ElementAtOrDefault(report(2))
                    If found IsNot Nothing Then
                        r(2) = CByte(found.SizeInBlocks And &HFF)
                        r(3) = CByte(found.SizeInBlocks >> 8)
                    End If
                Case &H61
                    r(2) = Eeprom(report(2))
                Case &H62
                    Eeprom(report(2)) = report(3)
                Case &H72, &H73
                    Return Nothing
                Case &H74
                    TapePosition = Address(report, 2)
                    Return Nothing
                Case &HF0
                    EraseRange(0, Flash.Length)
                    entries.Clear()
                    receiving = Nothing
                    selected = Nothing
                Case &HF1
                    EraseRange(CInt(report(2)) * 65536 + CInt(report(3)) * 256, BlockSize)
            End Select
            Return r
        End Function
    End Class

End Namespace

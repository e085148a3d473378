Option Explicit On
Option Infer Off
Imports System.IO
Imports Microsoft.VisualBasic

Public Class cls_Compress
    Public CompressedFilename As String = Application.StartupPath & "/compressed_TAP.DAT"
    Public CompressedFilesize As Long = 0
    Public CompressionFactor As String = ""
    Public Escapecode As Byte

    Public Function Compress_TAP(ByVal filepath As String) As Boolean
        Dim searchbuf(256) As Byte
        Dim buf(256) As Byte
        Dim stream_compressed As FileStream
        Dim result As Boolean = False
        Dim block_cnt As Integer = 0 ' 16 kByte block counter
        Dim i As Integer
        Dim x As Integer
        Dim m As Integer 'match pointer 16 bits
        Dim mm As Integer 'match pointer 8 bits
        Dim L As Integer
        Dim n As Integer
        Dim dBytes() As Byte 'dynamic array
        Dim file_size As Long
        Dim fp As Long ' file pointer in orikginal file
        Dim no_escapecode As Boolean
        Dim frm As frm_ProgressBar

        CompressionFactor = "could not be compressed" ' Lege als Standard

        Using filestream As MemoryStream = New MemoryStream(File.ReadAllBytes(filepath))

#Region "find escape code"
            file_size = filestream.Length
            no_escapecode = True
            ' Takes the highest byte value that never occurs after the 20-byte header.
            For x = 255 To 0 Step -1

                Application.DoEvents()

                ' Prüfe, ob der Wert x bereits in der Datei in der gewählten window size vorkommt
                filestream.Position = 20 ' Header überspringen
                n = 0
                For fp = 20 To filestream.Length
                    If filestream.ReadByte() = CByte(x) Then
                        n = n + 1 ' wert ist enthalten
                        Exit For ' abbrechen
                    End If
                Next
                If n = 0 Then
                    Debug.Print("value 0x" & x.ToString("X2") & " is not found in file and therefore suited for use as an escape code.")
                    Escapecode = x ' nimm den Wert
                    no_escapecode = False
                    Exit For
                End If
            Next
#End Region

            If no_escapecode = True Then
                MessageBox.Show("This file cannot be compressed. No suitable escape code could be found.", "TAP file could not be compressed", MessageBoxButtons.OK)
                ' Returns False without creating the output file.
                Exit Function
            End If

            stream_compressed = New FileStream(CompressedFilename, FileMode.Create)

            stream_compressed.WriteByte(0) ' Platzhalter für block_cnt, eigentliche Zahl wird geschrieben, sobald feststeht, wie viele 16k Blöcke komprimiert werden können

            stream_compressed.WriteByte(0) ' Platzhalter für block_cnt
            stream_compressed.WriteByte(0) ' Platzhalter für block_cnt

            ' Init progress bar
            frm = New frm_ProgressBar
            frm.Init("Compressing .TAP file", 0, file_size - 20)
            frm.Show()


            For i = 0 To 255
                searchbuf(i) = 0
            Next

            filestream.Position = 20 ' Header überspringen
            For fp = 20 To file_size - 1

                n = 0 ' reset match length
                m = 0 ' reset match pointer
                L = 0 ' reset byte counter
                mm = 0

                buf(n) = filestream.ReadByte()

                For i = 0 To 254

                    ' A back-reference takes three bytes (escape, offset, length), so matching
                    ' stops once fewer than three bytes are left before the next 16384-byte
                    ' boundary. A token then never straddles a block header.
                    If Not (stream_compressed.Position Mod 16384 < 16381) Then
                        ' Es verbleiben weniger als 3 Bytes im Block, liesse sich nicht mehr komprimieren
                        Exit For

                    Else

                        If searchbuf(i) = buf(n) Then
                            ' the next byte in the buffer matches ..
                            If n = 0 Then
                                ' if first match of a new MATCH LENGTH
                                m = i ' remember the starting position of this match-length
                            End If
                            n = n + 1 ' count consecutive matches
                            If n > L Then ' found new match length ?

                                Try
                                    buf(n) = filestream.ReadByte() ' read next byte
                                Catch ex As Exception
                                    Debug.Print("end of file detected")
                                    Exit For
                                End Try

                                L = n ' remember match length
                                mm = m ' remember the starting position of this match-length

                            End If

                        Else ' no match
                            n = 0 ' start with next match length
                            m = 0 ' reset match start pointer
                        End If
                    End If


                Next

                ' Only matches of four or more bytes are encoded, because the three-byte token
                ' would not save anything on shorter ones.
                If L > 3 Then
                    stream_compressed.WriteByte(Escapecode)
                    stream_compressed.WriteByte(mm) 'set offset_lo
                    stream_compressed.WriteByte(L) 'set match length
                    ' The loop read one byte past the match, so step back one and leave exactly L
                    ' bytes consumed.
                    filestream.Position = filestream.Position - 1


                    ' move ring buffer content to the left
                    For i = 0 To 255 - L
                        searchbuf(i) = searchbuf(i + L)
                    Next
                    For i = 0 To L - 1
                        searchbuf(255 - i) = buf(L - 1 - i) ' verknüpfte Bytes ans Ende der searchbuf verschieben.
                    Next
                    ' Skips the rest of the matched bytes; the For loop's Next adds the final 1.
                    fp = fp + L - 1

                Else ' no compressible data found
                    stream_compressed.WriteByte(buf(0))
                    ' Gives back the bytes read while trying a match; only buf(0) stays consumed.
                    filestream.Position = filestream.Position - L

                    ' shift search buffer
                    For i = 0 To 254
                        searchbuf(i) = searchbuf(i + 1)
                    Next
                    searchbuf(255) = buf(0)

                End If


                ' Refreshes the progress bar only every 10240 input bytes.
                If (fp Mod 10240) = 0 Then
                    frm.Value(fp)
                    Application.DoEvents()
                End If

                ' Clearing the window at every block start lets each 16 KB block be decoded
                ' without the ones before it.
                If stream_compressed.Position Mod 16384 = 0 Then ' wenn der Block voll ist

                    For i = 0 To 255
                        searchbuf(i) = 0
                    Next

                    ' Writes the lower 24 bits of the input offset (after the header) big-endian.
                    ' For example, 69980 = 0x01115C gives 01 11 5C.
                    dBytes = BitConverter.GetBytes(fp - 20)
                    stream_compressed.WriteByte(dBytes(2))
                    stream_compressed.WriteByte(dBytes(1))
                    stream_compressed.WriteByte(dBytes(0))

                    block_cnt += 1 ' increment 16k block counter

                End If
            Next

            CompressedFilesize = stream_compressed.Length

            stream_compressed.Close()

            result = True
            ' Example: 50000 input bytes and a 30000-byte result give "40%".
            CompressionFactor = ((file_size - 20 - CompressedFilesize) / (file_size - 20) * 100).ToString("N0") & "%"
            Debug.Print("filename:" & Path.GetFileName(filepath) & ", real-skip=" & file_size - 20 & ", compressed=" & CompressedFilesize.ToString & " (size reduction of " & CompressionFactor & ")")
            frm.Dispose()

        End Using


        ' jetzt den Block-Zähler im File updaten
        stream_compressed = New FileStream(CompressedFilename, FileMode.Open)
        ' Overwrites the three-byte header at the start of the last block begun with FF FF FF.
        ' With block_cnt = 0, these are the three placeholder bytes at offset 0.
        stream_compressed.Seek(block_cnt * 16384L, SeekOrigin.Begin)
        stream_compressed.WriteByte(255) ' Dummy EOF
        stream_compressed.WriteByte(255) ' Dummy EOF
        stream_compressed.WriteByte(255) ' Dummy EOF
        stream_compressed.Close()

        Return result 'Datei konnte gepackt werden

    End Function

End Class

' Loads a tape image file into memory by reading its 16-byte header, translating it into display
' strings for version, machine and video system, and copying the remaining bytes into a fixed
' buffer. Init_TAP_file fills the public fields that callers can read afterward. It can also run
' cls_Compress on the same path and copy its size, factor and escape results. The header is shown
' to the user before the size and magic-word checks decide whether loading continues, and a
' progress form tracks the byte copy.
Option Explicit On
Imports System.IO

Public Class cls_TAP_file
    Dim clsCompress As cls_Compress = New cls_Compress
    ''' <summary>
    ''' Limit on the whole file size. Because Filesize is capped here, the data after the header
    ''' always fits in DataBuffer.
    ''' </summary>
    Public Const MaxTapFileSize As Double = 10 * 1024 * 1024 ' 10 Mbytes max
    Public MagicWord As String
    Public Version As String
    Public Machine As String
    Public VideoSystem As String
    ''' <summary>
    ''' The upper bound is MaxTapFileSize, so the array holds MaxTapFileSize + 1 bytes. Data is
    ''' stored from index 0, without the header.
    ''' </summary>
    Public DataBuffer(MaxTapFileSize) As Byte
    Public Filesize As Double
    ''' <summary>
    ''' Filesize minus the 16-byte header; for example, a 20-byte file gives 4 data bytes.
    ''' </summary>
    Public Datasize As Double
    Public Compressed As Boolean
    Public CompressedFilename As String
    Public CompressedFilesize As Long
    Public CompressionFactor As String
    ''' <summary>
    ''' Set only when compression succeeds, and copied from cls_Compress rather than from the
    ''' header's fourth byte.
    ''' </summary>
    Public Escapecode As Byte

    ''' <summary>
    ''' The result is True once the whole data section is copied. It is False for a short file, an
    ''' oversized file, an unrecognized header or a read error, and each of these shows a message
    ''' first.
    ''' </summary>
    Public Function Init_TAP_file(ByVal filepath As String, ByVal compress As Boolean)
        Dim I As Double
        Dim ii As Integer
        Dim ProgressForm As frm_ProgressBar
        Dim retval As Boolean
        Dim vers As Byte, mach As Byte, vids As Byte, escap As Byte
        Dim textstring As String
        If compress Then
            retval = clsCompress.Compress_TAP(filepath)
            ' If compression fails, Compressed becomes False and the compressed-file fields keep
            ' whatever values they held before.
            If retval = True Then
                Compressed = True
                CompressedFilename = clsCompress.CompressedFilename
                CompressedFilesize = clsCompress.CompressedFilesize
                CompressionFactor = clsCompress.CompressionFactor
                Escapecode = clsCompress.Escapecode
            Else
                Compressed = False
            End If
        Else
            Compressed = False
        End If

        ' Opened after compression and reads the file at filepath directly.
        Using BIN_File As FileStream = New FileStream(filepath, FileMode.Open)
            With BIN_File
                Filesize = .Length
                Datasize = Filesize - 16
                .Position = 0
            End With
            ' Checked before any header read, so the sixteen ReadByte calls cannot run past the
            ' end of the file.
            If Filesize < 16 Then
                MessageBox.Show("TAP file request denied !" & vbCrLf & "The file is shorter than a TAP header.", "TAP not supported", MessageBoxButtons.OK)
                Init_TAP_file = False
                Exit Function
            End If

            Using BIN_reader As BinaryReader = New BinaryReader(BIN_File)
                With BIN_reader
                    ' Get the magic word
                    MagicWord = ""
                    ' Header bytes 0 to 11 form the magic word, each mapped to a character through
                    ' ASCII_table.
                    For ii = 0 To 11
                        MagicWord = MagicWord & ASCII_table(.ReadByte)
                    Next
                    ' Header bytes 12 to 15 are version, machine, video system and one more byte,
                    ' read in that order.
                    vers = .ReadByte
                    mach = .ReadByte
                    vids = .ReadByte
                    escap = .ReadByte
                    ' Translate version, machine and videosystem
                    ' TAP File version
                    Select Case vers
                        Case 0
                            Version = "0"
                        Case 1
                            Version = "1"
                        Case Else
                            ' Unknown codes are shown in hex rather than rejected here; for
                            ' example, 5 becomes "0x05 = undefined".
                            Version = "0x" & vers.ToString("X2") & " = undefined"
                    End Select
                    Select Case vids
                        Case 0
                            VideoSystem = "PAL"
                        Case 1
                            VideoSystem = "NTSC"
                        Case Else
                            VideoSystem = "0x" & vids.ToString("X2") & " = undefined"
                    End Select
                    Select Case mach
                        Case 0
                            Machine = "C64"
                        Case 1
                            Machine = "VIC20"
                        Case 2
                            Machine = "C16/Plus4"
                        Case Else
                            Machine = "0x" & mach.ToString("X2") & " = undefined"
                    End Select

                    textstring = ""
                    textstring = textstring & "Magic word" & vbTab & ": " & MagicWord & vbCrLf
                    textstring = textstring & "TAP file version" & vbTab & ": " & Version & vbCrLf
                    textstring = textstring & "Machine      " & vbTab & ": " & Machine & vbCrLf
                    textstring = textstring & "Video system " & vbTab & ": " & VideoSystem & vbCrLf & vbCrLf
                    textstring = textstring & "TAP file size   " & vbTab & ": " & Filesize & " bytes" & vbCrLf
                    textstring = textstring & "Actual data size" & vbTab & ": " & Datasize & " bytes" & vbCrLf
                    If Compressed = True Then
                        textstring = textstring & "Compressed size " & vbTab & ": " & CompressedFilesize & " bytes" & vbCrLf
                        textstring = textstring & "Size reduction  " & vbTab & ": " & CompressionFactor & vbCrLf
                    End If

                    ' Shown before the size and magic checks, so the header of a rejected file is
                    ' still displayed.
                    MessageBox.Show(textstring, "TAP file info", MessageBoxButtons.OK)
                    If Filesize > MaxTapFileSize Then
                        MessageBox.Show("TAP file request denied !" & vbCrLf & "Max filesize (" & MaxTapFileSize & " bytes) exceeded.", "TAP not supported", MessageBoxButtons.OK)
                        Init_TAP_file = False
                        Exit Function
                    End If
                    ' Not applies only to the comparison, so the file is rejected if the magic
                    ' word differs or if the version is above 1.
                    If Not MagicWord = "C64-TAPE-RAW" Or vers > 1 Then
                        MessageBox.Show("TAP file request denied !" & vbCrLf & "Contact the distributor of this program for more information", "TAP not supported", MessageBoxButtons.OK)
                        Init_TAP_file = False
                        Exit Function
                    End If
                    ' TAP file is supported memory layout
                    ' =========================

                    ' Show the progressbar form 
                    ProgressForm = New frm_ProgressBar
                    ' The maximum is Datasize, which matches the range of indices the loop below
                    ' writes.
                    ProgressForm.Init("Preparing transfer", 0, Datasize)
                    ProgressForm.Show()
                    ' Fill the progress bar until loading is complete
                    For I = 0 To (Filesize - 1) - 16
                        If I Mod 1024 = 0 Then
                            ProgressForm.Value(I)
                        End If
                        ' The TAP file is mapped to DataBuffer(). 
                        Try
                            ' A read failure ends loading with False, and the bytes already copied
                            ' stay in DataBuffer.
                            DataBuffer(I) = .ReadByte()
                        Catch ex As Exception
                            MsgBox("Error: problem filling buffer")
                            Init_TAP_file = False
                            ProgressForm.Dispose()
                            Exit Function
                        End Try

                        ' Runs for every byte so the progress form can repaint and respond during
                        ' a long copy.
                        Application.DoEvents()
                    Next I
                    ' initialisation completed
                    Init_TAP_file = True
                    ' The progress form is disposed on both the success and read-error paths, and
                    ' the Using blocks close the reader and stream on every exit.
                    ProgressForm.Dispose()
                End With
            End Using
        End Using
    End Function
End Class

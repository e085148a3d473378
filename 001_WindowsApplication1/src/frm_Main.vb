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

    ''' <summary>
    ''' Constructing a Stopwatch does not start it, so elapsed time stays zero until Start is
    ''' called.
    ''' </summary>
    Dim stopWatch As New Stopwatch
    Dim int_original_window_size As Integer
    ''' <summary>
    ''' This array is Nothing, not an empty array, until it is first assigned. Check it for Nothing
    ''' before reading its length or looping over it.
    ''' </summary>
    Dim str_arr_FilesInFolder() As String
    Dim int_number_of_files_in_folder As Integer
    Dim str_EntryInFolder As String
    Dim input_filepath As String
    Dim input_filename As String
    ''' <summary>
    ''' An Integer size limits a file to 2,147,483,647 bytes.
    ''' </summary>
    Dim input_filesize As Integer
    Dim FreeSpaceOnCassiopei As Integer

    Dim DeleteButtonState As Boolean
    Dim ExtractButtonState As Boolean
    ''' <summary>
    ''' The form starts by assuming no device is connected until this flag is set to True.
    ''' </summary>
    Dim USB_device_available As Boolean = False
    ''' <summary>
    ''' This counter is unsigned, so it cannot hold a negative value. With Visual Basic's default
    ''' overflow checking, subtracting past zero raises an OverflowException instead of wrapping.
    ''' </summary>
    Dim VirtualTapCounter As UInt32 = 0
    Dim VirtualTapMode As Integer = 0
    Dim FlashTapMode As Integer

    ''' <summary>
    ''' Field initializers run after the base constructor and before InitializeComponent. That means
    ''' this object already exists when control events raised during form setup reach their
    ''' handlers.
    ''' </summary>
    Public clsUSB As New cls_USB_Cassiopei
    ''' <summary>
    ''' Created together with the form in the same way as clsUSB, so it is never Nothing while the
    ''' form is alive.
    ''' </summary>
    Public clsTAP As New cls_TAP_file

    ''' <summary>
    ''' InitializeComponent has to run before anything touches the controls. The WithEvents fields
    ''' stay Nothing until it assigns them, and assigning them is what attaches their Handles event
    ''' procedures.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even when disposing the component
        ' container throws.
        Try
            ' Managed components are released only on an explicit Dispose, where disposing is
            ' True. On the finalizer path they may already be collected, so they are left alone.
            ' The container is Nothing when no component was registered with it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

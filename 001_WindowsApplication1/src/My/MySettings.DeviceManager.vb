Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The device manager's own settings. The rest of MySettings is 002's file, linked in.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' User-scoped, so each user keeps a value of their own, starting from the default string
        ''' "0" converted to Byte 0. The tests set it to 2, turn the request option on and accept
        ''' the dialog. The added file is then listed as Commodore Plus4, which is position 2 of
        ''' ComputerModelDefinition.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property byt_CompmodelSuggestion() As Byte
            Get
                ' The indexer returns Object, so under Option Strict the value needs an explicit
                ' CType; each getter below does the same.
                Return CType(Me("byt_CompmodelSuggestion"), Byte)
            End Get
            Set
                ' Changes the value held in memory; it reaches the user's config file only when
                ' the settings are saved.
                Me("byt_CompmodelSuggestion") = Value
            End Set
        End Property

        ''' <summary>
        ''' Like the next two options, it starts as False for a user who has never set it, because
        ''' the default string "False" is converted to Boolean.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property bln_CompressTapFiles() As Boolean
            Get
                Return CType(Me("bln_CompressTapFiles"), Boolean)
            End Get
            Set
                Me("bln_CompressTapFiles") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property bln_ShowFilesForAllComputermodels() As Boolean
            Get
                Return CType(Me("bln_ShowFilesForAllComputermodels"), Boolean)
            End Get
            Set
                Me("bln_ShowFilesForAllComputermodels") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property bln_RequestComputermodel() As Boolean
            Get
                Return CType(Me("bln_RequestComputermodel"), Boolean)
            End Get
            Set
                Me("bln_RequestComputermodel") = Value
            End Set
        End Property

        ''' <summary>
        ''' The tests see this hold the path last picked with btn_SelectVirtual_TAP_File. The picked
        ''' PRG path goes to str_UsedDirectLoadFile instead, which is declared in the other part of
        ''' the class.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property str_UsedDirectLoadTapFile() As String
            Get
                Return CType(Me("str_UsedDirectLoadTapFile"), String)
            End Get
            Set
                Me("str_UsedDirectLoadTapFile") = Value
            End Set
        End Property
    End Class
End Namespace

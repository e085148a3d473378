Public Module mod_ComputerModel

    ''' <summary>
    ''' The computer models, in the order of 002's model list with the video system left out
    ''' (001 keeps PAL/NTSC apart in cmb_SettingComputerModel_PalNtsc). A model's position is its
    ''' number: the high nibble of a file's type byte and the EEPROM setting.
    ''' </summary>
    Public ReadOnly ComputerModelDefinition As String() = {"Commodore 64", "Commodore VIC 20", "Commodore Plus4", "Commodore C16", "Commodore PET 3032"}

    Public ReadOnly VideoSystemDefinition As String() = {"PAL", "NTSC"}

End Module

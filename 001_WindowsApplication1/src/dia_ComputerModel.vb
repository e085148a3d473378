''' <summary>
''' Lets the user pick a computer model from ComputerModelDefinition, starting from the saved
''' suggestion. Each selection change updates CompModel, which callers read after the dialog closes;
''' OK also saves it as the next suggestion, while Cancel leaves the setting unchanged.
''' </summary>
Public Class dia_ComputerModel

    Public CompModel As Byte

    Private Sub dia_ComputerModel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cmb_SettingComputerModel.Items.Clear()
        For Each ComputerModel As String In ComputerModelDefinition
            cmb_SettingComputerModel.Items.Add(ComputerModel) 'fill the combobox with all our items
        Next
        CompModel = My.Settings.byt_CompmodelSuggestion
        ' The saved suggestion must be a valid index into the list just filled, because setting
        ' SelectedIndex here also raises SelectedIndexChanged.
        cmb_SettingComputerModel.SelectedIndex = CompModel
    End Sub

    Sub SetFilename(Filepath As String)
        txt_Filename.Text = System.IO.Path.GetFileName(Filepath)
    End Sub

    Private Sub cmb_SettingComputerModel_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_SettingComputerModel.SelectedIndexChanged
        CompModel = CByte(cmb_SettingComputerModel.SelectedIndex)
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' The choice is persisted only on OK.
        My.Settings.byt_CompmodelSuggestion = CompModel
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class

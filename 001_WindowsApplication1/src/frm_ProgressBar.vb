''' <summary>
''' Small window that shows how far a long device job has come.
''' </summary>
Public Class frm_ProgressBar
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

    Public Sub New()
        lbl_Title = New System.Windows.Forms.Label With {.Location = New System.Drawing.Point(12, 9), .Size = New System.Drawing.Size(360, 20)}
        ProgressBar1 = New System.Windows.Forms.ProgressBar With {.Location = New System.Drawing.Point(12, 32), .Size = New System.Drawing.Size(360, 23)}
        Controls.Add(lbl_Title)
        Controls.Add(ProgressBar1)
        ClientSize = New System.Drawing.Size(384, 67)
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Text = "Please wait"
    End Sub

    Public Sub Init(title As String, minimum As Double, maximum As Double)
        lbl_Title.Text = title
        ProgressBar1.Minimum = CInt(minimum)
        ProgressBar1.Maximum = CInt(Math.Max(minimum, maximum))
        ProgressBar1.Value = ProgressBar1.Minimum
    End Sub

    ''' <summary>
    ''' Moves the bar to v, kept within the range that Init set.
    ''' </summary>
    Public Sub Value(v As Double)
        ProgressBar1.Value = CInt(Math.Min(Math.Max(v, ProgressBar1.Minimum), ProgressBar1.Maximum))
    End Sub

End Class

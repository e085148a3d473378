Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread, and answers the modal dialogs that the program opens there:
''' a file dialog with the path given to Choose, any other with Answer. The captions of the
''' dialogs answered are kept in Shown.
''' </summary>
Public Module UI
    Public Answer As DialogResult = DialogResult.Yes
    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly chosen As New Queue(Of KeyValuePair(Of FileDialog, String))
    Private thread As Thread

    Public Sub Choose(dialog As FileDialog, path As String)
        chosen.Enqueue(New KeyValuePair(Of FileDialog, String)(dialog, path))
    End Sub

    Private Sub Answer_Dialogs(sender As Object, e As EventArgs)
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not form.Modal Then Continue For
            If form.Controls.OfType(Of ComboBox)().Any() AndAlso chosen.Count > 0 Then
                ' A file dialog (Mono's own form): type the path and press Open/Save.
                Dim pick = chosen.Dequeue()
                Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pick.Key)
                CType(field("fileNameComboBox"), ComboBox).Text = pick.Value
                ' Pressed after this tick, so that a question the dialog asks gets answered too.
                form.BeginInvoke(New Action(AddressOf CType(field("openSaveButton"), Button).PerformClick))
            Else
                Shown.Add(form.Text)
                form.DialogResult = Answer
            End If
        Next
    End Sub

    Private Sub Loop_Work()
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, AddressOf Answer_Dialogs
        timer.Start()
        For Each action As Action In work.GetConsumingEnumerable()
            action()
        Next
    End Sub

    ''' <summary>
    ''' Runs the action on the UI thread and passes on what it throws.
    ''' </summary>
    Public Sub Run(action As Action)
        If thread Is Nothing Then
            thread = New Thread(AddressOf Loop_Work) With {.IsBackground = True}
            thread.SetApartmentState(ApartmentState.STA)
            thread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             Shown.Clear()
                             Answer = DialogResult.Yes
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Raises a control's or menu item's Click as a user's click does, on any tab page.
    ''' </summary>
    Public Sub Click(item As Object)
        item.GetType().GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Shows the program's main form as the program starts it (Load, then tmr_Startup), once, and
    ''' waits until the start sequence has enabled the buttons.
    ''' </summary>
    Public Function Start(Of T As Form)(form As T, started As Func(Of Boolean)) As T
        If Not form.Visible Then
            form.Show()
            Pump(started)
        End If
        Return form
    End Function

    ''' <summary>
    ''' Lets the program's timers and events run until the condition holds (10 s at most).
    ''' </summary>
    Public Sub Pump(condition As Func(Of Boolean))
        Dim until As Date = Date.Now.AddSeconds(10)
        Do While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Assert.True(condition(), "timed out")
    End Sub

    ''' <summary>
    ''' Runs the job with the device pulled out at the job's first pause for events (the timer is
    ''' due by then), and plugs it back in after. Shown keeps only the job's dialogs.
    ''' </summary>
    Public Function Unplugged(device As HIDLibrary.HidDevice, job As Func(Of Boolean)) As Boolean
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 1}
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   device.IsOpen = False
                               End Sub
        timer.Start()
        Thread.Sleep(5)
        Shown.Clear()
        Try
            Return job()
        Finally
            device.Open()
        End Try
    End Function

    ''' <summary>
    ''' A new file in the temp folder with the given bytes.
    ''' </summary>
    Public Function Temp_File(name As String, data As Byte()) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cassiopei-tests")
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        IO.File.WriteAllBytes(path, data)
        Return path
    End Function

    ''' <summary>
    ''' A PRG file: load address $0801, then the given number of data bytes counting up from seed.
    ''' </summary>
    Public Function Prg(name As String, length As Integer, seed As Byte) As String
        Dim data(length + 1) As Byte
        data(0) = 1
        data(1) = 8
        For i As Integer = 2 To length + 1
            data(i) = CByte((seed + i) Mod 256)
        Next
        Return Temp_File(name, data)
    End Function
End Module

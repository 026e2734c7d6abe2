' The jobs of ../shared/JOBS.md, run through the real frmUSB and HID module on the mcHID stand-in:
' each test plugs stand-in devices in by making their folders under MCHID_DEVICES.
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh random folder for each test instance; each subfolder stands for one plugged-in
    ''' device named vendor-product in decimal.
    ''' </summary>
    Private ReadOnly Devices As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private Form As frmUSB
    ''' <summary>
    ''' Filled by AnsweringDialogs; tests search it for prompts and for MessageBoxTitle.
    ''' </summary>
    Private ReadOnly Dialogs As New List(Of String)
    ' MsgBox titles its box with the program's name; Mono draws the message itself, not as a control.
    Private Const MessageBoxTitle As String = "iHIDVB2008"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own device folder, set in
    ''' the environment before any form connects.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Devices)
        Environment.SetEnvironmentVariable("MCHID_DEVICES", Devices)
    End Sub

    ''' <summary>
    ''' The form is closed first; Delete with True also removes the device subfolders and their
    ''' files.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Close()
        Directory.Delete(Devices, True)
    End Sub

    Private Sub Start()
        ' Devices plugged before this call are reported at start-up, as the first test checks.
        Form = New frmUSB
        Form.Show()
    End Sub

    ' Pumps the window's messages until the condition holds, at most five seconds.
    Private Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        ' DoEvents lets the form handle queued messages, mcHID's notifications among them. The
        ' condition is tested once more after the loop, so a late success still counts. It returns
        ' False after about five seconds.
        Dim deadline As Date = Date.Now.AddSeconds(5)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ' Gives the stand-in time to report what it would report.
    Private Sub Pump()
        Dim later As Date = Date.Now.AddMilliseconds(300)
        ' The condition depends only on the clock, so this always pumps for about 300 ms and never
        ' fails.
        WaitFor(Function() Date.Now > later)
    End Sub

    ''' <summary>
    ''' The default name matches the form's default IDs, 6017 and 2000.
    ''' </summary>
    Private Function Plug(Optional ByVal name As String = "6017-2000") As String
        Dim folder As String = Path.Combine(Devices, name)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private Function Log() As String
        Return Form.txtInfo.Text
    End Function

    Private Function PlugAndWait() As String
        Dim folder As String = Plug()
        ' Waits for the plug report, then pumps 300 ms more before tests add reports to the
        ' returned folder or read from it.
        Assert.True(WaitFor(Function() Log.Contains("Device plugged in @ ")))
        Pump()
        Return folder
    End Function

    ' Answers each dialog that opens while the action runs: the input box gets the answer, or is
    ' cancelled when it is Nothing; a message box is closed. Their titles and the texts of their
    ' controls go to Dialogs.
    Private Sub AnsweringDialogs(ByVal answer As String, ByVal action As Action)
        ' A Windows Forms timer ticks on the UI thread, so it still runs while the action is
        ' blocked inside a modal dialog's message loop.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms
                                       ' Skips the main form and hidden forms; each tick handles
                                       ' at most the first visible other form.
                                       If dialog Is Form OrElse Not dialog.Visible Then Continue For
                                       ' A message box has no TextBox and gets OK. An input box
                                       ' gets the answer; a Nothing answer clicks Cancel instead,
                                       ' so "" empties the box and confirms it.
                                       Dim buttonText As String = "OK"
                                       Dialogs.Add(dialog.Text)
                                       For Each control As Control In dialog.Controls
                                           Dialogs.Add(control.Text)
                                           If TypeOf control Is TextBox Then
                                               control.Text = answer
                                               If answer Is Nothing Then buttonText = "Cancel"
                                           End If
                                       Next
                                       For Each control As Control In dialog.Controls
                                           If TypeOf control Is Button AndAlso control.Text = buttonText Then CType(control, Button).PerformClick()
                                       Next
                                       ' Stops here because the click closes the dialog and
                                       ' changes Application.OpenForms.
                                       Exit For
                                   Next
                               End Sub
        timer.Start()
        action()
        ' Once the action returns, no later dialog is answered.
        timer.Dispose()
    End Sub

    <Fact>
    Public Sub StartShowsTheSettingsAndConnects()
        Plug()
        Start()
        Assert.Equal("iHID by Jordan", Form.Text)
        Assert.Equal({"6017", "2000", "32", "32"}, {Form.txtVendorID.Text, Form.txtProductID.Text, Form.txtBufferInSize.Text, Form.txtBufferOutSize.Text})
        ' One entry for each byte of the 32-byte output buffer.
        Assert.Equal(32, Form.lstReport.Items.Count)
        Assert.True(WaitFor(Function() Log.Contains("Device plugged in @ ")))
    End Sub

    <Fact>
    Public Sub PluggingInTheDeviceShowsItAndIgnoresOthers()
        Start()
        Plug("1234-5678")
        Pump()
        ' A device with other IDs leaves the log empty.
        Assert.Equal("", Log)
        PlugAndWait()
        Assert.Equal("1", Form.txtConnects.Text)
        Assert.True(Form.picPluggedIn.Visible)
        Assert.False(Form.picUnplugged.Visible)
        Assert.True(Form.cmdSendReport.Enabled And Form.cmdPause.Enabled)
        Assert.False(Form.cmdResume.Enabled)
    End Sub

    <Fact>
    Public Sub UnpluggingTheDeviceShowsIt()
        Start()
        Dim folder As String = PlugAndWait()
        Directory.Delete(folder, True)
        Assert.True(WaitFor(Function() Log.Contains("Device unplugged @ ")))
        Assert.True(Form.picUnplugged.Visible)
        Assert.False(Form.picPluggedIn.Visible)
        Assert.False(Form.cmdSendReport.Enabled Or Form.cmdPause.Enabled Or Form.cmdResume.Enabled)
    End Sub

    <Fact>
    Public Sub AnInputReportIsLoggedAndCounted()
        Start()
        Dim folder As String = PlugAndWait()
        File.AppendAllText(Path.Combine(folder, "in"), "1 2 3 255" & vbLf)
        Assert.True(WaitFor(Function() Form.txtRX.Text = "1"))
        ' lines(0) holds the plug message, so the receive header is lines(1).
        Dim lines As String() = Log.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.StartsWith("Report Recieved @ ", lines(1))
        Assert.Equal({"Buffer 0 = 1", "Buffer 1 = 2", "Buffer 2 = 3", "Buffer 3 = 255", "Buffer 4 = 0"}, lines.Skip(2).Take(5))
        ' One line for each byte of the 32-byte input buffer.
        Assert.Equal(32, lines.Count(Function(line) line.StartsWith("Buffer ")))
    End Sub

    <Fact>
    Public Sub PauseHoldsInputReportsBackAndResumeLetsThemThrough()
        Start()
        Dim reports As String = Path.Combine(PlugAndWait(), "in")
        Form.cmdPause.PerformClick()
        ' A report written while paused is never logged, even after Resume; only the later report
        ' 6 appears.
        File.AppendAllText(reports, "5" & vbLf)
        Pump()
        Assert.Equal("0", Form.txtRX.Text)
        Assert.True(Form.cmdResume.Enabled)
        Form.cmdResume.PerformClick()
        File.AppendAllText(reports, "6" & vbLf)
        Assert.True(WaitFor(Function() Form.txtRX.Text = "1"))
        Assert.Contains("Buffer 0 = 6", Log)
        Assert.DoesNotContain("Buffer 0 = 5", Log)
    End Sub

    Private Sub ClickEntry(ByVal index As Integer, ByVal answer As String)
        Form.lstReport.SelectedIndex = index
        ' OnClick is protected, so it is raised through reflection; SelectedIndex is set first to
        ' pick the entry the handler edits.
        AnsweringDialogs(answer, Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.lstReport, {EventArgs.Empty}))
    End Sub

    <Fact>
    Public Sub ClickingAnEntryEditsTheOutputByte()
        Start()
        ' Entries start at their own index, so entry 3 goes from 3 to 200.
        ClickEntry(3, "200")
        Assert.Contains("Enter byte data for BufferOut(3)", Dialogs)
        Assert.Equal("200", Form.lstReport.Items(3).ToString)
    End Sub

    <Fact>
    Public Sub AnEmptyAnswerOrCancelKeepsTheByteAndAValueOutOfRangeGivesAMessage()
        Start()
        ' Empty and cancelled answers both keep 3. 256 does not fit in a byte, so it must bring up
        ' a message box.
        ClickEntry(3, "")
        ClickEntry(3, Nothing)
        Assert.Equal("3", Form.lstReport.Items(3).ToString)
        ' Cleared so that only the out-of-range answer can supply the title.
        Dialogs.Clear()
        ClickEntry(3, "256")
        Assert.Equal("3", Form.lstReport.Items(3).ToString)
        Assert.Contains(MessageBoxTitle, Dialogs)
    End Sub

    <Fact>
    Public Sub SendWritesTheOutputReportToTheDevice()
        Start()
        Dim folder As String = PlugAndWait()
        Form.lstReport.Items(0) = CByte(99)
        Form.cmdSendReport.PerformClick()
        ' Entry 0 changed to 99 and entries 1 to 31 still at their index give "99 1 2 … 31".
        Assert.Equal("99 " & String.Join(" ", Enumerable.Range(1, 31)), File.ReadAllText(Path.Combine(folder, "out")).TrimEnd())
        Assert.Contains("Report Sent @ ", Log)
        Assert.Contains("Buffer 0 = 99" & vbCrLf & "Buffer 1 = 1", Log)
        Assert.Equal("1", Form.txtTX.Text)
    End Sub

    <Fact>
    Public Sub UpdateReconnectsWithTheNewSettings()
        Start()
        PlugAndWait()
        ' A second device, matching the new IDs, is plugged before Update.
        Dim reports As String = Path.Combine(Plug("40000-50000"), "in")
        Form.txtVendorID.Text = "40000"
        Form.txtProductID.Text = "50000"
        Form.txtBufferInSize.Text = "40"
        Form.txtBufferOutSize.Text = "8"
        ' The answer "" closes any message box Update shows.
        AnsweringDialogs("", Sub() Form.cmdUpdate.PerformClick())
        Assert.Equal(8, Form.lstReport.Items.Count)
        ' StartsWith and a connect count of 1 show that Update starts a fresh log and count. An
        ' input size of 40 makes the last logged byte Buffer 39; an output size of 8 leaves 8
        ' entries.
        Assert.True(WaitFor(Function() Log.StartsWith("Device plugged in @ ")))
        Pump()
        File.AppendAllText(reports, "7 8 9" & vbLf)
        Assert.True(WaitFor(Function() Form.txtRX.Text = "1"))
        Assert.Equal("1", Form.txtConnects.Text)
        Assert.Contains("Buffer 0 = 7" & vbCrLf & "Buffer 1 = 8" & vbCrLf, Log)
        Assert.EndsWith("Buffer 39 = 0" & vbCrLf, Log)
    End Sub

    <Fact>
    Public Sub UpdateWithTextThatIsNoNumberGivesAMessage()
        Start()
        ' Text that is no number is refused with a message, and the list keeps its 32 entries.
        Form.txtBufferOutSize.Text = "many"
        AnsweringDialogs("", Sub() Form.cmdUpdate.PerformClick())
        Assert.Contains(MessageBoxTitle, Dialogs)
        Assert.Equal(32, Form.lstReport.Items.Count)
    End Sub

    <Fact>
    Public Sub TheSchematicLinkOpensTheSchematicWindow()
        Start()
        ' OnLinkClicked is protected, so the click on the first link is raised through reflection.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.LinkLabel1, {New LinkLabelLinkClickedEventArgs(Form.LinkLabel1.Links(0))})
        Dim schematic As frmUSB_Schematic = Application.OpenForms.OfType(Of frmUSB_Schematic).Single
        Assert.True(schematic.Visible)
        Assert.NotNull(schematic.picSchematic.Image)
        schematic.Close()
    End Sub

    <Fact>
    Public Sub TheWebLinksOpenTheirPagesInTheBrowser()
        Dim opened As String = Path.Combine(Devices, "opened")
        ' The script records every URL it is given; putting its folder first on PATH makes it the
        ' xdg-open that gets called.
        File.WriteAllText(Path.Combine(Devices, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(Devices, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Devices & ":" & Environment.GetEnvironmentVariable("PATH"))
        Start()
        Dim click As Reflection.MethodInfo = GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        click.Invoke(Form.LinkLabel2, {New LinkLabelLinkClickedEventArgs(Form.LinkLabel2.Links(0))})
        click.Invoke(Form.LinkLabel3, {New LinkLabelLinkClickedEventArgs(Form.LinkLabel3.Links(0))})
        ' Two clicks must give three URLs, so one link opens two pages; sorting by length makes
        ' the check independent of order.
        Assert.True(WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 3))
        Assert.Equal({"http://forum.example", "http://forum.example/phpbb3/viewtopic.php?f=39&t=288", "http://forum.example/phpbb3/viewtopic.php?f=39&t=288"}, File.ReadAllLines(opened).OrderBy(Function(url) url.Length))
    End Sub

    <Fact>
    Public Sub ClosingTheWindowDisconnects()
        Start()
        PlugAndWait()
        Form.Close()
        ' A zero handle shows closing released the hook. Starting a second form and seeing the
        ' device again shows it can reconnect.
        Assert.Equal(IntPtr.Zero, HostWindow.Handle)
        Start()
        Assert.True(WaitFor(Function() Log.Contains("Device plugged in @ ")))
    End Sub
End Class

''' <summary>
''' Lets the user pick a USB HID device by vendor and product ID and report sizes, then tracks that
''' device and exchanges reports with it. UpdateUSB_IDs parses the text boxes into the shared ID and
''' size fields and resizes both buffers. Load and cmdUpdate then pass the form handle to
''' ConnectToHID. The public On* handlers update the log, counters and button states, with OnPlugged
''' and OnUnplugged acting only when the handle's IDs match the stored ones. Sending copies the
''' list's bytes into BufferOut and hands slot 0 to hidWriteEx.
''' </summary>
Public Class frmUSB
    Dim VendorID As Int32
    Dim ProductID As Int32
    Dim BufferIn() As Byte
    Dim BufferOut() As Byte
    Dim BufferInSize As Byte
    Dim BufferOutSize As Byte

    Private Sub UpdateUSB_IDs()
        Dim cnter As Integer

        Try
            ' Implicit Text-to-Int32 conversion throws on non-numeric text, which lands in the
            ' Catch below.
            VendorID = txtVendorID.Text
            ProductID = txtProductID.Text

            ' ReDim takes an upper bound, so a size of 8 gives 9 elements, 0 to 8; slot 0 is the
            ' extra byte ahead of the data.
            ReDim BufferIn(CByte(txtBufferInSize.Text))

            ' CByte limits sizes to 0 to 255. Bad or out-of-range text throws to the message box,
            ' leaving any fields already assigned above updated; each buffer changes with its size.
            BufferInSize = CByte(txtBufferInSize.Text)
            ReDim BufferOut(CByte(txtBufferOutSize.Text))
            BufferOutSize = CByte(txtBufferOutSize.Text)

            ' Seeds one entry per output byte with its own index, so size 4 lists "0","1","2","3"
            ' until edited.
            lstReport.Items.Clear()
            For cnter = 0 To BufferOutSize - 1
                lstReport.Items.Add(Trim(Str(cnter)))
            Next

            txtInfo.Clear()
            ' The connect, RX and TX counters restart at zero whenever the IDs are reapplied.
            txtConnects.Text = "0"
            txtRX.Text = "0"
            txtTX.Text = "0"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmUSB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.Deployment.Application.ApplicationDeployment.IsNetworkDeployed Then
            Me.Text = "iHID by Jordan Vr " & My.Application.Deployment.CurrentVersion.ToString
        End If

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

        UpdateUSB_IDs()
        ConnectToHID(Me.Handle)
    End Sub

    Private Sub frmUSB_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        DisconnectFromHID()
    End Sub

    Public Sub OnPlugged(ByVal pHandle As Int32)
        ' And does not short-circuit, so both IDs are read from the handle even when the vendor
        ' already differs.
        If hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID Then
            txtInfo.AppendText("Device plugged in @ " & Date.Now & ControlChars.NewLine)
            txtConnects.Text = Trim(Str((CLng(txtConnects.Text) + 1)))
            picPluggedIn.Visible = True
            picUnplugged.Visible = False
            cmdSendReport.Enabled = True
            cmdPause.Enabled = True
            cmdResume.Enabled = False
        End If
    End Sub

    Public Sub OnUnplugged(ByVal pHandle As Int32)
        If hidGetVendorID(pHandle) = VendorID And hidGetProductID(pHandle) = ProductID Then
            ' Read notification is turned off by looking up the handle for the stored IDs, not by
            ' using pHandle.
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), False)
            txtInfo.AppendText("Device unplugged @ " & Date.Now & ControlChars.NewLine)
            picPluggedIn.Visible = False
            picUnplugged.Visible = True
            cmdSendReport.Enabled = False
            cmdPause.Enabled = False
            cmdResume.Enabled = False
        End If
    End Sub

    Public Sub OnChanged()
        ' Unlike the plug handlers, this checks no IDs and re-enables notification for the stored
        ' device on any change.
        hidSetReadNotify(hidGetHandle(VendorID, ProductID), True)
    End Sub

    Public Sub OnRead(ByVal pHandle As Int32)
        Dim cnter As Integer

        ' Data bytes are shown from index 1, so BufferIn(1) is logged as "Buffer 0" and slot 0 is
        ' never shown.
        If hidRead(pHandle, BufferIn(0)) = True Then
            txtInfo.AppendText("Report Recieved @ " & Date.Now & ControlChars.NewLine)
            For cnter = 1 To BufferInSize
                txtInfo.AppendText("Buffer " & Trim(Str(cnter - 1)) & " = " & Trim(Str(BufferIn(cnter))) & ControlChars.NewLine)
            Next
            txtRX.Text = Trim(Str(CLng(txtRX.Text) + 1))
        End If
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        ' Disconnecting before the fields change and reconnecting after keeps the connection using
        ' one consistent set of IDs.
        DisconnectFromHID()
        UpdateUSB_IDs()
        ConnectToHID(Me.Handle)
    End Sub

    Private Sub lstReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstReport.Click
        Dim index As Integer
        Dim result As String

        index = lstReport.SelectedIndex
        If (index = -1) Then
            Exit Sub
        End If

        Try
            result = InputBox("Enter byte data for BufferOut(" & Trim(Str(index)) & ")", "Edit Output Report Buffer", Trim(Str(lstReport.Items(index))))
            ' An empty result, as from Cancel, leaves the entry unchanged; text outside 0 to 255
            ' makes CByte throw into the message box.
            If result <> "" Then
                lstReport.Items(index) = CByte(result)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdSendReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendReport.Click
        Dim cnter As Integer

        Application.DoEvents()

        ' Slot 0 is always sent as 0; list items fill slots 1 onward, so default items
        ' "0","1","2","3" send 0,0,1,2,3.
        BufferOut(0) = 0
        For cnter = 1 To BufferOutSize
            BufferOut(cnter) = CByte(lstReport.Items(cnter - 1))
        Next

        Try
            ' Only the first element is passed, so the whole BufferOut array from index 0 makes up
            ' the report.
            hidWriteEx(VendorID, ProductID, BufferOut(0))

            txtInfo.AppendText("Report Sent @ " & Date.Now & ControlChars.NewLine)
            For cnter = 1 To BufferOutSize
                txtInfo.AppendText("Buffer " & Trim(Str(cnter - 1)) & " = " & Trim(Str(BufferOut(cnter))) & ControlChars.NewLine)
            Next
            txtTX.Text = Trim(Str(CLng(txtTX.Text) + 1))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        DisconnectFromHID()
        End
    End Sub

    Private Sub cmdPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPause.Click
        ' The buttons are switched before the call, so they stay switched even when the call
        ' throws.
        cmdResume.Enabled = True
        cmdPause.Enabled = False

        Try
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), False)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdResume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResume.Click
        cmdResume.Enabled = False
        cmdPause.Enabled = True
        Try
            hidSetReadNotify(hidGetHandle(VendorID, ProductID), True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        System.Diagnostics.Process.Start("xdg-open", "http://forum.example")
        System.Diagnostics.Process.Start("xdg-open", "http://forum.example/phpbb3/viewtopic.php?f=39&t=288")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        frmUSB_Schematic.Show()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        System.Diagnostics.Process.Start("xdg-open", "http://forum.example/phpbb3/viewtopic.php?f=39&t=288")
    End Sub
End Class

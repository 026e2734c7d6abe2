<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSB
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUSB))
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtVendorID = New System.Windows.Forms.TextBox
        Me.txtProductID = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtBufferInSize = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtBufferOutSize = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.lstReport = New System.Windows.Forms.ListBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmdSendReport = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdPause = New System.Windows.Forms.Button
        Me.cmdResume = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtRX = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTX = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.picUnplugged = New System.Windows.Forms.PictureBox
        Me.picPluggedIn = New System.Windows.Forms.PictureBox
        Me.txtConnects = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label12 = New System.Windows.Forms.Label
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'txtInfo
        '
        Me.txtInfo.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(12, 23)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtInfo.Size = New System.Drawing.Size(389, 580)
        Me.txtInfo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(498, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "VendorID"
        '
        'txtVendorID
        '
        Me.txtVendorID.Location = New System.Drawing.Point(576, 24)
        Me.txtVendorID.Name = "txtVendorID"
        Me.txtVendorID.Size = New System.Drawing.Size(85, 20)
        Me.txtVendorID.TabIndex = 2
        Me.txtVendorID.Text = "6017"
        '
        'txtProductID
        '
        Me.txtProductID.Location = New System.Drawing.Point(576, 50)
        Me.txtProductID.Name = "txtProductID"
        Me.txtProductID.Size = New System.Drawing.Size(85, 20)
        Me.txtProductID.TabIndex = 4
        Me.txtProductID.Text = "2000"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(498, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ProductID"
        '
        'txtBufferInSize
        '
        Me.txtBufferInSize.Location = New System.Drawing.Point(576, 76)
        Me.txtBufferInSize.Name = "txtBufferInSize"
        Me.txtBufferInSize.Size = New System.Drawing.Size(85, 20)
        Me.txtBufferInSize.TabIndex = 6
        Me.txtBufferInSize.Text = "32"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(498, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "BufferInSize"
        '
        'txtBufferOutSize
        '
        Me.txtBufferOutSize.Location = New System.Drawing.Point(576, 102)
        Me.txtBufferOutSize.Name = "txtBufferOutSize"
        Me.txtBufferOutSize.Size = New System.Drawing.Size(85, 20)
        Me.txtBufferOutSize.TabIndex = 8
        Me.txtBufferOutSize.Text = "32"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(498, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "BufferOutSize"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Location = New System.Drawing.Point(576, 184)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(85, 26)
        Me.cmdUpdate.TabIndex = 9
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'lstReport
        '
        Me.lstReport.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstReport.FormattingEnabled = True
        Me.lstReport.ItemHeight = 16
        Me.lstReport.Location = New System.Drawing.Point(407, 23)
        Me.lstReport.Name = "lstReport"
        Me.lstReport.ScrollAlwaysVisible = True
        Me.lstReport.Size = New System.Drawing.Size(85, 580)
        Me.lstReport.TabIndex = 13
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(404, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Output Report"
        '
        'cmdSendReport
        '
        Me.cmdSendReport.Enabled = False
        Me.cmdSendReport.Location = New System.Drawing.Point(407, 609)
        Me.cmdSendReport.Name = "cmdSendReport"
        Me.cmdSendReport.Size = New System.Drawing.Size(85, 26)
        Me.cmdSendReport.TabIndex = 15
        Me.cmdSendReport.Text = "Send"
        Me.cmdSendReport.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(580, 609)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(85, 26)
        Me.cmdExit.TabIndex = 16
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'cmdPause
        '
        Me.cmdPause.Enabled = False
        Me.cmdPause.Location = New System.Drawing.Point(12, 609)
        Me.cmdPause.Name = "cmdPause"
        Me.cmdPause.Size = New System.Drawing.Size(85, 26)
        Me.cmdPause.TabIndex = 17
        Me.cmdPause.Text = "Pause"
        Me.cmdPause.UseVisualStyleBackColor = True
        '
        'cmdResume
        '
        Me.cmdResume.Enabled = False
        Me.cmdResume.Location = New System.Drawing.Point(316, 609)
        Me.cmdResume.Name = "cmdResume"
        Me.cmdResume.Size = New System.Drawing.Size(85, 26)
        Me.cmdResume.TabIndex = 18
        Me.cmdResume.Text = "Resume"
        Me.cmdResume.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Status/Updates"
        '
        'txtRX
        '
        Me.txtRX.Location = New System.Drawing.Point(576, 267)
        Me.txtRX.Name = "txtRX"
        Me.txtRX.ReadOnly = True
        Me.txtRX.Size = New System.Drawing.Size(85, 20)
        Me.txtRX.TabIndex = 21
        Me.txtRX.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(498, 270)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Reports In"
        '
        'txtTX
        '
        Me.txtTX.Location = New System.Drawing.Point(576, 293)
        Me.txtTX.Name = "txtTX"
        Me.txtTX.ReadOnly = True
        Me.txtTX.Size = New System.Drawing.Size(85, 20)
        Me.txtTX.TabIndex = 23
        Me.txtTX.Text = "0"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(498, 296)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Reports Out"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(498, 382)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(94, 13)
        Me.LinkLabel2.TabIndex = 29
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Program feedback"
        '
        'picUnplugged
        '
        Me.picUnplugged.Image = CType(resources.GetObject("picUnplugged.Image"), System.Drawing.Image)
        Me.picUnplugged.Location = New System.Drawing.Point(596, 128)
        Me.picUnplugged.Name = "picUnplugged"
        Me.picUnplugged.Size = New System.Drawing.Size(49, 50)
        Me.picUnplugged.TabIndex = 30
        Me.picUnplugged.TabStop = False
        '
        'picPluggedIn
        '
        Me.picPluggedIn.Image = CType(resources.GetObject("picPluggedIn.Image"), System.Drawing.Image)
        Me.picPluggedIn.Location = New System.Drawing.Point(596, 128)
        Me.picPluggedIn.Name = "picPluggedIn"
        Me.picPluggedIn.Size = New System.Drawing.Size(49, 50)
        Me.picPluggedIn.TabIndex = 31
        Me.picPluggedIn.TabStop = False
        Me.picPluggedIn.Visible = False
        '
        'txtConnects
        '
        Me.txtConnects.Location = New System.Drawing.Point(576, 241)
        Me.txtConnects.Name = "txtConnects"
        Me.txtConnects.ReadOnly = True
        Me.txtConnects.Size = New System.Drawing.Size(85, 20)
        Me.txtConnects.TabIndex = 33
        Me.txtConnects.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(498, 244)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Connects"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(498, 219)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 16)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "History"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(498, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Settings"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(498, 360)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(82, 13)
        Me.LinkLabel1.TabIndex = 36
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "USB Schematic"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(498, 335)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 16)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Links"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(498, 404)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(96, 13)
        Me.LinkLabel3.TabIndex = 38
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Swordfish Example"
        '
        'frmUSB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 642)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtConnects)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.picPluggedIn)
        Me.Controls.Add(Me.picUnplugged)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.txtTX)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtRX)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmdResume)
        Me.Controls.Add(Me.cmdPause)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdSendReport)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lstReport)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.txtBufferOutSize)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBufferInSize)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtProductID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtVendorID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtInfo)
        Me.MaximizeBox = False
        Me.Name = "frmUSB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "iHID by Jordan"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtVendorID As System.Windows.Forms.TextBox
    Friend WithEvents txtProductID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBufferInSize As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBufferOutSize As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents lstReport As System.Windows.Forms.ListBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdSendReport As System.Windows.Forms.Button
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdPause As System.Windows.Forms.Button
    Friend WithEvents cmdResume As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTX As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents picUnplugged As System.Windows.Forms.PictureBox
    Friend WithEvents picPluggedIn As System.Windows.Forms.PictureBox
    Friend WithEvents txtConnects As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
End Class

' The program's interface to mcHID.dll, the HID library: its functions under the names the forms
' call, and the hook on the connected window that hands mcHID's notifications to that form.
Module mcHIDInterface
    ' mcHID posts this message to the connected window: wParam names the event and lParam is the
    ' device handle.
    Private Const WM_HID_EVENT As Integer = &H8000 + 200
    ''' <summary>
    ''' The event codes mcHID puts in wParam; each picks the frmUSB handler WndProc calls. A
    ''' WM_HID_EVENT with any other code is dropped and never reaches the base procedure.
    ''' </summary>
    Private Const NOTIFY_PLUGGED As Integer = 1
    Private Const NOTIFY_UNPLUGGED As Integer = 2
    Private Const NOTIFY_CHANGED As Integer = 3
    Private Const NOTIFY_READ As Integer = 4

    ''' <summary>
    ''' Connect and Disconnect stay private, so the forms reach them only through ConnectToHID and
    ''' DisconnectFromHID, which also hook and unhook the window.
    ''' </summary>
    Private Declare Function hidConnect Lib "mcHID.dll" Alias "Connect" (ByVal pHostWin As IntPtr) As Boolean
    Private Declare Function hidDisconnect Lib "mcHID.dll" Alias "Disconnect" () As Boolean
    Public Declare Function hidGetHandle Lib "mcHID.dll" Alias "GetHandle" (ByVal pVendorID As Integer, ByVal pProductID As Integer) As Integer
    Public Declare Function hidGetVendorID Lib "mcHID.dll" Alias "GetVendorID" (ByVal pHandle As Integer) As Integer
    Public Declare Function hidGetProductID Lib "mcHID.dll" Alias "GetProductID" (ByVal pHandle As Integer) As Integer
    Public Declare Sub hidSetReadNotify Lib "mcHID.dll" Alias "SetReadNotify" (ByVal pHandle As Integer, ByVal pValue As Boolean)
    Public Declare Function hidRead Lib "mcHID.dll" Alias "Read" (ByVal pHandle As Integer, ByRef pData As Byte) As Boolean
    Public Declare Function hidWriteEx Lib "mcHID.dll" Alias "WriteEx" (ByVal pVendorID As Integer, ByVal pProductID As Integer, ByRef pData As Byte) As Boolean

    ''' <summary>
    ''' One hook is shared by the whole module, so each ConnectToHID call replaces the form that
    ''' receives events.
    ''' </summary>
    Friend ReadOnly HostWindow As New HIDWindow

    Friend Class HIDWindow
        Inherits NativeWindow

        ''' <summary>
        ''' Set by ConnectToHID before the handle is hooked, so the handlers always have a form to
        ''' call.
        ''' </summary>
        Public Form As frmUSB

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg <> WM_HID_EVENT Then
                MyBase.WndProc(m)
                Exit Sub
            End If
            ' For plugged, unplugged and read events, LParam carries the device handle; the
            ' changed event passes nothing.
            Select Case m.WParam.ToInt32
                Case NOTIFY_PLUGGED
                    Form.OnPlugged(m.LParam.ToInt32)
                Case NOTIFY_UNPLUGGED
                    Form.OnUnplugged(m.LParam.ToInt32)
                Case NOTIFY_CHANGED
                    Form.OnChanged()
                Case NOTIFY_READ
                    Form.OnRead(m.LParam.ToInt32)
            End Select
        End Sub
    End Class

    Public Function ConnectToHID(ByVal pHostWin As IntPtr) As Boolean
        ' The handle must belong to a frmUSB. The form is stored, then the handle hooked, and only
        ' then is mcHID connected, so its first notification finds both in place.
        HostWindow.Form = Control.FromHandle(pHostWin)
        HostWindow.AssignHandle(pHostWin)
        Return hidConnect(pHostWin)
    End Function

    Public Function DisconnectFromHID() As Boolean
        ' The library's result is returned through the function name. ReleaseHandle then sets
        ' HostWindow.Handle back to IntPtr.Zero, which the tests check after the form closes.
        DisconnectFromHID = hidDisconnect()
        HostWindow.ReleaseHandle()
    End Function
End Module

Imports LibUsbDotNet
Imports LibUsbDotNet.Main

' The programmer in DFU (firmware update) mode: it enumerates under its own product id.
Public Class dfu_api

    Private MyUsbFinder As New UsbDeviceFinder(&H2828, &H2014)
    Private MyUsbDevice As UsbDevice

    Public Function IsConnected() As Boolean
        Return UsbDevice.AllDevices.Find(MyUsbFinder) IsNot Nothing
    End Function

    Public Function Connect() As Boolean
        Clear()
        MyUsbDevice = UsbDevice.OpenUsbDevice(MyUsbFinder)
        Return MyUsbDevice IsNot Nothing
    End Function

    Public Sub Clear()
        If MyUsbDevice IsNot Nothing Then
            MyUsbDevice.Close()
            MyUsbDevice = Nothing
        End If
    End Sub

    ' DFU_DNLOAD (class request 1) with the erase command &H41: erases the programmer's firmware flash.
    Public Function EraseFlash() As Boolean
        Dim erased As Integer = 0
        If MyUsbDevice Is Nothing OrElse Not MyUsbDevice.IsOpen Then
            Core.AppGlobals.MainForm.PrintConsole("No programmer in DFU mode is attached")
            Return False
        End If
        Return MyUsbDevice.ControlTransfer(New UsbSetupPacket(&H21, 1, 0, 0, 1), New Byte() {&H41}, 1, erased)
    End Function

End Class

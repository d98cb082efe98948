' Drives the programmer through the shared Core.AppGlobals.SpiTransfer object: ToggleSpiLines
' issues nineteen requests in a fixed order, with no branching, return-value checks or pauses
' between them.
#Region "Imports"

Imports System
Imports System.IO.Ports

Imports System.Net.Sockets
Imports System.Drawing.Drawing2D
Imports System.IO.Compression
Imports System.Xml.Serialization
Imports System.Threading.Thread
Imports System.Xml.XPath
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Cryptography

Imports LibUsbDotNet
Imports LibUsbDotNet.DeviceNotify
Imports LibUsbDotNet.Info
Imports LibUsbDotNet.Main

#End Region

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a fixed series of vendor control requests to toggle the programmer's SPI lines. Each
    ''' uses request code 180 and index 0 and differs only in value. The order and count of calls
    ''' are the sequence itself.
    ''' </summary>
    Private Sub ToggleSpiLines()
        ' The upper bound of 0 gives a one-byte array. Every request below reuses it, and this
        ' method never reads its contents.
        Dim buffer(0) As Byte
        ' The first sixteen values alternate 64 and 66. Since 66 is 64 plus 2, each step flips
        ' only the bit worth 2 while the bit worth 64 stays set.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 64, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 66, 0)
        ' The final three values clear the bit worth 64 and go 0, 2, 0, so the sequence ends with
        ' both bits clear.
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 2, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(180, buffer, 0, 0)
    End Sub
End Class

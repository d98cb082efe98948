' Programmer stand-in part: DFU mode. While the environment variable GARRILIN_DFU is set, the unit
' enumerates under product 0x2014 as its bootloader. It takes only the DFU_DNLOAD request with the
' erase command 0x41 (class OUT 0x21, request 1) and records that its firmware flash was erased;
' every other request stalls.
Imports LibUsbDotNet.Main

Namespace Global.LibUsbDotNet.StandIn

    Partial Public Class Programmer
        Public Const DfuProductId As Integer = &H2014
        Public FirmwareErased As Boolean

        Public ReadOnly Property InDfuMode As Boolean
            Get
                Return Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("GARRILIN_DFU"))
            End Get
        End Property

        ''' <summary>The product id the unit enumerates under now.</summary>
        Public ReadOnly Property CurrentProductId As Integer
            Get
                Return If(InDfuMode, DfuProductId, ProductId)
            End Get
        End Property

        Private Function DfuRequest(setup As UsbSetupPacket, data As Byte()) As Integer
            If setup.RequestType <> &H21 OrElse setup.Request <> 1 OrElse data.Length <> 1 OrElse data(0) <> &H41 Then Return -1
            FirmwareErased = True
            Return data.Length
        End Function
    End Class

End Namespace

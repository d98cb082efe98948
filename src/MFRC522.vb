Public Class MFRC522

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim outdata(0) As Byte
        TextBox1.Text = Hex(REgreed(&H37))
        TextBox2.Text = Hex(&HEE)
    End Sub

    '
    ' Writes a byte to a MFRC522 register
    ' @param reg The register to address
    ' @param value The value to write to the register
    ' @return return The success condition
    '

    Private Function pisreed(ByRef reg As Byte, ByRef value As Byte)

        Dim status As Integer
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte(1) {(CByte(reg << 1) And &H7E), value}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        status = 1
        Return status
    End Function

    '
    ' Reads a byte from a MFRC522 register
    ' @param reg The register to access
    ' @return value The byte value at the requested register address
    '

    Private Function REgreed(ByRef reg As Byte)
        Dim value(0) As Byte
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte(0) {(CByte(reg << 1) And &H7E) Or &H80}, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Read(131, value, 0, 0)
        Core.AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)
        Return value(0)
    End Function

    '
    ' Sets a Bit Mask for a given register.
    ' @param Reg The register address
    '
    ' @param Bitmask The bit mask to configure
    ' @return status The success condition
    '

    Private Function SetRegisterBitHight(ByRef Reg As Byte, ByRef bitmask As Byte)
        Dim status As Integer
        Dim tmp As Byte
        tmp = REgreed(Reg)
        status = pisreed(Reg, tmp Or bitmask)
        Return status
    End Function
    '
    ' Clears a Bit Mask for a given register.
    ' @param Reg The register address
    ' @param Bitmask The bit mask to clear
    ' @return status The	success condition
    '
    Private Function ClearRegisterBitMask(ByRef Reg As Byte, ByRef bitmask As Byte)
        Dim status As Integer
        Dim tmp As Byte
        tmp = REgreed(Reg)
        status = pisreed(Reg, tmp And (Not bitmask))
        Return status
    End Function
    '
    ' Switches the antenna on when its transmitter bits are off.
    '

    Private Sub PCD_AntennaOn()
        Dim TxControl As Byte
        TxControl = REgreed(&H14)

        If ((TxControl And &H3) = 0) Then
            SetRegisterBitHight(&H14, &H3)
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        pisreed(&H2A, &H8D)


        pisreed(&H2B, &H3E)
        pisreed(&H2D, 30)
        pisreed(&H2C, 0)
        pisreed(&H26, &H70) 'REGGAIN.

        pisreed(&H15, &H40)
        pisreed(&H11, &H3D)

        PCD_AntennaOn()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        TextBox2.Text = REgreed(&H8)
    End Sub
End Class

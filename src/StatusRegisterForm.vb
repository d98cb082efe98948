' Reads three one-byte registers from a flash device over the AppGlobals.SpiTransfer USB link,
' shows each bit as a checkbox, and writes edited values of the first two registers back. Every
' device exchange is framed by USB_Setup_Write_CMD(129, 1, 0) before it and (129, 2, 0) after it.
' Whole read or write sessions are wrapped in (134, 1, 0) and (134, 0, 0), with a pause after the
' opening call. The read routines fill StatusReg1 and StatusReg2 and set the checkboxes, the
' checkbox handlers keep those bytes in step with user edits, and Button1 sends them. The third
' register is read into a local buffer, so only the first two bytes are kept for writing.
Imports Core
Imports Timing

Public Class StatusRegisterForm
    ''' <summary>
    ''' Single-element buffer for the first register byte. It is filled by readStatusRegister,
    ''' edited bit by bit by the CheckBox1 to CheckBox8 handlers, and sent by Button1_Click. It
    ''' stays zero until the first read.
    ''' </summary>
    Public StatusReg1(0) As Byte
    ''' <summary>
    ''' Same role for the second register: filled by readConfigurationRegister, edited by the
    ''' CheckBox9 to CheckBox16 handlers, and sent by Button1_Click after the &amp;H31 byte.
    ''' </summary>
    Public StatusReg2(0) As Byte

    ''' <summary>
    ''' Only InitializeComponent runs here, so the checkboxes exist before Load reads the device and
    ''' sets them.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Fills the form as soon as it opens, using the same sequence as Button3_Click. The three
    ''' reads must sit between the (134, 1, 0) and (134, 0, 0) calls; a read moved outside them
    ''' would run outside that session.
    ''' </summary>
    Private Sub StatusRegisterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'read register from the flash
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)
        ' Pauses after opening the session, before the first exchange; Button1_Click and
        ' Button3_Click use the same wait.
        HexFileTools.Delay(250)

        'first the SR-1 register
        readStatusRegister()

        'now the SR-2 register
        readConfigurationRegister()

        'at least the SR-3 register
        readStatusRegister3()

        'end and release the program mode
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)

    End Sub

    Private Sub readStatusRegister()
        ' Opens the frame; the matching (129, 2, 0) below closes it, so the command byte and the
        ' read-back belong to one exchange.
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)

        'Read of Status Register
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {5}, 0, 0)
        ' The byte read back lands in StatusReg1(0), which the bit tests below and Button1_Click
        ' both use.
        AppGlobals.SpiTransfer.USB_Setup_Read(131, StatusReg1, 0, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        '1 sprp(0)
        If (StatusReg1(0) And &H80) = &H80 Then
            ' Assigning Checked raises CheckBox1_CheckedChanged only when the state changes, and
            ' that handler sets or clears the same bit it was read from, so StatusReg1 is left
            ' unchanged. Example: a read of &H9C (1001 1100) checks CheckBox1, CheckBox4,
            ' CheckBox5 and CheckBox6 and clears the other four.
            Me.CheckBox1.Checked = True
        Else
            Me.CheckBox1.Checked = False
        End If

        '2 bpSEC
        If (StatusReg1(0) And &H40) = &H40 Then
            Me.CheckBox2.Checked = True
        Else
            Me.CheckBox2.Checked = False
        End If

        '3 RFU
        If (StatusReg1(0) And &H20) = &H20 Then
            Me.CheckBox3.Checked = True
        Else
            Me.CheckBox3.Checked = False
        End If

        '4 TB/L
        If (StatusReg1(0) And &H10) = &H10 Then
            Me.CheckBox4.Checked = True
        Else
            Me.CheckBox4.Checked = False
        End If

        '5 bp3
        If (StatusReg1(0) And &H8) = &H8 Then
            Me.CheckBox5.Checked = True
        Else
            Me.CheckBox5.Checked = False
        End If

        '6 bp2
        If (StatusReg1(0) And &H4) = &H4 Then
            Me.CheckBox6.Checked = True
        Else
            Me.CheckBox6.Checked = False
        End If

        '7 bp1
        If (StatusReg1(0) And &H2) = &H2 Then
            Me.CheckBox7.Checked = True
        Else
            Me.CheckBox7.Checked = False
        End If

        '8 bp0
        If (StatusReg1(0) And &H1) = &H1 Then
            Me.CheckBox8.Checked = True
        Else
            Me.CheckBox8.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Same framing as readStatusRegister, but it sends 53 and stores into StatusReg2. Bit 7 maps
    ''' to CheckBox16 and bit 0 to CheckBox9, the reverse of the numbering used for the first
    ''' register.
    ''' </summary>
    Private Sub readConfigurationRegister()
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        'Read of Status Register
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {53}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(131, StatusReg2, 0, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        '1 sus2
        If (StatusReg2(0) And &H80) = &H80 Then
            ' Example: a value of &H02 checks only CheckBox10, and every other box from CheckBox9
            ' to CheckBox16 is cleared.
            Me.CheckBox16.Checked = True
        Else
            Me.CheckBox16.Checked = False
        End If

        '2 cmp2
        If (StatusReg2(0) And &H40) = &H40 Then
            Me.CheckBox15.Checked = True
        Else
            Me.CheckBox15.Checked = False
        End If

        '3 qe0
        If (StatusReg2(0) And &H20) = &H20 Then
            Me.CheckBox14.Checked = True
        Else
            Me.CheckBox14.Checked = False
        End If

        '4 sus1
        If (StatusReg2(0) And &H10) = &H10 Then
            Me.CheckBox13.Checked = True
        Else
            Me.CheckBox13.Checked = False
        End If

        '5 cmp1
        If (StatusReg2(0) And &H8) = &H8 Then
            Me.CheckBox12.Checked = True
        Else
            Me.CheckBox12.Checked = False
        End If

        '6 qe1
        If (StatusReg2(0) And &H4) = &H4 Then
            Me.CheckBox11.Checked = True
        Else
            Me.CheckBox11.Checked = False
        End If

        '7 lb1
        If (StatusReg2(0) And &H2) = &H2 Then
            Me.CheckBox10.Checked = True
        Else
            Me.CheckBox10.Checked = False
        End If

        '8 lb0
        If (StatusReg2(0) And &H1) = &H1 Then
            Me.CheckBox9.Checked = True
        Else
            Me.CheckBox9.Checked = False
        End If
    End Sub

    Private Sub readStatusRegister3()
        ' Local buffer: the third register value is dropped when the method returns, so nothing
        ' read here feeds Button1_Click.
        Dim data(0) As Byte
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        'Read of Status Register
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {21}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Read(131, data, 0, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        '1 lb3
        If (data(0) And &H80) = &H80 Then
            ' Bit 7 goes to CheckBox24 and so on down to bit 0 on CheckBox17, so &H80 checks only
            ' CheckBox24.
            Me.CheckBox24.Checked = True
        Else
            Me.CheckBox24.Checked = False
        End If

        '2 lb2
        If (data(0) And &H40) = &H40 Then
            Me.CheckBox23.Checked = True
        Else
            Me.CheckBox23.Checked = False
        End If

        '3 lb1
        If (data(0) And &H20) = &H20 Then
            Me.CheckBox22.Checked = True
        Else
            Me.CheckBox22.Checked = False
        End If

        '4 lb0
        If (data(0) And &H10) = &H10 Then
            Me.CheckBox21.Checked = True
        Else
            Me.CheckBox21.Checked = False
        End If

        '5 sus1
        If (data(0) And &H8) = &H8 Then
            Me.CheckBox20.Checked = True
        Else
            Me.CheckBox20.Checked = False
        End If

        '6 sus2
        If (data(0) And &H4) = &H4 Then
            Me.CheckBox19.Checked = True
        Else
            Me.CheckBox19.Checked = False
        End If

        '7 drv0
        If (data(0) And &H2) = &H2 Then
            Me.CheckBox18.Checked = True
        Else
            Me.CheckBox18.Checked = False
        End If

        '8 drv1
        If (data(0) And &H1) = &H1 Then
            Me.CheckBox17.Checked = True
        Else
            Me.CheckBox17.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' Closes without writing; checkbox edits live only in this form instance's StatusReg1 and
    ''' StatusReg2.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes StatusReg1 and StatusReg2 as they stand, without reading the device first, so the
    ''' values come from the last read plus any checkbox edits. Each step is a separate framed
    ''' exchange, and the order of single-byte sends, two-byte sends and pauses is kept exactly as
    ''' shown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'lock but before start program mode
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)
        HexFileTools.Delay(250)

        'start with register 1
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        ' Single-byte exchange with value 6; the same byte comes before each later write step in
        ' this sequence.
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {6}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        'now write new SR-1
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        ' Two-byte exchange: leading byte 1 followed by the current StatusReg1(0), for example {1,
        ' &H9C}.
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {1, StatusReg1(0)}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)


        'secound save with Write Enable
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {6}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        ' Single-byte &H50 exchange between the first and second register writes, followed by a
        ' pause before the next 6.
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {&H50}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        'and write
        HexFileTools.Delay(250)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {6}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)


        '---------------second register -----------------------

        'start with register 2
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        ' Two-byte exchange with leading &H31 and the current StatusReg2(0); with StatusReg2(0) =
        ' &H02 the bytes sent are {&H31, &H02}.
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {&H31, StatusReg2(0)}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

        'end pr. mode
        HexFileTools.Delay(250)
        ' Ends the session after a pause. No read-back follows, so Button3 is needed to show what
        ' the device now holds.
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)

    End Sub

    ''' <summary>
    ''' Refreshes the display using the same session as Load; re-reading overwrites any unsaved
    ''' checkbox edits in StatusReg1 and StatusReg2.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        'read register from the flash
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 1, 0)
        HexFileTools.Delay(250)

        'first the SR-1 register
        readStatusRegister()

        'now the SR-2 register
        readConfigurationRegister()

        readStatusRegister3()

        'end and release the program mode
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(134, 0, 0)

    End Sub

    ''' <summary>
    ''' Keeps bit 7 of StatusReg1 in step with CheckBox1; the handlers for CheckBox2 to CheckBox8 do
    ''' the same for bits 6 down to 0.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If Me.CheckBox1.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H80
        Else
            ' CByte makes Not yield the byte mask &H7F, so only bit 7 is cleared: &H9C And &H7F =
            ' &H1C.
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H80)
        End If

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged

        If Me.CheckBox2.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H40
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H40)
        End If


    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged

        If Me.CheckBox3.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H20
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H20)
        End If

    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        If Me.CheckBox4.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H10
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H10)
        End If

    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

        If Me.CheckBox5.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H8
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H8)
        End If


    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged

        If Me.CheckBox6.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H4
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H4)
        End If

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged

        If Me.CheckBox7.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H2
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H2)
        End If

    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged

        If Me.CheckBox8.Checked = True Then
            StatusReg1(0) = StatusReg1(0) Or &H1
        Else
            StatusReg1(0) = StatusReg1(0) And Not CByte(&H1)
        End If

    End Sub

    ''' <summary>
    ''' The second-register handlers follow the same set and clear pattern on StatusReg2, with
    ''' CheckBox16 on bit 7 down to CheckBox9 on bit 0.
    ''' </summary>
    Private Sub CheckBox16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged

        '1 sus2
        If Me.CheckBox16.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H80
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H80)
        End If

    End Sub

    Private Sub CheckBox15_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox15.CheckedChanged

        '2 cmp2
        If Me.CheckBox15.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H40
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H40)
        End If

    End Sub

    Private Sub CheckBox14_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox14.CheckedChanged

        '3 qe0
        If Me.CheckBox14.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H20
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H20)
        End If

    End Sub

    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged

        '4 sus2
        If Me.CheckBox13.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H10
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H10)
        End If

    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged

        '5 cmp1
        If Me.CheckBox12.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H8
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H8)
        End If

    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged

        '6 qe1
        If Me.CheckBox11.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H4
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H4)
        End If

    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged

        '7 lb1
        If Me.CheckBox10.Checked = True Then
            StatusReg2(0) = StatusReg2(0) Or &H2
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H2)
        End If

    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged

        '8 lb0
        If Me.CheckBox9.Checked = True Then
            ' Example: StatusReg2(0) = &H02 with CheckBox9 checked becomes &H02 Or &H01 = &H03.
            StatusReg2(0) = StatusReg2(0) Or &H1
        Else
            StatusReg2(0) = StatusReg2(0) And Not CByte(&H1)
        End If

    End Sub

    ''' <summary>
    ''' Sends the single byte &amp;H38 in one framed exchange. It skips the (134, 1, 0) and (134, 0,
    ''' 0) session and the delay used by the read and write buttons, and leaves StatusReg1 and
    ''' StatusReg2 untouched.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        '0011 1000 = &H38

        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 1, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write(130, New Byte() {&H38}, 0, 0)
        AppGlobals.SpiTransfer.USB_Setup_Write_CMD(129, 2, 0)

    End Sub

End Class

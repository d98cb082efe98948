' Tests SPI flash support in mode 1, or in mode 0 with RadioButton2. Detected tells the window
' about the USB connection, picks the mode and clicks Detect. The tests then read, erase, blank
' check, write and verify, and check the console. Two tests drive modal dialogs through InDialog:
' one for the status-register lock and one for the MFRC522 reader. Chip images are 64 KiB seeded
' random bytes, which matches the size Detect reports.
Imports System.Windows.Forms

Public Class SpiFlashTests

    Private Shared Function Chip(seed As Integer) As Byte()
        Dim bytes(65535) As Byte
        Call New Random(seed).NextBytes(bytes)
        Return bytes
    End Function

    ''' <summary>Main window in SPI mode 1, or mode 0 with RadioButton2, after Detect.</summary>
    Private Shared Function Detected(image As Byte(), mode As Integer) As garrilin.MainForm
        Dim form = OpenMainForm(image)
        form.NotifyUsbConnection(3)
        ' Mode 0 is chosen with RadioButton2; the other modes come from the ComboBox1 index.
        If mode = 0 Then form.RadioButton2.Checked = True Else form.ComboBox1.SelectedIndex = mode
        form.Button13.PerformClick()
        Return form
    End Function

    Private Shared Function LastLine(form As garrilin.MainForm) As String
        Return form.ConsoleBox.Items(form.ConsoleBox.Items.Count - 1).ToString()
    End Function

    ''' <summary>Runs act on the dialog of type T that open shows, then closes it.</summary>
    Private Shared Sub InDialog(Of T As Form)(open As Action, act As Action(Of T))
        Dim fault As Exception = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Try
                                       act(dialog)
                                   Catch ex As Exception
                                       fault = ex
                                   End Try
                                   dialog.Close()
                               End Sub
        timer.Start()
        open()
        timer.Dispose()
        If fault IsNot Nothing Then Throw fault
    End Sub

    <Fact>
    Public Sub DetectsAndReadsTheChip()
        Dim image = Chip(1)
        Dim form = Detected(image, 1)
        Assert.Contains("SPI flash ID: EF 40 10, 65536 bytes", ConsoleText(form.ConsoleBox))
        Assert.True(form.Button8.Enabled And form.Button12.Enabled)
        form.Button8.PerformClick()
        Assert.Equal(image, form.dataopen)
        Assert.StartsWith("00000000: " & Hex(image(0)).PadLeft(2, "0"c) & " " & Hex(image(1)).PadLeft(2, "0"c), form.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub ErasedChipIsBlank()
        Dim form = Detected(Chip(2), 0)
        form.Button10.PerformClick()
        Assert.Equal(Messages.LogMessages.ChipNotBlank, LastLine(form))
        form.Button9.PerformClick()
        Assert.Contains("erase complate", ConsoleText(form.ConsoleBox))
        form.Button10.PerformClick()
        Assert.Equal(Messages.LogMessages.ChipBlank, LastLine(form))
    End Sub

    <Fact>
    Public Sub WritesAndVerifiesAFile()
        Dim form = Detected(Chip(3), 1)
        form.dataopen = Chip(4)
        ' With CheckBox1, CheckBox2 and CheckBox4 ticked, Write runs through to a verify, whose
        ' message ends the console.
        form.CheckBox1.Checked = True
        form.CheckBox2.Checked = True
        form.CheckBox4.Checked = True
        form.Button11.PerformClick()
        Assert.Equal("verify data done...", LastLine(form))
        ' Flipping one bit at 40000 makes the later Verify fail.
        form.dataopen(40000) = form.dataopen(40000) Xor CByte(1)
        form.Button12.PerformClick()
        Assert.Equal("verify data FAIL", LastLine(form))
    End Sub

    <Fact>
    Public Sub WritesAndVerifiesAOneBlockChip()
        Dim form = Detected(New Byte(&H3FFF) {}, 1)
        form.dataopen = Chip(7).Take(&H4000).ToArray()
        form.Button11.PerformClick()
        Assert.Equal("verify data done...", LastLine(form))
        Assert.Equal(form.dataopen, LibUsbDotNet.StandIn.Programmer.Attached().Memory)
    End Sub

    <Fact>
    Public Sub LockWritesTheTickedBits()
        Dim form = Detected(Chip(5), 1)
        ' Button2 prints the status registers before and after the lock dialog, so the last two
        ' lines show the changed values.
        form.Button2.PerformClick()
        Dim sr3Shown As Boolean
        InDialog(Of garrilin.StatusRegisterForm)(AddressOf form.Button37.PerformClick,
                                                 Sub(lock)
                                                     sr3Shown = lock.CheckBox19.Checked
                                                     ' Ticking CheckBox5 and pressing Button1 writes the
                                                     ' ticked bits; the second Button2 must then show 4
                                                     ' and 8.
                                                     lock.CheckBox5.Checked = True
                                                     lock.Button1.PerformClick()
                                                 End Sub)
        Assert.True(sr3Shown)
        form.Button2.PerformClick()
        Assert.Equal("4", form.ConsoleBox.Items(form.ConsoleBox.Items.Count - 2))
        Assert.Equal("8", LastLine(form))
    End Sub

    <Fact>
    Public Sub Mfrc522ReadsItsRegisters()
        Dim form = Detected(Chip(6), 1)
        Dim version As String = "", status As String = ""
        ' A disabled ToolStripItem ignores PerformClick, so the item is enabled here to let it
        ' open the MFRC522 dialog.
        form.MFRC522ToolStripMenuItem.Enabled = True
        InDialog(Of garrilin.MFRC522)(AddressOf form.MFRC522ToolStripMenuItem.PerformClick,
                                      Sub(reader)
                                          reader.Button1.PerformClick()
                                          version = reader.TextBox1.Text
                                          reader.Button2.PerformClick()
                                          status = reader.TextBox2.Text
                                      End Sub)
        ' The version and status text boxes must show 92 and 0 from the reader's registers.
        Assert.Equal("92", version)
        Assert.Equal("0", status)
    End Sub

End Class

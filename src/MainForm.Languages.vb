' Switches the user interface language at run time and remembers the choice. SetLanguage takes a
' language index from 0 to 5 and loads the matching string set into LogMessages. It sets the
' console's reading direction, then copies those strings onto controls of this form and of the
' server, editmb, ConfigForm, DeviceWriterForm and testkb forms. Each language menu handler calls
' SetLanguage first, then overwrites a settings file under the application folder with the same
' index, so the applied and stored languages match.
Imports System.Security.Cryptography
Imports LibUsbDotNet
Imports LibUsbDotNet.Info
Imports LibUsbDotNet.Main
Imports System.IO
Imports Newtonsoft.Json
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports Messages
Imports Resources2

Partial Public Class MainForm
    Inherits Form

    ''' <summary>Edit template: a second ConfigForm beside the Add template one (ConfigForm).</summary>
    Public editmb As New ConfigForm

    ''' <summary>
    ''' Indexes map to the loaders as 0 Russian, 1 English, 2 Polish, 3 Arabic, 4 Portuguese and 5
    ''' Farsi, matching the menu handlers below. The If blocks test distinct values, so at most one
    ''' runs. Any other value matches none, and the assignments that follow reapply whatever strings
    ''' LogMessages already holds.
    ''' </summary>
    Public Sub SetLanguage(ByVal lang As Byte)
        If lang = 0 Then
            ' Left-to-right branches reset the direction explicitly so that leaving Arabic or
            ' Farsi restores it. Only ConsoleBox changes direction; no other control is touched.
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.No
            LogMessages.LoadRussianStrings()
        End If
        If lang = 1 Then
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.No
            LogMessages.LoadEnglishStrings()
        End If
        If lang = 2 Then
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.No
            LogMessages.LoadPolishStrings()
        End If
        If lang = 3 Then
            ' This message comes from StringTable, not LogMessages, and is printed before the
            ' direction flips and the new strings load.
            PrintConsole(StringTable.GetString(23016))
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.Yes
            LogMessages.LoadArabicStrings()
        End If
        If lang = 4 Then
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.No
            LogMessages.LoadPortugueseStrings()
        End If
        If lang = 5 Then
            PrintConsole(StringTable.GetString(23160))
            ConsoleBox.RightToLeft = Windows.Forms.RightToLeft.Yes
            LogMessages.LoadFarsiStrings()
        End If


        ' Every assignment from here on reads LogMessages, so it must follow the load above. A
        ' control left out of this list keeps its previous language after a switch.
        Button1.Text = LogMessages.Button1Text
        Button8.Text = LogMessages.Button8Text
        Button11.Text = LogMessages.Button11Text
        Button10.Text = LogMessages.Button10Text
        Button9.Text = LogMessages.Button9Text
        Button12.Text = LogMessages.Button12Text
        Button13.Text = LogMessages.Button13Text
        ' The check boxes reuse the Button9, Button10 and Button12 strings rather than having
        ' their own.
        CheckBox1.Text = LogMessages.Button9Text
        CheckBox2.Text = LogMessages.Button10Text
        CheckBox4.Text = LogMessages.Button12Text
        GroupBox1.Text = LogMessages.GroupBox1Text
        FileToolStripMenuItem.Text = LogMessages.FileMenuText
        OpenToolStripMenuItem.Text = LogMessages.OpenMenuText
        SafeToolStripMenuItem.Text = LogMessages.SaveText
        ActiToolStripMenuItem.Text = LogMessages.ActivationMenuText
        ExitToolStripMenuItem.Text = LogMessages.ExitText
        SetupToolStripMenuItem.Text = LogMessages.SetupMenuText
        DeviceToolStripMenuItem.Text = LogMessages.DeviceMenuText
        UpdateFirwareToolStripMenuItem.Text = LogMessages.UpdateFirmwareText
        AddNewMotherBoardToolStripMenuItem.Text = LogMessages.AddNewMotherboardText
        EditTheMotherboardToolStripMenuItem.Text = LogMessages.EditMotherboardText
        TestKeyboardToolStripMenuItem.Text = LogMessages.TestKeyboardText
        SelectMotherBoardToolStripMenuItem.Text = LogMessages.SelectMotherboardText
        LangToolStripMenuItem.Text = LogMessages.LanguageMenuText
        IthernetDatabaseToolStripMenuItem.Text = LogMessages.EthernetDatabaseText
        Status.Text = LogMessages.StatusText
        TabPage1.Text = LogMessages.TabPage1Text
        ' Controls on other forms are set through their instances whether or not those forms are
        ' showing, so they already appear translated when opened.
        server.Button1.Text = LogMessages.ServerButton1Text
        server.Button2.Text = LogMessages.ServerButton2Text
        server.Button3.Text = LogMessages.ServerButton3Text
        server.Button4.Text = LogMessages.ExitText
        server.Column1.HeaderText = LogMessages.ServerColumn1Text
        server.Column2.HeaderText = LogMessages.ServerColumn2Text
        editmb.GroupBox1.Text = LogMessages.BoardGroupBox1Text
        editmb.GroupBox2.Text = LogMessages.BoardGroupBox2Text
        editmb.GroupBox3.Text = LogMessages.BoardGroupBox3Text
        editmb.GroupBox4.Text = LogMessages.BoardGroupBox4Text
        editmb.Button1.Text = LogMessages.SaveText
        editmb.Button2.Text = LogMessages.ExitText
        editmb.RadioButton1.Text = LogMessages.BoardRadioButton1Text
        editmb.RadioButton2.Text = LogMessages.BoardRadioButton2Text
        editmb.Text = LogMessages.EditBoardTitleText
        ' ConfigForm here is the default form instance, separate from editmb. That is why the same
        ' group box labels are assigned twice, with only the window titles differing.
        ConfigForm.GroupBox1.Text = LogMessages.BoardGroupBox1Text
        ConfigForm.GroupBox2.Text = LogMessages.BoardGroupBox2Text
        ConfigForm.GroupBox3.Text = LogMessages.BoardGroupBox3Text
        ConfigForm.GroupBox4.Text = LogMessages.BoardGroupBox4Text
        ConfigForm.Button1.Text = LogMessages.SaveText
        ConfigForm.Button2.Text = LogMessages.ExitText
        ConfigForm.RadioButton1.Text = LogMessages.BoardRadioButton1Text
        ConfigForm.RadioButton2.Text = LogMessages.BoardRadioButton2Text
        editmb.Text = LogMessages.EditBoardTitleText
        ConfigForm.Text = LogMessages.AddNewMotherboardText
        DeviceWriterForm.Text = LogMessages.SelectBoardTitleText
        DeviceWriterForm.Button2.Text = LogMessages.ExitText
        DeviceWriterForm.Button1.Text = LogMessages.SelectBoardButton1Text
        DeviceWriterForm.GroupBox1.Text = LogMessages.SelectBoardGroupBox1Text
        DeviceWriterForm.GroupBox2.Text = LogMessages.SelectBoardGroupBox2Text
        testkb.Text = LogMessages.TestKeyboardText
        testkb.Button1.Text = LogMessages.TestKbButton1Text
        testkb.Button2.Text = LogMessages.TestKbButton2Text
        testkb.Button4.Text = LogMessages.TestKbButton4Text
        testkb.Button3.Text = LogMessages.ExitText
        testkb.GroupBox1.Text = LogMessages.TestKbGroupBox1Text
    End Sub


    ''' <summary>
    ''' The UI is switched before the file is written, so a failure while writing leaves the new
    ''' language applied but not stored.
    ''' </summary>
    Private Sub OnLanguage1Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnglishToolStripMenuItem.Click
        SetLanguage(1)
        Dim binWriter As BinaryWriter
        ' The file name from StringTable is appended straight onto StartupPath with no separator
        ' added. FileMode.Create replaces any existing file, so it never holds more than the
        ' latest choice.
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        ' The literal 1 is an Integer, so BinaryWriter writes four little-endian bytes, 01 00 00
        ' 00, not a single byte. Code reading the setting must read an Int32.
        binWriter.Write(1)
        ' Closing the BinaryWriter also closes the stream it wraps.
        binWriter.Close()
        fs.Close()
    End Sub

    Private Sub OnLanguage0Click(ByVal sender As Object, ByVal e As EventArgs) Handles РусскийToolStripMenuItem.Click
        ' Same sequence as the English handler with index 0, so the file ends up holding 00 00 00
        ' 00.
        SetLanguage(0)
        Dim binWriter As BinaryWriter
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        binWriter.Write(0)
        binWriter.Close()
        fs.Close()
    End Sub

    Private Sub OnLanguage2Click(ByVal sender As Object, ByVal e As EventArgs) Handles PolishToolStripMenuItem.Click
        ' Same sequence with index 2, giving Polish strings and the stored value 02 00 00 00.
        SetLanguage(2)
        Dim binWriter As BinaryWriter
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        binWriter.Write(2)
        binWriter.Close()
        fs.Close()
    End Sub

    Private Sub OnLanguage3Click(ByVal sender As Object, ByVal e As EventArgs) Handles العربيةToolStripMenuItem.Click
        ' Index 3 makes SetLanguage print its notice and turn the console right-to-left before the
        ' value is stored.
        SetLanguage(3)
        Dim binWriter As BinaryWriter
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        binWriter.Write(3)
        binWriter.Close()
        fs.Close()
    End Sub

    Private Sub OnLanguage4Click(ByVal sender As Object, ByVal e As EventArgs) Handles РortuguêsToolStripMenuItem.Click
        ' Same sequence with index 4, a left-to-right language, storing 04 00 00 00.
        SetLanguage(4)
        Dim binWriter As BinaryWriter
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        binWriter.Write(4)
        binWriter.Close()
        fs.Close()
    End Sub

    Private Sub OnLanguage5Click(ByVal sender As Object, ByVal e As EventArgs) Handles فارسیToolStripMenuItem.Click
        ' Index 5 also turns the console right-to-left and stores 05 00 00 00, the highest index
        ' SetLanguage handles.
        SetLanguage(5)
        Dim binWriter As BinaryWriter
        Dim fs As New FileStream(Application.StartupPath & StringTable.GetString(29936), FileMode.Create)
        binWriter = New BinaryWriter(fs)
        binWriter.Write(5)
        binWriter.Close()
        fs.Close()
    End Sub

End Class

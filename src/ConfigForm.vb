' Edits a fixed-layout binary record that holds a short text and a series of one-byte selection
' indices. LoadTemplate reads a file into mbbuff, fills TextBox1, ComboBox1 to ComboBox33 and the
' radio choices from fixed offsets, and stores that file's name under files\ in path_sys.
' OnSaveClicked rebuilds the buffer from the controls at the same offsets and overwrites that
' file. ComboBox33 sets how many of ComboBox25 to ComboBox32, and their labels, are visible. Every
' offset is relative to lenmb, so load and save must see the same lenmb value.
Partial Public Class ConfigForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox20 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox16 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox17 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox18 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    ''' <summary>
    ''' Record buffer shared by load and save. Text sits at bytes 1 to 50, combo indices at 51 to
    ''' 83, and the two radio flags at 84 and 85, each counted from lenmb.
    ''' </summary>
    Public mbbuff() As Byte
    ''' <summary>
    ''' Base offset added to every record position. OnResetClicked sets it to 0, so the text starts
    ''' at index 1 and index 0 is left at zero.
    ''' </summary>
    Public lenmb As Integer
    ''' <summary>
    ''' File path relative to the startup folder, with a leading backslash, because the save step
    ''' joins it to Application.StartupPath by plain concatenation.
    ''' </summary>
    Public path_sys As String

    Private Sub OnCloseClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub OnSaveClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Starts from a new zero-filled buffer of 121 bytes (indexes 0 to 120), so any position
        ' not set below is saved as 0. For example, text positions past the end of a short text
        ' stay zero.
        mbbuff = New Byte(120) {}
        Dim fstr As System.IO.FileStream
        Dim FileWriter As System.IO.BinaryWriter
        Dim s As String = ""
        Dim i As Byte = 0
        s = Me.TextBox1.Text
        ' Stores each character's code one byte per character. A 3-character text fills lenmb + 1
        ' to lenmb + 3, and LoadTemplate later skips the zero bytes that follow.
        For i = 1 To Len(s)
            mbbuff(lenmb + i) = Asc(Mid$(s, i, 1))
        Next
        ' Each combo's SelectedIndex is stored as a single byte, in control order. ComboBox1 goes
        ' to lenmb + 51 and ComboBox33 to lenmb + 83, the same mapping LoadTemplate reads back.
        mbbuff(lenmb + 51) = ComboBox1.SelectedIndex
        mbbuff(lenmb + 52) = ComboBox2.SelectedIndex
        mbbuff(lenmb + 53) = ComboBox3.SelectedIndex
        mbbuff(lenmb + 54) = ComboBox4.SelectedIndex
        mbbuff(lenmb + 55) = ComboBox5.SelectedIndex
        mbbuff(lenmb + 56) = ComboBox6.SelectedIndex
        mbbuff(lenmb + 57) = ComboBox7.SelectedIndex
        mbbuff(lenmb + 58) = ComboBox8.SelectedIndex
        mbbuff(lenmb + 59) = ComboBox9.SelectedIndex
        mbbuff(lenmb + 60) = ComboBox10.SelectedIndex
        mbbuff(lenmb + 61) = ComboBox11.SelectedIndex
        mbbuff(lenmb + 62) = ComboBox12.SelectedIndex
        mbbuff(lenmb + 63) = ComboBox13.SelectedIndex
        mbbuff(lenmb + 64) = ComboBox14.SelectedIndex
        mbbuff(lenmb + 65) = ComboBox15.SelectedIndex
        mbbuff(lenmb + 66) = ComboBox16.SelectedIndex
        mbbuff(lenmb + 67) = ComboBox17.SelectedIndex
        mbbuff(lenmb + 68) = ComboBox18.SelectedIndex
        mbbuff(lenmb + 69) = ComboBox19.SelectedIndex
        mbbuff(lenmb + 70) = ComboBox20.SelectedIndex
        mbbuff(lenmb + 71) = ComboBox21.SelectedIndex
        mbbuff(lenmb + 72) = ComboBox22.SelectedIndex
        mbbuff(lenmb + 73) = ComboBox23.SelectedIndex
        mbbuff(lenmb + 74) = ComboBox24.SelectedIndex
        mbbuff(lenmb + 75) = ComboBox25.SelectedIndex
        mbbuff(lenmb + 76) = ComboBox26.SelectedIndex
        mbbuff(lenmb + 77) = ComboBox27.SelectedIndex
        mbbuff(lenmb + 78) = ComboBox28.SelectedIndex
        mbbuff(lenmb + 79) = ComboBox29.SelectedIndex
        mbbuff(lenmb + 80) = ComboBox30.SelectedIndex
        mbbuff(lenmb + 81) = ComboBox31.SelectedIndex
        mbbuff(lenmb + 82) = ComboBox32.SelectedIndex
        mbbuff(lenmb + 83) = ComboBox33.SelectedIndex
        ' Flag 1 means RadioButton1 and 2 means any other state. LoadTemplate treats every value
        ' except 1 as RadioButton2.
        If RadioButton1.Checked = True Then
            mbbuff(lenmb + 84) = 1
        Else
            mbbuff(lenmb + 84) = 2
        End If

        ' Unlike the flag above, this one uses 1 and 0. On load, 1 selects RadioButton4 and any
        ' other value selects RadioButton3.
        If RadioButton4.Checked = True Then
            mbbuff(lenmb + 85) = 1
        Else
            mbbuff(lenmb + 85) = 0
        End If


        ' FileMode.Create replaces an existing file's contents. Saving after LoadTemplate
        ' therefore overwrites the loaded template in place.
        fstr = New System.IO.FileStream(Application.StartupPath + path_sys, IO.FileMode.Create)
        FileWriter = New System.IO.BinaryWriter(fstr)
        ' Writes the whole 121-byte array, so the file always has a fixed size whatever the text
        ' length.
        FileWriter.Write(mbbuff)
        FileWriter.Close()
        fstr.Close()
        Close()
    End Sub



    Private Sub OnPlaceholderClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim s As String = ""

        Dim i As Byte = 0

        i = 2

    End Sub

    ''' <summary>
    ''' Shows the first N of ComboBox25 to ComboBox32, each paired with one label running from
    ''' Label32 downward. For selections 0, 1, 2, 3 and 4, N is 0, 1, 2, 6 and 8. For example,
    ''' choosing 3 shows ComboBox25 to ComboBox30 with Label32 to Label27. Any other index, such as
    ''' -1, matches no branch and leaves visibility unchanged.
    ''' </summary>
    Private Sub UpdateFieldVisibility(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox33.SelectedIndexChanged
        If ComboBox33.SelectedIndex = 0 Then
            ComboBox25.Visible = False
            ComboBox26.Visible = False
            ComboBox27.Visible = False
            ComboBox28.Visible = False
            ComboBox29.Visible = False
            ComboBox30.Visible = False
            ComboBox31.Visible = False
            ComboBox32.Visible = False
            Label32.Visible = False
            Label31.Visible = False
            Label30.Visible = False
            Label29.Visible = False
            Label28.Visible = False
            Label27.Visible = False
            Label26.Visible = False
            Label25.Visible = False

        End If

        If ComboBox33.SelectedIndex = 1 Then
            ComboBox25.Visible = True
            ComboBox26.Visible = False
            ComboBox27.Visible = False
            ComboBox28.Visible = False
            ComboBox29.Visible = False
            ComboBox30.Visible = False
            ComboBox31.Visible = False
            ComboBox32.Visible = False
            Label32.Visible = True
            Label31.Visible = False
            Label30.Visible = False
            Label29.Visible = False
            Label28.Visible = False
            Label27.Visible = False
            Label26.Visible = False
            Label25.Visible = False

        End If

        If ComboBox33.SelectedIndex = 2 Then
            ComboBox25.Visible = True
            ComboBox26.Visible = True
            ComboBox27.Visible = False
            ComboBox28.Visible = False
            ComboBox29.Visible = False
            ComboBox30.Visible = False
            ComboBox31.Visible = False
            ComboBox32.Visible = False
            Label32.Visible = True
            Label31.Visible = True
            Label30.Visible = False
            Label29.Visible = False
            Label28.Visible = False
            Label27.Visible = False
            Label26.Visible = False
            Label25.Visible = False

        End If

        If ComboBox33.SelectedIndex = 3 Then
            ComboBox25.Visible = True
            ComboBox26.Visible = True
            ComboBox27.Visible = True
            ComboBox28.Visible = True
            ComboBox29.Visible = True
            ComboBox30.Visible = True
            ComboBox31.Visible = False
            ComboBox32.Visible = False
            Label32.Visible = True
            Label31.Visible = True
            Label30.Visible = True
            Label29.Visible = True
            Label28.Visible = True
            Label27.Visible = True
            Label26.Visible = False
            Label25.Visible = False

        End If

        If ComboBox33.SelectedIndex = 4 Then
            ComboBox25.Visible = True
            ComboBox26.Visible = True
            ComboBox27.Visible = True
            ComboBox28.Visible = True
            ComboBox29.Visible = True
            ComboBox30.Visible = True
            ComboBox31.Visible = True
            ComboBox32.Visible = True
            Label32.Visible = True
            Label31.Visible = True
            Label30.Visible = True
            Label29.Visible = True
            Label28.Visible = True
            Label27.Visible = True
            Label26.Visible = True
            Label25.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Brings the form back to an empty record with a zero base offset and the first radio choice
    ''' selected. It is not wired to any control here.
    ''' </summary>
    Friend Sub OnResetClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TextBox1.Text = ""
        lenmb = 0
        Me.RadioButton1.Checked = True
    End Sub

    ''' <summary>
    ''' Edit: loads a template file into the controls, the reverse of OnSaveClicked, so that Save
    ''' writes it back to the same file in files\.
    ''' </summary>
    Public Sub LoadTemplate(ByVal file As String)
        ' Fills mbbuff from the chosen file. Every offset read below assumes the buffer is at
        ' least lenmb + 86 bytes long.
        Core.AppGlobals.GetFileApi().readfilebin(file, mbbuff)
        ' Keeps only the file name, so the next save goes to the files folder under the startup
        ' path, whatever folder the file came from.
        path_sys = "\files\" & System.IO.Path.GetFileName(file)
        Me.TextBox1.Text = ""
        ' Rebuilds the text from up to 50 bytes and skips zero bytes. A record holding bytes for
        ' "AB" followed by zeros yields "AB".
        For i As Integer = 1 To 50
            If mbbuff(lenmb + i) <> 0 Then Me.TextBox1.Text &= Chr(mbbuff(lenmb + i))
        Next
        ' ComboBox1 to ComboBox33 hold bytes lenmb + 51 to lenmb + 83.
        For i As Integer = 1 To 33
            ' Finds each combo by its Name anywhere in the control tree and takes the first match.
            ' A missing control named ComboBox1 to ComboBox33 would make the (0) index fail.
            ' Setting ComboBox33 here also raises its SelectedIndexChanged handler, which updates
            ' the visible fields.
            CType(Me.Controls.Find("ComboBox" & i, True)(0), ComboBox).SelectedIndex = mbbuff(lenmb + 50 + i)
        Next
        ' These lines mirror the save encoding. They assume RadioButton1/RadioButton2 and
        ' RadioButton3/RadioButton4 each act as one choice, so checking one button clears the
        ' other.
        If mbbuff(lenmb + 84) = 1 Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        If mbbuff(lenmb + 85) = 1 Then RadioButton4.Checked = True Else RadioButton3.Checked = True
    End Sub
End Class

' Lets the user pick an application file and write its key layout to the device. Load reads every
' file once to build a sorted list, and each entry ends with that file's index in filepath.
' Selecting an entry rereads the file into the shared mbbuffer to show two of its settings.
' Button1 and a double-click on the list run the same sequence: reread the file, map the key codes
' from byte 51 onward to device slots, pack them into sendmb, send through AppGlobals.SpiTransfer,
' then close. IsDeviceBusy is set True when a write begins, and Button2 clears it and closes
' without writing.
Imports Core
Imports Timing

Public Class DeviceWriterForm

    ''' <summary>
    ''' Holds the raw bytes of whichever file was read last; each handler rereads its file into it
    ''' before using it.
    ''' </summary>
    Public mbbuffer() As Byte
    ''' <summary>
    ''' sendmba holds one 4-bit code per key slot (32 slots) and sendmb holds the same codes packed
    ''' two per byte. Both are reallocated, and so zeroed, at the start of every write.
    ''' </summary>
    Public sendmba(), sendmb() As Byte
    ''' <summary>
    ''' Holds paths in the order ListApplicationFiles returns them; list entries point back into
    ''' this array by the number after their 50-character name.
    ''' </summary>
    Public filepath() As String
    ''' <summary>
    ''' Builds one list entry per application file: the name from bytes 1 to 50 with zero bytes
    ''' shown as spaces, so it is always 50 characters, followed by the file index.
    ''' </summary>
    Private Sub DeviceWriterForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim j As Integer = 0
        Dim slmb As String = ""
        Dim innslmb As Byte = 0

        Me.ListBox1.Items.Clear()

        filepath = HexFileTools.ListApplicationFiles()
        ' Each file needs at least 51 bytes, because the name loop reads up to index 50.
        For j = 0 To filepath.Length - 1
            mbbuffer = Nothing
            AppGlobals.GetFileApi().readfilebin(filepath(j), mbbuffer)
            For innslmb = 1 To 50
                If (mbbuffer(innslmb) = 0) Then
                    slmb = slmb & " "
                Else
                    slmb = slmb & Chr(mbbuffer(innslmb))
                End If
            Next
            ' The index is appended because the list is sorted later, so an item's position no
            ' longer matches its file; the fourth file gets its 50-character name followed by "3".
            slmb = slmb + j.ToString

            Me.ListBox1.Items.Add(slmb)
            slmb = ""
        Next

        Me.ListBox1.Sorted = True
        ' Selecting the first entry raises SelectedIndexChanged, which fills the power and brake
        ' boxes. An empty folder leaves the list empty.
        If Me.ListBox1.Items.Count > 0 Then Me.ListBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim j As Byte = 0
        Dim kmd As Byte = 0
        Dim k As Integer = 0
        Dim cursl As UInt16
        Dim sendkb() As Byte
        Dim c As Byte = 0
        ReDim sendmba(31)
        ReDim sendmb(15)
        ReDim sendkb(11)

        Dim testtab(31) As Byte

        ' Characters from position 50 onward are the index appended in Load, so a name followed by
        ' "12" gives 12. This needs a selected entry.
        Dim str As String = New String(ListBox1.Text.ToCharArray(50, ListBox1.Text.Length - 50))
        cursl = CInt(str)

        ' Nothing on the write path sets this back; in this form only Button2 returns it to False.
        AppGlobals.IsDeviceBusy = True

        AppGlobals.GetFileApi().readfilebin(filepath(cursl), mbbuffer)

        ' With TemplateIndex 0, every offset below is a plain file offset. Byte 83 selects the key
        ' count, byte 84 the slot order and byte 85 whether sendkb is sent, and bytes from 51
        ' onward hold one code per key.
        AppGlobals.TemplateIndex = 0
        AppGlobals.SelectedTemplate = CStr(ListBox1.SelectedItem)
        ' Byte 83 sets kmd, the highest slot index: 0 gives 23, 1 gives 24, 2 gives 25, 3 gives 29
        ' and 4 gives 31. Any other value leaves kmd at 0, so only key 0 is mapped.
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 0) Then kmd = 23
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 1) Then kmd = 24
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 2) Then kmd = 25
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 3) Then kmd = 29
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 4) Then kmd = 31
        ' c is the value of byte 84 that reverses slot order: 1 for the 23 and 25 layouts, 2 for
        ' the others.
        If kmd = 23 Or kmd = 25 Then c = 1 Else c = 2

        For k = 0 To kmd
            ' When byte 84 equals c, key k goes to slot kmd - k, so with kmd 23 key 0 lands in
            ' slot 23 and key 23 in slot 0. Otherwise the slot equals the key. Since k never
            ' exceeds kmd, j stays within 0 to 31.
            If (mbbuffer(AppGlobals.TemplateIndex * 101 + 84) = c) Then
                j = kmd - k
            Else
                j = k
            End If

            ' Codes 0, 6, 20 and 21 all become the button code &HE. Keyboard codes 7 to 19 never
            ' touch sendmba, so those slots and every slot above kmd keep 0 from the ReDim.
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 0 Then
                sendmba(j) = &HE 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 6 Then 'same 0
                sendmba(j) = &HE 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 20 Then  'tO
                sendmba(j) = &HE '14 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 21 Then 'exit
                sendmba(j) = &HE 'Button
            End If

            ' Direction codes 1 to 4 map to device codes 4, 6, 2 and 1.
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 1 Then
                sendmba(j) = 4 '(linu)
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 2 Then
                sendmba(j) = 6 '(rigth)
            End If

            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 3 Then
                sendmba(j) = 2 '(up)
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 4 Then
                sendmba(j) = 1 '(dw)
            End If

            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 7 Then 'ok keyb
                ' Table sendkb records the slot of each keyboard function. Codes 15 to 19 are stored
                ' out of sequence, and an entry stays 0 when no key has that code.
                sendkb(0) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 8 Then
                sendkb(1) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 9 Then
                sendkb(2) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 10 Then
                sendkb(3) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 11 Then
                sendkb(4) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 12 Then
                sendkb(5) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 13 Then
                sendkb(6) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 14 Then
                sendkb(7) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 15 Then
                sendkb(11) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 16 Then
                sendkb(8) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 17 Then
                sendkb(10) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 18 Then
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 19 Then
                sendkb(9) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 20 Then
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 21 Then
            End If

        Next

        ' Slot k goes into the low nibble and slot k+1 into the high nibble, so slots holding &HE
        ' and 4 give 14 + 4*16 = 78 (&H4E). No code exceeds 14, so the sum fits a Byte, and
        ' because k is even, k / 2 is exact.
        For k = 0 To 31 Step 2
            sendmb(k / 2) = sendmba(k) + sendmba(k + 1) * 16

        Next

        testtab = sendmba

        ' Request &H95 carries the 16 packed slot bytes. When byte 85 is 1, request &HA0 also
        ' sends the 12-entry sendkb table, and any entry whose code never appeared stays 0.
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 85) = 1) Then
            AppGlobals.SpiTransfer.USB_Setup_Write(&H95, sendmb, 0, 0)
            AppGlobals.SpiTransfer.USB_Setup_Write(&HA0, sendkb, 0, 0)
        Else
            AppGlobals.SpiTransfer.USB_Setup_Write(&H95, sendmb, 0, 0)
        End If

        ' The form closes right after sending, so each opening performs at most one write.
        Me.Close()

    End Sub

    ''' <summary>
    ''' This is the cancel path: it clears the busy flag and sends nothing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        AppGlobals.IsDeviceBusy = False
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick

        ' A double-click writes the selected file through selectMBDBCK, with the same result as
        ' Button1.
        selectMBDBCK()

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

        Dim j As Integer = 0
        Dim slb As UInt16
        ' The same index parsing as in the write path; it runs on every selection, including the
        ' one Load makes for the first entry.
        Dim str As String = New String(ListBox1.Text.ToCharArray(50, ListBox1.Text.Length - 50))
        slb = CInt(str)

        AppGlobals.GetFileApi().readfilebin(filepath(slb), mbbuffer)
        j = 0
        ' Only record 0 is read, and byte 83 is shown as the power text for its five values. Any
        ' other value leaves the previous text in the box.
        If (mbbuffer(j * 101 + 83) = 0) Then
            TextBox1.Text = "30 Вт "
        End If
        If (mbbuffer(j * 101 + 83) = 1) Then
            TextBox1.Text = "50 Вт "
        End If
        If (mbbuffer(j * 101 + 83) = 2) Then
            TextBox1.Text = "75 Вт "
        End If
        If (mbbuffer(j * 101 + 83) = 3) Then
            TextBox1.Text = "150 Вт "
        End If
        If (mbbuffer(j * 101 + 83) = 4) Then
            TextBox1.Text = "300 Вт "
        End If

        ' Byte 85 is the same flag that decides whether sendkb is sent; values other than 0 and 1
        ' leave TextBox2 unchanged.
        If (mbbuffer(j * 101 + 85) = 1) Then TextBox2.Text = "Да"
        If (mbbuffer(j * 101 + 85) = 0) Then TextBox2.Text = "Нет"

    End Sub

    ''' <summary>
    ''' Repeats Button1_Click step for step, so any change to the key mapping, packing or requests
    ''' must be made in both places.
    ''' </summary>
    Sub selectMBDBCK()
        Dim j As Byte = 0
        Dim kmd As Byte = 0
        Dim k As Integer = 0
        Dim cursl As UInt16
        Dim sendkb() As Byte
        Dim c As Byte = 0
        ReDim sendmba(31)
        ReDim sendmb(15)
        ReDim sendkb(11)
        Dim testtab(31) As Byte

        ' Here the busy flag is set before the list text is parsed, whereas Button1_Click parses
        ' first.
        AppGlobals.IsDeviceBusy = True

        Dim str As String = New String(ListBox1.Text.ToCharArray(50, ListBox1.Text.Length - 50))
        cursl = CInt(str)

        AppGlobals.GetFileApi().readfilebin(filepath(cursl), mbbuffer)

        AppGlobals.TemplateIndex = 0
        AppGlobals.SelectedTemplate = CStr(ListBox1.SelectedItem)
        ' The same byte-83 table gives kmd 23, 24, 25, 29 or 31, and 0 for any other value.
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 0) Then kmd = 23
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 1) Then kmd = 24
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 2) Then kmd = 25
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 3) Then kmd = 29
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 83) = 4) Then kmd = 31
        If kmd = 23 Or kmd = 25 Then c = 1 Else c = 2

        ' The same slot rule applies: with kmd 31 and byte 84 equal to 2, key 5 goes to slot 26.
        For k = 0 To kmd
            If (mbbuffer(AppGlobals.TemplateIndex * 101 + 84) = c) Then
                j = kmd - k
            Else
                j = k
            End If

            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 0 Then
                sendmba(j) = &HE 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 6 Then 'same 0
                sendmba(j) = &HE 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 20 Then  'tO
                sendmba(j) = &HE '14 'Button
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 21 Then 'exit
                sendmba(j) = &HE 'Button
            End If

            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 1 Then
                sendmba(j) = 4 '(linu)
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 2 Then
                sendmba(j) = 6 '(rigth)
            End If

            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 3 Then
                sendmba(j) = 2 '(up)
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 4 Then
                sendmba(j) = 1 '(dw)
            End If

            ' Keyboard codes 7 to 19 record slot j in sendkb, following the same index layout as
            ' in Button1_Click.
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 7 Then 'ok keyb
                sendkb(0) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 8 Then
                sendkb(1) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 9 Then
                sendkb(2) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 10 Then
                sendkb(3) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 11 Then
                sendkb(4) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 12 Then
                sendkb(5) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 13 Then
                sendkb(6) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 14 Then
                sendkb(7) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 15 Then
                sendkb(11) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 16 Then
                sendkb(8) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 17 Then
                sendkb(10) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 18 Then
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 19 Then
                sendkb(9) = j
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 20 Then
            End If
            If mbbuffer(AppGlobals.TemplateIndex * 101 + 51 + k) = 21 Then
            End If

        Next

        ' The same nibble packing applies; sendmb(15) combines slots 30 and 31, which can be
        ' nonzero only when kmd is 31.
        For k = 0 To 31 Step 2
            sendmb(k / 2) = sendmba(k) + sendmba(k + 1) * 16

        Next

        testtab = sendmba

        ' As in Button1_Click, byte 85 decides whether sendkb follows the &H95 request.
        If (mbbuffer(AppGlobals.TemplateIndex * 101 + 85) = 1) Then
            AppGlobals.SpiTransfer.USB_Setup_Write(&H95, sendmb, 0, 0)
            AppGlobals.SpiTransfer.USB_Setup_Write(&HA0, sendkb, 0, 0)
        Else
            AppGlobals.SpiTransfer.USB_Setup_Write(&H95, sendmb, 0, 0)
        End If

        ' Closing here also ends a double-click write; IsDeviceBusy remains True.
        Me.Close()

    End Sub

End Class

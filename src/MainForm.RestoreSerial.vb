Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' filepath holds the last chosen file, dataaction the raw file bytes, and dataactionOpen the
    ''' same data after decryption.
    ''' </summary>
    Public filepath As String

    Public dataaction As Byte()
    Public dataactionOpen As Byte()

    ''' <summary>
    ''' Reads the chosen file, decrypts it with Simple3Des and builds a hex string from its first 32
    ''' bytes. The string is checked through databaseSQL.ReqSerial, and the decrypted data is
    ''' written to the device only when the answer matches. Every path, including the Catch, ends
    ''' with ReqSerNum(4).
    ''' </summary>
    Private Sub OnOpenFileClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RequestRestoreSerialToolStripMenuItem.Click

        OpenFileDialog1.FileName = "crp.hex"
        OpenFileDialog1.Filter = "Первоначальная запись серии (*.hex)|*.hex"

        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            filepath = OpenFileDialog1.FileName
            ' Runs outside the Try, so a read failure is not reported by the Catch below.
            Call Core.AppGlobals.GetFileApi().readfilebin(filepath, dataaction)

            Try

                PrintConsole("НАЧИНАЕМ ПРОВЕРКУ ФАЙЛА")
                Application.DoEvents()

                Dim keydataa As String = 0
                Dim decrdata As Byte()

                Dim encr As New Simple3Des(keydataa)

                Dim keydataaa As String = "23321563"
                Dim encrr As New Simple3Des(keydataaa)
                ' A decryption failure throws into the Catch, which prints the key-mismatch
                ' message.
                decrdata = encrr.DecryptData(dataaction)
                dataactionOpen = decrdata
                Dim yyAActionn As String = Nothing

                Dim yyAAction As String = Nothing
                yyAActionn = System.Text.Encoding.ASCII.GetString(dataactionOpen)

                ' Builds a 64-character uppercase hex string, padding bytes below 16 with a zero.
                ' For example, 0x0A gives "0A" and 0xAB gives "AB". Fewer than 32 decrypted bytes
                ' throws, and the Catch handles it.
                For i = 0 To 31

                    If dataactionOpen(i) < 16 Then
                        yyAAction = yyAAction + "0"c + Hex(dataactionOpen(i))
                    Else
                        yyAAction = yyAAction + Hex(dataactionOpen(i))
                    End If

                Next

                Dim data As String = Nothing

                data = My.Forms.databaseSQL.ReqSerial(yyAAction)

                ' In VB a String compared with Nothing treats Nothing as "", so an empty reply
                ' takes the same branch as no reply.
                If data <> Nothing Then

                    ' Only an exact match of the hex string triggers the write. Any other
                    ' non-empty reply is reported as already written.
                    If data = yyAAction Then
                        ' Four writes with request &HFC send the same buffer, with the third
                        ' argument stepping from 0 to 3.
                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, dataactionOpen, 0, 0)
                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, dataactionOpen, 1, 0)
                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, dataactionOpen, 2, 0)
                        Core.AppGlobals.SpiTransfer.USB_Setup_Write(&HFC, dataactionOpen, 3, 0)

                        PrintConsole("ЗАПИСЬ СЕРИЙНОГО НОМЕРА УСПЕШНО ЗАВЕРШЕННА!")

                        ReqSerNum(4)
                    Else
                        PrintConsole("СЕРИЙНЫЙ НОМЕР УЖЕ ЗАПИСАН!")

                        ReqSerNum(4)
                    End If

                Else
                    PrintConsole("СЕРИЙНЫЙ НОМЕР УЖЕ ЗАПИСАН!")

                    ReqSerNum(4)
                End If


            Catch exc As Exception
                'если при выполнении блока try произошла ошибка, то
                'выполняется код, находящийся в блоке catch
                PrintConsole("Не соответствует текущий ключ и ключ, заданный в файле прошивки")

                PrintConsole(exc.Message)

                ReqSerNum(4)
            End Try

        End If


    End Sub

    ''' <summary>
    ''' Delegate types for callbacks with these signatures. An instance can be passed to
    ''' Control.Invoke to run the target on the form's UI thread.
    ''' </summary>
    Public Delegate Sub SetBtnCallback(ByVal Value As System.Windows.Forms.Button)
    Public Delegate Sub cbAddTab(ByVal tb As System.Windows.Forms.TabPage)
    Public Delegate Sub cbAddToTab(ByVal usertab As Integer, ByVal Value As Object)
    Public Delegate Sub cbClearStatusMessage()
    Public Delegate Sub cbCreateFormTab(ByVal Index As Integer, ByVal Name As String)
    Public Delegate Sub cbOnDeviceConnected()
    Public Delegate Sub cbOnDeviceDisconnected()
    Public Delegate Sub cbPrintConsole(ByVal msg As String)
    Public Delegate Sub cbRemoveStatusMessage(ByVal Label As String)
    Public Delegate Sub cbSetConnectionStatus(ByVal Connected As Boolean)
    Public Delegate Sub cbSetControlText(ByVal usertabind As Integer, ByVal Value As String, ByVal NewText As String)
    Public Delegate Sub cbSetStatus(ByVal msg As String)
    Public Delegate Sub cbShowSpiSettings(ByVal Show As Boolean)
    Public Delegate Sub cbUpdateDfuStatusBar(ByVal Value As Integer)
    Public Delegate Sub cbUpdateStatusMessage(ByVal Label As String, ByVal Msg As String)
    Public Delegate Sub cbread9012()
    Public Delegate Sub cbtest(ByVal ver As Byte)

End Class

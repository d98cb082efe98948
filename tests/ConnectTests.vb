Public Class ConnectTests

    <Fact>
    Public Sub ConnectsToAttachedProgrammerOnly()
        Dim image As String = Path.GetTempFileName()
        Dim spi As New garrilin.SPI_API
        Try
            Environment.SetEnvironmentVariable("GARRILIN_CHIP", image)
            Assert.True(spi.Connect())
            ' Setup values above 32767 go out as their 16 bits.
            spi.USB_Setup_Write_CMD(&H86, 40000, 40000)
            spi.USB_Setup_Write(&H86, {}, 40000, 40000)
            spi.ReadData(0, 40000)
            ' Programmer.Attached now returns Nothing, which the open handle must notice.
            Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
            Assert.False(spi.IsConnected())
        Finally
            spi.CloseDevice()
            File.Delete(image)
        End Try
    End Sub

End Class

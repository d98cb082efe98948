Public Class ConnectTests

    <Fact>
    Public Sub ConnectsToAttachedProgrammerOnly()
        Dim image As String = Path.GetTempFileName()
        Dim spi As New garrilin.SPI_API
        Try
            Environment.SetEnvironmentVariable("GARRILIN_CHIP", image)
            Assert.True(spi.Connect())
            Environment.SetEnvironmentVariable("GARRILIN_CHIP", Nothing)
            Assert.False(spi.IsConnected())
        Finally
            spi.CloseDevice()
            File.Delete(image)
        End Try
    End Sub

End Class

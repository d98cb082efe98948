''' <summary>
''' Attaches a 100-byte zero image and connects the SPI transfer first, since Connect must succeed.
''' It then checks that the Registers panel shows the written value 82 in its grid and reads back
''' BF.
''' </summary>
Public Class RegistersTests

    <Fact>
    Public Sub WriteCharShowsInTheGridAndReadCharReadsBack()
        Attach(New Byte(99) {})
        Assert.True(Core.AppGlobals.SpiTransfer.Connect())
        Dim panel As New garrilin.Registers
        panel.Show()
        panel.Button4.PerformClick()
        panel.Button1.PerformClick()
        Assert.Equal("82", panel.DataGridView1.Rows(1).Cells(0).Value)
        panel.Button2.PerformClick()
        panel.Button2.PerformClick()
        Assert.Equal("BF", panel.TextBox1.Text)
        panel.Close()
    End Sub

End Class

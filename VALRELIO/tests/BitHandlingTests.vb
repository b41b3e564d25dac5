Public Class BitHandlingTests
    ' Every powerbase, pit lane and Bluetooth packet is checked with this CRC-8 (poly 0x07).
    <Fact>
    Public Sub CheckSumIsCrc8OfTheFirstBytes()
        Dim data As Byte() = System.Text.Encoding.ASCII.GetBytes("123456789")
        Assert.Equal(CByte(&HF4), BitHandling.CheckSum(data, 9))
        Dim idle As Byte() = {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H80, &HAD}
        Assert.Equal(idle(8), BitHandling.CheckSum(idle, 8))
    End Sub
End Class

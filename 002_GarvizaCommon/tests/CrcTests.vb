Public Class CrcTests

    <Fact>
    Public Sub FromStringIsCrc32()
        ' The standard check value of CRC-32 for "123456789" is CBF43926.
        Assert.Equal(&HCBF43926, Crc.FromString("123456789"))
        Assert.Equal(0, Crc.FromString(""))
        Assert.NotEqual(Crc.FromString("Subject a"), Crc.FromString("Subject b"))
    End Sub

End Class

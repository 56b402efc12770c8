' The library calls of Module1_data.vb that no window uses.
Public Class DataTests

    <Fact>
    Sub CommandLoadFillsTheCommandSlots()
        CommandLoad()
        ' WriteBuf row 1 gets eight bytes with ComD(1) = 7; rows 2 and 3 each hold one byte with a
        ' count of 0.
        Assert.Equal(New Byte() {2, &H46, &H32, &H32, &H47, &H52, &H41, &H4D}, Enumerable.Range(0, 8).Select(Function(j) WriteBuf(1, j)).ToArray())
        Assert.Equal(7, ComD(1))
        Assert.Equal(2, WriteBuf(2, 0))
        Assert.Equal(0, ComD(2))
        Assert.Equal(6, WriteBuf(3, 0))
        Assert.Equal(0, ComD(3))
    End Sub

    <Fact>
    Sub NumberConversions()
        Assert.Equal("05", ByteToHex(5))
        Assert.Equal("FF", NUMtoHEX(255))
        Assert.Equal("01 0A FF", Array_string(New Byte() {1, 10, 255}, 0, 2))
        ' Octal both ways: 17 is 1*8+7 = 15, 73 = 64+8+1 gives 111, and 19 is padded to three
        ' digits as 023.
        Assert.Equal(15, CInt(EightToTen("17")))
        Assert.Equal("111", TenToEight(73))
        Assert.Equal("023", TenToEight(19))
        Assert.Equal("FF", DEC_to_HEX(255))
        Assert.Equal("", DEC_to_HEX(0))
    End Sub
End Class

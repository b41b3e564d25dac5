''' <summary>
''' Provides single-bit operations on a byte, each building its mask as 2 raised to the bit number,
''' plus a table-driven 8-bit checksum that the Bluetooth throttle code uses to check streamed
''' packets. Bit is expected to be 0 to 7, and OnesComplement is built on ToggleBit.
''' </summary>
Module BitHandling
    Public Function BitSet(ByVal InByte As Byte, ByVal Bit As Byte, ByVal SetFlag As Boolean) As Byte
        If SetFlag Then
            ' Example: InByte 5 with Bit 1 gives 5 Or 2 = 7, and every other bit is unchanged.
            Return InByte Or Math.Pow(2, Bit)
        Else
            ' Example: InByte 7 with Bit 0 gives 7 And Not 1 = 6.
            Return InByte And Not Math.Pow(2, Bit)
        End If
    End Function

    Public Function IsBitSet(ByVal InByte As Byte, ByVal Bit As Byte) As Boolean
        Return (InByte And Math.Pow(2, Bit)) > 0
    End Function

    Public Function ToggleBit(ByVal InByte As Byte, ByVal Bit As Byte) As Byte
        Return InByte Xor Math.Pow(2, Bit)
    End Function

    Public Function OnesComplement(ByVal InByte As Byte) As Byte
        ' Toggling all eight bits gives 255 minus the input, so 15 becomes 240.
        For Cnt As Integer = 0 To 7
            InByte = ToggleBit(InByte, Cnt)
        Next Cnt
        Return InByte
    End Function

    ''' <summary>
    ''' With the table as T, the result starts at T(first byte), and each following byte b turns it
    ''' into T(result Xor b); for two bytes a and b that is T(T(a) Xor b). Element 0 is always read,
    ''' and when datalen is 0 or 1 the result is just T(element 0).
    ''' </summary>
    Public Function CheckSum(ByVal sRs232Buffer() As Byte, ByVal datalen As Integer) As Byte

        'table of 8 bit crc values
        Dim CRCLookupTable() As Byte = _
         {0, 7, 14, 9, 28, 27, 18, 21, 56, 63, 54, 49, _
        36, 35, 42, 45, 112, 119, 126, 121, 108, 107, 98, 101, 72, 79, _
        70, 65, 84, 83, 90, 93, 224, 231, 238, 233, 252, 251, 242, _
        245, 216, 223, 214, 209, 196, 195, 202, 205, 144, 151, 158, _
        153, 140, 139, 130, 133, 168, 175, 166, 161, 180, 179, 186, _
        189, 199, 192, 201, 206, 219, 220, 213, 210, 255, 248, 241, _
        246, 227, 228, 237, 234, 183, 176, 185, 190, 171, 172, 165, _
        162, 143, 136, 129, 134, 147, 148, 157, 154, 39, 32, 41, 46, _
        59, 60, 53, 50, 31, 24, 17, 22, 3, 4, 13, 10, 87, 80, 89, 94, _
        75, 76, 69, 66, 111, 104, 97, 102, 115, 116, 125, 122, 137, _
        142, 135, 128, 149, 146, 155, 156, 177, 182, 191, 184, 173, _
        170, 163, 164, 249, 254, 247, 240, 229, 226, 235, 236, 193, _
        198, 207, 200, 221, 218, 211, 212, 105, 110, 103, 96, 117, _
        114, 123, 124, 81, 86, 95, 88, 77, 74, 67, 68, 25, 30, 23, 16, _
        5, 2, 11, 12, 33, 38, 47, 40, 61, 58, 51, 52, 78, 73, 64, 71, _
        82, 85, 92, 91, 118, 113, 120, 127, 106, 109, 100, 99, 62, 57, _
        48, 55, 34, 37, 44, 43, 6, 1, 8, 15, 26, 29, 20, 19, 174, 169, _
        160, 167, 178, 181, 188, 187, 150, 145, 152, 159, 138, 141, _
        132, 131, 222, 217, 208, 215, 194, 197, 204, 203, 230, 225, _
        232, 239, 250, 253, 244, 243}


        'First checksum is based on first byte.
        CheckSum = CRCLookupTable(sRs232Buffer(0))

        'Then, all other bytes Xored with previous checksum
        For A As Integer = 1 To datalen - 1
            CheckSum = CRCLookupTable(CheckSum Xor sRs232Buffer(A))
        Next
    End Function

End Module

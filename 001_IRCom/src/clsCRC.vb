''' <summary>
''' Verifies frames that end in a 16-bit CRC and computes that CRC with a table-driven, bit-reversed
''' algorithm that starts from zero and applies no final XOR. CheckCRC strips the trailer from a
''' received frame and runs the remaining bytes through CalcCRC16. It then compares the high and low
''' result bytes with the trailer, allowing for either byte having been sent as an escape pair. Each
''' CheckCRC call records the computed value in CRCString, so that property reflects only the latest
''' check.
''' </summary>
Public Class clsCRC
    ' ビット反転生成多項式（ユニバーサル CRC：0x8408） 
    Private Const c_PPPINITFCS As UInt16 = &H0
    ''' <summary>
    ''' Holds 256 entries indexed by the low byte of (crc Xor data byte); it is filled once in the
    ''' constructor and only read afterwards.
    ''' </summary>
    Private ReadOnly crcTable As UInt16()
    ''' <summary>
    ''' Set only by CheckCRC, so it is Nothing until the first check.
    ''' </summary>
    Private _CRCString As String
    Public Sub New()
        crcTable = New UInt16(255) {&H0, &H1189, &H2312, &H329B, &H4624, &H57AD, &H6536, &H74BF, _
         &H8C48, &H9DC1, &HAF5A, &HBED3, &HCA6C, &HDBE5, &HE97E, &HF8F7, _
         &H1081, &H108, &H3393, &H221A, &H56A5, &H472C, &H75B7, &H643E, _
         &H9CC9, &H8D40, &HBFDB, &HAE52, &HDAED, &HCB64, &HF9FF, &HE876, _
         &H2102, &H308B, &H210, &H1399, &H6726, &H76AF, &H4434, &H55BD, _
         &HAD4A, &HBCC3, &H8E58, &H9FD1, &HEB6E, &HFAE7, &HC87C, &HD9F5, _
         &H3183, &H200A, &H1291, &H318, &H77A7, &H662E, &H54B5, &H453C, _
         &HBDCB, &HAC42, &H9ED9, &H8F50, &HFBEF, &HEA66, &HD8FD, &HC974, _
         &H4204, &H538D, &H6116, &H709F, &H420, &H15A9, &H2732, &H36BB, _
         &HCE4C, &HDFC5, &HED5E, &HFCD7, &H8868, &H99E1, &HAB7A, &HBAF3, _
         &H5285, &H430C, &H7197, &H601E, &H14A1, &H528, &H37B3, &H263A, _
         &HDECD, &HCF44, &HFDDF, &HEC56, &H98E9, &H8960, &HBBFB, &HAA72, _
         &H6306, &H728F, &H4014, &H519D, &H2522, &H34AB, &H630, &H17B9, _
         &HEF4E, &HFEC7, &HCC5C, &HDDD5, &HA96A, &HB8E3, &H8A78, &H9BF1, _
         &H7387, &H620E, &H5095, &H411C, &H35A3, &H242A, &H16B1, &H738, _
         &HFFCF, &HEE46, &HDCDD, &HCD54, &HB9EB, &HA862, &H9AF9, &H8B70, _
         &H8408, &H9581, &HA71A, &HB693, &HC22C, &HD3A5, &HE13E, &HF0B7, _
         &H840, &H19C9, &H2B52, &H3ADB, &H4E64, &H5FED, &H6D76, &H7CFF, _
         &H9489, &H8500, &HB79B, &HA612, &HD2AD, &HC324, &HF1BF, &HE036, _
         &H18C1, &H948, &H3BD3, &H2A5A, &H5EE5, &H4F6C, &H7DF7, &H6C7E, _
         &HA50A, &HB483, &H8618, &H9791, &HE32E, &HF2A7, &HC03C, &HD1B5, _
         &H2942, &H38CB, &HA50, &H1BD9, &H6F66, &H7EEF, &H4C74, &H5DFD, _
         &HB58B, &HA402, &H9699, &H8710, &HF3AF, &HE226, &HD0BD, &HC134, _
         &H39C3, &H284A, &H1AD1, &HB58, &H7FE7, &H6E6E, &H5CF5, &H4D7C, _
         &HC60C, &HD785, &HE51E, &HF497, &H8028, &H91A1, &HA33A, &HB2B3, _
         &H4A44, &H5BCD, &H6956, &H78DF, &HC60, &H1DE9, &H2F72, &H3EFB, _
         &HD68D, &HC704, &HF59F, &HE416, &H90A9, &H8120, &HB3BB, &HA232, _
         &H5AC5, &H4B4C, &H79D7, &H685E, &H1CE1, &HD68, &H3FF3, &H2E7A, _
         &HE70E, &HF687, &HC41C, &HD595, &HA12A, &HB0A3, &H8238, &H93B1, _
         &H6B46, &H7ACF, &H4854, &H59DD, &H2D62, &H3CEB, &HE70, &H1FF9, _
         &HF78F, &HE606, &HD49D, &HC514, &HB1AB, &HA022, &H92B9, &H8330, _
         &H7BC7, &H6A4E, &H58D5, &H495C, &H3DE3, &H2C6A, &H1EF1, &HF78}

    End Sub
    Public ReadOnly Property CRCString As String
        Get
            Return _CRCString
        End Get
    End Property
    ''' <summary>
    ''' チェックサム検査を行います。
    ''' </summary>
    ''' <returns>True:正常、　False:異常　
    ''' </returns>
    ''' <remarks></remarks>
    Public Function CheckCRC(ByVal _b() As Byte) As Boolean
        ' Resized below to the frame minus its last two bytes; input with fewer than three bytes
        ' ends in an exception rather than a False result.
        Dim _ByteRemoveCRC(-1) As Byte
        Dim _CRC As UInt16
        ' Holds the computed CRC high byte first, the order in which the trailer is expected on
        ' the wire.
        Dim _ComCRC(1) As Byte

        '先頭STX、EDTを除外する
        ReDim Preserve _ByteRemoveCRC(_b.Length - 3)
        ' Copies every byte except the final two, the shortest possible CRC trailer; the trimming
        ' below handles longer, escaped trailers.
        For i As Integer = 0 To _ByteRemoveCRC.Length - 1
            _ByteRemoveCRC(i) = _b(i)
        Next

        ' Trims up to two more bytes until the data ends with '|' (0x7C), because escapes can
        ' lengthen the trailer by two. Example: "...|", 7D, 5D, 7D, E0 loses 7D E0 in the copy,
        ' then 5D and 7D here, so the CRC covers everything through the '|'. An escaped low byte
        ' (7D second to last) always leaves its high byte to trim, even when that byte is 0x7C.
        If _ByteRemoveCRC(_ByteRemoveCRC.Length - 1) <> c_7C Or _b(_b.Length - 2) = c_CE Then
            '/|が無しの場合

            'データ末尾のCRC分を除外する
            ReDim Preserve _ByteRemoveCRC(_ByteRemoveCRC.Length - 2)

            '末尾が|でなければ除外
            If _ByteRemoveCRC(_ByteRemoveCRC.Length - 1) <> c_7C Then
                'データ末尾のCRC分を除外する
                ReDim Preserve _ByteRemoveCRC(_ByteRemoveCRC.Length - 2)
            End If
        End If
        'CRCチェックサム演算
        _CRC = CalcCRC16(_ByteRemoveCRC)

        ' For example, a CRC of 0x1234 gives {0x12, 0x34}, and when neither value is one of the
        ' four reserved constants the frame must end 12 34.
        _ComCRC(0) = (_CRC >> 8) And &HFF
        _ComCRC(1) = _CRC And &HFF
        ' Hex does not zero-pad, so a byte of 0x0A shows as [A] rather than [0A].
        _CRCString = "[" & Hex(_ComCRC(0)) & "][" & Hex(_ComCRC(1)) & "]"
        '末尾データと比較し、一致すれば有効とする
        If _ComCRC(0) = c_XBOF Or _ComCRC(0) = c_BOF Or _ComCRC(0) = c_EOF Or _ComCRC(0) = c_CE Then
            ' The high byte is reserved; if the low byte is too, each arrives as c_CE followed by
            ' the byte Xor 0x20, making a four-byte trailer.
            If _ComCRC(1) = c_XBOF Or _ComCRC(1) = c_BOF Or _ComCRC(1) = c_EOF Or _ComCRC(1) = c_CE Then
                If _b(_b.Length - 4) = c_CE And _b(_b.Length - 3) = (_ComCRC(0) Xor &H20) _
                    And _b(_b.Length - 2) = c_CE And _b(_b.Length - 1) = (_ComCRC(1) Xor &H20) Then

                    Return True
                Else
                    Return False
                End If
            Else
                ' Only the high byte is escaped, giving a three-byte trailer of c_CE, high Xor
                ' 0x20, then the plain low byte.
                If _b(_b.Length - 3) = c_CE And _b(_b.Length - 2) = (_ComCRC(0) Xor &H20) _
                  And _b(_b.Length - 1) = _ComCRC(1) Then

                    Return True
                Else
                    Return False
                End If
            End If
        End If
        ' High byte plain and low byte reserved: the trailer is high, c_CE, then low Xor 0x20.
        If _ComCRC(1) = c_XBOF Or _ComCRC(1) = c_BOF Or _ComCRC(1) = c_EOF Or _ComCRC(1) = c_CE Then
            If _b(_b.Length - 3) = _ComCRC(0) _
                And _b(_b.Length - 2) = c_CE And _b(_b.Length - 1) = (_ComCRC(1) Xor &H20) Then

                Return True
            Else
                Return False
            End If
        End If

        ' Neither byte is reserved, so the last two bytes must equal high then low exactly.
        If _b(_b.Length - 2) = _ComCRC(0) _
                   And _b(_b.Length - 1) = _ComCRC(1) Then

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' チェックサムを計算します。
    ''' </summary>
    ''' <param name="cp"></param>
    ''' <returns>CRC</returns>
    ''' <remarks></remarks>
    Public Function CalcCRC16(ByVal cp As Byte()) As UInt16
        ' Resets to the initial value on each call, so separate calls never share state.
        Dim crc As UInt16 = c_PPPINITFCS
        For Each b As Byte In cp
            ' Reflected update: the low byte of crc mixed with the next data byte selects a table
            ' entry, and the rest of crc shifts down eight bits; for example, a first byte of 0x01
            ' gives (0 >> 8) Xor crcTable(1) = 0x1189.
            crc = (crc >> 8) Xor crcTable((crc Xor b) And &HFF)
        Next
        Return crc
    End Function
End Class

' clsSerial as frmMain joins it: loaded from the shipped clsSerial.xml, CRC and COM error checks
' on as the form's check boxes leave them, the port a socat pair whose other end is the vehicle.
Public Class SerialTests
    Implements IDisposable

    ''' <summary>
    ''' Fields are name=value pairs, each closed by |; the space in AB 12 is gone after parsing,
    ''' since the first test expects AB12.
    ''' </summary>
    Private Const Fields As String = "ID=AB 12|VN=1.23|RT=H70|TV=4000|FC=Dyna|MP=35.5|MT=298.2|OD=xyz|"

    Private ReadOnly _link As New VehicleLink
    Private ReadOnly _serial As IRCom.clsSerial = LoadShipped(Of IRCom.clsSerial)("clsSerial.xml")
    Private _received, _changes, _crcErrors As Integer

    Public Sub New()
        ' The program end of the socat pair; _link writes the frames from the vehicle end.
        _serial.ComPort = _link.ProgramEnd
        _serial.CRCCheck = True
        _serial.ComErrorFlag = True
        AddHandler _serial.ReceveEnd, Sub() _received += 1
        AddHandler _serial.ChangeConnect, Sub() _changes += 1
        AddHandler _serial.CRCError, Sub() _crcErrors += 1
        Assert.True(_serial.ComOpen(), _serial.ErrorMessage)
    End Sub

    <Fact>
    Public Sub ValidFrameSetsTheFieldsAndConnects()
        ' One valid frame raises ReceveEnd, fills every field and raises ChangeConnect once as the
        ' link comes up; ComClose then drops Connect.
        _link.Send(VehicleLink.Frame(Fields))
        Assert.True(PumpUntil(Function() _received = 1))
        Assert.Equal("AB12", _serial.ProtocolID)
        Assert.Equal("1.23", _serial.SoftVer)
        Assert.Equal("H70", _serial.ReceptacleType)
        Assert.Equal("4000", _serial.TankVolume)
        Assert.Equal("Dyna", _serial.FillCommand)
        Assert.Equal("35.5", _serial.Pressure)
        Assert.Equal("298.2", _serial.Temperature)
        Assert.Equal("xyz", _serial.OptionData)
        Assert.True(_serial.Connect)
        Assert.Equal(1, _changes)
        Assert.True(_serial.ComClose())
        Assert.False(_serial.Connect)
    End Sub

    <Fact>
    Public Sub WrongCrcCountsOnlyWhileConnected()
        ' Bytes after an end flag are discarded with it, so each frame is sent on its own.
        _link.Send(VehicleLink.Frame(Fields, crcDelta:=1))
        ' Before any good frame has connected the link, a bad CRC neither raises CRCError nor
        ' changes a field.
        PumpUntil(Function() False, 300)
        _link.Send(VehicleLink.Frame("ID=X|"))
        Assert.True(PumpUntil(Function() _received = 1))
        Assert.Equal(0, _crcErrors)
        Assert.Equal("X", _serial.ProtocolID)

        _link.Send(VehicleLink.Frame(Fields, crcDelta:=1))
        Assert.True(PumpUntil(Function() _crcErrors = 1))
        ' Once connected, the same bad frame raises CRCError, counts in ErrorCounter and leaves
        ' ProtocolID at X.
        Assert.Equal(1, _serial.ErrorCounter)
        Assert.Equal("X", _serial.ProtocolID)
    End Sub

    <Fact>
    Public Sub SilencePastErrorTimerDropsTheLink()
        ' After 300 with no frame the link drops, FillCommand becomes Stop, and ChangeConnect has
        ' fired twice, once up and once down.
        _serial.ErrorTimer = 300
        _link.Send(VehicleLink.Frame(Fields))
        Assert.True(PumpUntil(Function() _serial.Connect))
        Assert.True(PumpUntil(Function() Not _serial.Connect))
        Assert.Equal("Stop", _serial.FillCommand)
        Assert.Equal(2, _changes)
    End Sub

    <Fact>
    Public Sub CrcTrailerMayBeEscaped()
        Dim crc As New IRCom.clsCRC
        Dim special As Byte() = {&HFF, &HC0, &HC1, &H7D}
        For Each position As Integer In {0, 1}
            Dim fields As String = Nothing
            For i As Integer = 0 To 9999
                Dim value As Integer = crc.CalcCRC16(Text.Encoding.ASCII.GetBytes("ID=" & i & "|"))
                ' Searches for a payload whose CRC has its high byte (position 0) or low byte
                ' (position 1) among the bytes the frame escapes with 7D.
                If special.Contains(CByte(If(position = 0, value >> 8, value And &HFF))) Then
                    fields = "ID=" & i & "|"
                    Exit For
                End If
            Next
            Dim frame As Byte() = VehicleLink.Frame(fields)
            ' Dropping the first and last bytes removes the flags; the 7D after the payload shows
            ' the trailer was escaped, and CheckCRC must accept it still escaped and reject it
            ' with its last bit flipped.
            Dim inner As Byte() = frame.Skip(1).Take(frame.Length - 2).ToArray()
            Assert.Contains(CByte(&H7D), inner.Skip(fields.Length))
            Assert.True(crc.CheckCRC(inner))
            inner(inner.Length - 1) = CByte(inner(inner.Length - 1) Xor 1)
            Assert.False(crc.CheckCRC(inner))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ComClose can run here a second time, after ValidFrameSetsTheFieldsAndConnects has
        ' already closed the port.
        _serial.ComClose()
        _link.Dispose()
    End Sub
End Class

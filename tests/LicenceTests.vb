Imports System.Net.NetworkInformation

' The start of both programs sits behind machine-bound licence checks. On a machine without its
' licence files, every check fails, as frmMain_Load and the version-up see them.
Public Class LicenceTests
    <Fact>
    Public Sub IRComStopsAtItsVersionCheck()
        Dim licence As New IRCom.clsLicence
        Assert.Null(licence.VersionNumber)
        Assert.False(licence.VersionJudge("100"))
        Assert.False(licence.LicenceJudge())
        Assert.False(licence.LicenceFlag)
    End Sub

    <Fact>
    Public Sub ActivationFailsAndOffersTheReversedMacAsProductKey()
        Dim licence As New IRCom.clsLicence
        Assert.False(licence.ActivationJudge())
        Dim mac As Char() = NetworkInterface.GetAllNetworkInterfaces()(0).GetPhysicalAddress().ToString().ToCharArray()
        Array.Reverse(mac)
        Assert.Equal(New String(mac), licence.ProductKey)
    End Sub

    <Fact>
    Public Sub UpdateStopsAtItsLicenceCheck()
        Dim licence As New Update.clsLicence
        Assert.False(licence.LicenceJudge())
        Assert.False(licence.LicenceFlag)
    End Sub
End Class

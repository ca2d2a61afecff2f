Module mdlGlobal
    ''' <summary>
    ''' Module members are shared and reachable without a qualifier, so other code can use these
    ''' constants by name alone.
    ''' </summary>
    Public Const c_XBOF As Byte = &HFF
    Public Const c_BOF As Byte = &HC0
    Public Const c_EOF As Byte = &HC1
    Public Const c_CE As Byte = &H7D
    Public Const c_7C As Byte = &H7C
    Public Const cTempF As Integer = 273
    Public Const cLoggingTimer As Integer = 1000
    Public Const cLogOver As Integer = 3600
End Module

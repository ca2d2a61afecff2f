' Stand-in for System.Management.ManagementObject: Mono's System.Management throws
' NotImplementedException. It answers the one WMI query the programs make,
' Win32_LogicalDisk='C:' VolumeSerialNumber, with this machine's own serial: the first
' 8 hex digits of the machine id that Linux keeps.
Namespace System.Management
    Public Class ManagementObject
        Private ReadOnly _properties As New Dictionary(Of String, PropertyData)

        Public Sub New(path As String)
            If path = "Win32_LogicalDisk='C:'" Then
                _properties("VolumeSerialNumber") = New PropertyData(MachineSerial())
            End If
        End Sub

        Public ReadOnly Property Properties As Dictionary(Of String, PropertyData)
            Get
                Return _properties
            End Get
        End Property

        Private Shared Function MachineSerial() As String
            Return IO.File.ReadAllText("/etc/machine-id").Substring(0, 8).ToUpperInvariant()
        End Function
    End Class

    Public Class PropertyData
        Public Sub New(value As Object)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As Object
    End Class
End Namespace

' Stand-in for MITSUBISHI.Component.DotUtlType, the MX Component control (not to be had here):
' the PLC is a device, so its memory is the DeviceMemory.txt file, keyed by label. A block of
' n words starts at the label; a label that ends in a number goes on from it ("Write100",
' "Write101", ...). 0 means success.
Namespace MITSUBISHI.Component
    Public Class DotUtlType
        Public Property ActLogicalStationNumber As Integer

        Private Shared Function Keys(label As String, size As Integer) As List(Of String)
            Dim digits As Integer = label.Length - label.TrimEnd("0123456789".ToCharArray()).Length
            Dim list As New List(Of String) From {label}
            For i As Integer = 1 To size - 1
                If digits = 0 Then
                    list.Add(label & "+" & i)
                Else
                    list.Add(label.Substring(0, label.Length - digits) & (CLng(label.Substring(label.Length - digits)) + i))
                End If
            Next
            Return list
        End Function

        Public Function Open() As Integer
            Return 0
        End Function

        Public Function Close() As Integer
            Return 0
        End Function

        Public Function WriteDeviceBlock(label As String, size As Integer, ByRef data As Integer()) As Integer
            DeviceMemory.Write(Keys(label, size), data)
            Return 0
        End Function

        Public Function ReadDeviceBlock(label As String, size As Integer, ByRef data As Integer()) As Integer
            Array.Copy(DeviceMemory.Read(Keys(label, size)), data, size)
            Return 0
        End Function
    End Class
End Namespace

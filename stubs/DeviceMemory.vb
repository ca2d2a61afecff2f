' Stand-in for the PLC's device memory, shared by the MELSEC data link and MX Component
' stand-ins: one plain text file in the program folder, DeviceMemory.txt, with a key=value line
' a device word. It is read before each read and written after each write, so a person can see
' every written value and set the start flag by hand.
Friend Module DeviceMemory
    Friend ReadOnly Property FilePath As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DeviceMemory.txt")
        End Get
    End Property

    Private Function Load() As SortedDictionary(Of String, String)
        Dim memory As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        If File.Exists(FilePath) Then
            For Each line As String In File.ReadAllLines(FilePath)
                Dim at As Integer = line.IndexOf("="c)
                If at > 0 Then memory(line.Substring(0, at).Trim()) = line.Substring(at + 1).Trim()
            Next
        End If
        Return memory
    End Function

    ''' <summary>Reads the words under keys; a device never written holds 0.</summary>
    Friend Function Read(keys As IList(Of String)) As Integer()
        Dim memory = Load()
        Dim words(keys.Count - 1) As Integer
        For i As Integer = 0 To keys.Count - 1
            Dim text As String = Nothing
            If memory.TryGetValue(keys(i), text) Then words(i) = CInt(text)
        Next
        Return words
    End Function

    Friend Sub Write(keys As IList(Of String), words As IList(Of Integer))
        Dim memory = Load()
        For i As Integer = 0 To keys.Count - 1
            memory(keys(i)) = words(i).ToString()
        Next
        File.WriteAllLines(FilePath, memory.Select(Function(pair) pair.Key & "=" & pair.Value))
    End Sub
End Module

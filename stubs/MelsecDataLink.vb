' Stand-in for the MELSEC data link functions (mdOpen, mdClose, mdSend, mdReceive) that a
' WinCPU program calls from the maker's DLL: the PLC is a device, so its memory is the
' DeviceMemory.txt file. A device is keyed "type:number", e.g. "13:100"; a block of n words
' starts at that number. 0 means success.
Imports System.Runtime.CompilerServices

Public Module MelsecDataLink
    Private Function Keys(devtyp As Short, devno As Short, size As Short) As List(Of String)
        Dim list As New List(Of String)
        For i As Integer = 0 To size \ 2 - 1
            list.Add(devtyp & ":" & (devno + i))
        Next
        Return list
    End Function

    Public Function mdOpen(chan As Short, mode As Short, ByRef path As Integer) As Short
        path = chan
        Return 0
    End Function

    Public Function mdClose(path As Integer) As Short
        Return 0
    End Function

    ''' <summary>Writes size bytes (size / 2 words) starting at data.</summary>
    Public Function mdSend(path As Integer, stno As Short, devtyp As Short, devno As Short, ByRef size As Short, ByRef data As Short) As Short
        Dim words As New List(Of Integer)
        For i As Integer = 0 To size \ 2 - 1
            words.Add(Unsafe.Add(data, i))
        Next
        DeviceMemory.Write(Keys(devtyp, devno, size), words)
        Return 0
    End Function

    ''' <summary>Reads size bytes (size / 2 words) into data and the words after it.</summary>
    Public Function mdReceive(path As Integer, stno As Short, devtyp As Short, devno As Short, ByRef size As Short, ByRef data As Short) As Short
        Dim words As Integer() = DeviceMemory.Read(Keys(devtyp, devno, size))
        For i As Integer = 0 To words.Length - 1
            Store(Unsafe.Add(data, i), CShort(words(i)))
        Next
        Return 0
    End Function

    Private Sub Store(ByRef target As Short, value As Short)
        target = value
    End Sub
End Module

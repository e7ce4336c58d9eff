''' <summary>
''' Thread-safe circular FIFO of bytes with a fixed capacity.
''' </summary>
Public Class CirQueue
    Private QBuf() As Byte
    Private QHead As Integer
    Private QLen As Integer
    Private QLock As New Object

    ''' <summary>
    ''' Raised when an append does not fit; the bytes of that append are dropped.
    ''' </summary>
    Public Event Err_CQ_Full()

    Public Sub New(ByVal Capacity As Integer)
        ReDim QBuf(Capacity - 1)
    End Sub

    Public ReadOnly Property CQ_Length() As Integer
        Get
            SyncLock QLock
                Return QLen
            End SyncLock
        End Get
    End Property

    Public Sub CQ_Append(ByVal ByteArr() As Byte, ByVal NoBytes As Integer)
        Dim FullFlag As Boolean
        SyncLock QLock
            If QLen + NoBytes > QBuf.Length Then
                FullFlag = True
            Else
                Dim Tail As Integer = (QHead + QLen) Mod QBuf.Length
                Dim FirstPart As Integer = Math.Min(NoBytes, QBuf.Length - Tail)
                Array.Copy(ByteArr, 0, QBuf, Tail, FirstPart)
                Array.Copy(ByteArr, FirstPart, QBuf, 0, NoBytes - FirstPart)
                QLen += NoBytes
            End If
        End SyncLock
        If FullFlag Then RaiseEvent Err_CQ_Full()
    End Sub

    ''' <summary>
    ''' Returns the first NoBytes bytes, removing them unless PeekFlag is set; Nothing when fewer
    ''' bytes wait.
    ''' </summary>
    Public Function CQ_Fetch(ByVal NoBytes As Integer, ByVal PeekFlag As Boolean) As Byte()
        SyncLock QLock
            If NoBytes > QLen Then Return Nothing
            Dim RetArr(NoBytes - 1) As Byte
            Dim FirstPart As Integer = Math.Min(NoBytes, QBuf.Length - QHead)
            Array.Copy(QBuf, QHead, RetArr, 0, FirstPart)
            Array.Copy(QBuf, 0, RetArr, FirstPart, NoBytes - FirstPart)
            If Not PeekFlag Then
                QHead = (QHead + NoBytes) Mod QBuf.Length
                QLen -= NoBytes
            End If
            Return RetArr
        End SyncLock
    End Function

End Class

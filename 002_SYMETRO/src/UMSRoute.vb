Public Class UMSRoute
    Private UMSList As New ArrayList()
    Private UMSTypeCnt As Integer = 0
    Private UMSTypeArr() As Integer = New Integer() {}


    ''' <summary>
    ''' Queues the bytes before raising UMSArrived, so a handler can Fetch them at once.
    ''' </summary>
    Public Sub Add(UMSType As Integer, ByteArr As Byte())
        UMSList.Add(ByteArr)
        RaiseEvent UMSArrived(UMSType)
    End Sub
    ''' <summary>
    ''' Returns the oldest queued array first and removes it; on an empty queue it returns Nothing.
    ''' </summary>
    Public Function Fetch() As Byte()
        If PendingUMS > 0 Then
            Fetch = CType(UMSList(0), Byte())
            UMSList.RemoveAt(0)
        End If
    End Function

    Public ReadOnly Property PendingUMS() As Integer
        Get
            Return UMSList.Count
        End Get
    End Property

    Public Sub RegisterUMSType(UMSType As Integer)
        UMSTypeCnt += 1
        ReDim Preserve UMSTypeArr(UMSTypeCnt)
        UMSTypeArr(UMSTypeCnt) = UMSType
        ' Sorting after each insert keeps the array ordered, which the BinarySearch in
        ' ExistsUMSType needs.
        Array.Sort(UMSTypeArr)

    End Sub

    Public Function ExistsUMSType(UMSType As Integer) As Integer
        ' Returns a non-negative index when found, otherwise a negative number.
        ExistsUMSType = Array.BinarySearch(UMSTypeArr, UMSType)
    End Function

    Public Event UMSArrived(UMSType As Integer)
End Class

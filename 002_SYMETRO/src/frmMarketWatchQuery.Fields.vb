Partial Public Class frmMarketWatchQuery

    ''' <summary>
    ''' Offsets in the request payload, which starts at cSendArrOffset.
    ''' </summary>
    Public Enum FldMaster As Integer
        SeriesId = 0
    End Enum

End Class

''' <summary>
''' Holds one shared FarPoint Spread print settings object for the whole program.
''' </summary>
Module Module1

    Public pi As New FarPoint.Win.Spread.PrintInfo()

End Module

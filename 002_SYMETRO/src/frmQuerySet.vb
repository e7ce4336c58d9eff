Imports System.IO

''' <summary>One query over every flat file the program keeps in PathStr: each line of each file.</summary>
Public Class frmQuerySet
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Single Query for All Flat Files", "File|S", "Record|S")
    End Sub

    Protected Overrides Sub FillData()
        For Each Pattern As String In New String() {"*.dat", "*.mas", "*.txt"}
            For Each FileName As String In Directory.GetFiles(Init.PathStr, Pattern)
                For Each Line As String In File.ReadAllLines(FileName)
                    AddRow(Path.GetFileName(FileName), Line)
                Next
            Next
        Next
    End Sub
End Class

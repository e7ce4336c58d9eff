Imports System.IO

''' <summary>One query over every flat file the program keeps in PathStr: each line of each file.</summary>
Public Class frmQuerySet
    Inherits frmQR_Base

    Public Sub New()
        MyBase.New("Single Query for All Flat Files", "File|S", "Record|S")
    End Sub

    ''' <summary>The program names its files PathStr, a backslash and the name, on every system.</summary>
    Protected Overrides Sub FillData()
        For Each FileName As String In Directory.GetFiles(Path.GetDirectoryName(Init.PathStr & "\x"))
            If FileName.StartsWith(Init.PathStr & "\") And _
               New String() {".dat", ".mas", ".txt"}.Contains(Path.GetExtension(FileName).ToLower) Then
                For Each Line As String In File.ReadAllLines(FileName)
                    AddRow(FileName.Substring(Init.PathStr.Length + 1), Line)
                Next
            End If
        Next
    End Sub
End Class

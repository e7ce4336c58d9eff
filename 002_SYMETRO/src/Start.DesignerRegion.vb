Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Security.Cryptography
Imports System.Math
Imports System.Data.SqlClient


Partial Public Class Start
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class

Imports System.Threading
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.OleDb
Imports FarPoint.Excel
Imports System.Data.SqlClient

Partial Public Class Start
    Inherits System.Windows.Forms.Form

End Class

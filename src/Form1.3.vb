Imports MBMuro
Imports QuaroLia.Module1
Imports System.Windows.Forms.DialogResult
Imports System.Data.OleDb
Imports System.Data.SqlClient


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Codice generato da Progettazione Windows Form "

#End Region

End Class

Option Strict Off
Option Explicit On 
Imports System.Math
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
End Class

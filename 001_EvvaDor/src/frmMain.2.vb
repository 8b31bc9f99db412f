Option Strict Off
Option Explicit On
Partial Public Class frmMain
	Inherits SharedLibrary.eForm
End Class

Option Strict Off
Option Explicit On
Partial Public Class frmMain
	Inherits SharedLibrary.eForm

	''' <summary>
	''' Builds the designer's controls and menus, then the title, menu captions and the
	''' debug-only menu items (Initializer). The public constructor in frmMain.Startup calls this first.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		Initializer()
	End Sub
End Class

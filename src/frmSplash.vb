Option Strict Off
Option Explicit On
''' <summary>
''' The start-up screen; TimeCountDown shows the seconds left in Label1.
''' </summary>
Friend Class frmSplash
	Inherits System.Windows.Forms.Form
End Class

#Region " Option Statements "

Option Strict On
Option Explicit On

#End Region

Partial Public Class MainForm
	Inherits System.Windows.Forms.Form

#Region " Control Declarations "

#End Region

End Class

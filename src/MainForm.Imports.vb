Imports System
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class

Option Strict Off
Option Explicit On

Imports System

Partial Public Class ORA
	Inherits System.Windows.Forms.Form

End Class

' Declares two public text boxes on the Main form as WithEvents fields, so Handles clauses can
' attach to their events.
Imports System.ComponentModel, System.IO, System.Math, System.Net.Sockets, System.Text, System.Threading

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents txtConsole As System.Windows.Forms.TextBox
    Public WithEvents txtLog As System.Windows.Forms.TextBox
#End Region

End Class

' Adds the Label2 label to the frmMain form, declared WithEvents so Handles clauses can attach to
' its events.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents Label2 As System.Windows.Forms.Label
#End Region

End Class

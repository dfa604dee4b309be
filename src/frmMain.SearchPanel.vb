' Declares the main form's search panel as a public field, event-enabled via WithEvents.
Imports System.Data.SqlServerCe
Imports System.Data.Common

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents pnlSearch As System.Windows.Forms.Panel
End Class

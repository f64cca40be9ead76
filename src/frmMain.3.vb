Imports System
Imports System.Data.OleDb
Imports System.Runtime
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices.Marshal


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class

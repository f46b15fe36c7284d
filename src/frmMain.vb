' Partial Windows Forms main form exposing public CustomerTree and UserControl references for
' other code to share.
Imports System.ComponentModel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public CustomerTree As CustomerTree
    ''' <summary>
    ''' Starts as Nothing until assigned, so readers must check before use.
    ''' </summary>
    Public CurrentOpenForm As UserControl

    Private components As System.ComponentModel.IContainer

End Class

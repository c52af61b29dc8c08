' Forwards the text-file import button's hover and leave events to SKimage, passing the button
' itself as sender, with 1 on hover and 0 on leave.
Imports MANTRA.MFSCOM
Imports AxMFSCOMLib
Imports System.Drawing.Imaging
Imports System.Media
Imports System.Data.OleDb
Imports AForge.Video.DirectShow
Imports AForge.Video
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices.Marshal

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub cmdtxtfileimport_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdtxtfileimport.MouseHover
        SKimage(sender, 1)
    End Sub

    Private Sub cmdtxtfileimport_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdtxtfileimport.MouseLeave
        ' The 0 passed here pairs with the 1 that the hover handler sends.
        SKimage(sender, 0)
    End Sub

End Class

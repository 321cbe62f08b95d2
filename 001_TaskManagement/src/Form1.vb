Imports System.Runtime.InteropServices

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ' Add main entry point for use if this class is startup object
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' show about form

        Dim frmAbout As New About

        ' Modal, so the main window is blocked until the About box closes.
        frmAbout.ShowDialog()
        frmAbout.Dispose()

    End Sub
End Class

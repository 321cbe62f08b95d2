''' <summary>
''' Dialog whose client area is filled by a single docked Ripple control.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class

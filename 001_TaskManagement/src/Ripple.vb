' Draws expanding, fading elliptical ripples on a double-buffered surface while the left mouse
' button is held. Mouse events record the pointer position and button state. A 50 ms timer adds a
' ripple while the button is down and forces a repaint. Ripples sit in a 256-slot ring that
' overwrites its oldest slot, and each paint both draws and grows every ripple.
Imports System.Drawing.Drawing2D

Public Class Ripple

    Private Class RippleObj
        ''' <summary>
        ''' Point.Empty marks an inactive slot, so a ripple at client point (0,0) is never drawn.
        ''' </summary>
        Public loc As Point = Point.Empty


        Public rad As Integer = 0

        Public Sub New()
            Me.Reset()
        End Sub

        Public Sub New(ByVal loc As Point)
            Me.Reset()
            Me.loc = loc
        End Sub

        Public Sub Reset()
            Me.loc = Point.Empty
            Me.rad = 0
        End Sub
    End Class

    ''' <summary>
    ''' Indexes 0 to 255 give 256 slots, and ripplePntr is the next slot to overwrite.
    ''' </summary>
    Private rippleList(255) As RippleObj
    Private ripplePntr As Integer = 0

    Private bMouseDown As Boolean = False
    Private ptMouse As Point = Point.Empty
    Private ticks As Long = 0

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        ' Add any constructor code after InitializeComponent call

        Me.BackColor = Color.Blue
        Me.ForeColor = Color.White
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)

        Timer1.Interval = 50
        Timer1.Start()

    End Sub

    Private Sub AddRipple()
        ' The ripple starts at the last MouseMove position, not at the point of the press.
        Me.rippleList(Me.ripplePntr) = New RippleObj(Me.ptMouse)

        Me.ripplePntr += 1
        If Me.ripplePntr >= Me.rippleList.Length Then Me.ripplePntr = 0
    End Sub

    Private Sub Ripple_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If e.Button = MouseButtons.Left Then
            Me.AddRipple()
            Me.bMouseDown = True
        End If
    End Sub

    Private Sub Ripple_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Me.ptMouse = New Point(e.X, e.Y)
    End Sub

    Private Sub Ripple_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If e.Button = MouseButtons.Left Then
            Me.bMouseDown = False
        End If
    End Sub

    Private Sub Ripple_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality
        g.Clear(Me.BackColor)

        For i As Integer = 0 To Me.rippleList.Length - 1
            If Not Me.rippleList(i) Is Nothing Then

                If Not Me.rippleList(i).loc.Equals(Point.Empty) Then

                    With Me.rippleList(i)

                        ' Alpha falls as the radius grows: rad 0 gives 255 and rad 250 gives 5.
                        Dim gbColor As Color = Color.FromArgb(255 - .rad, 255, 255, 255)
                        Dim gbWidth As Single = 0.03F * .rad
                        ' The ellipse is centred on loc and is four times wider than it is tall.
                        ' For example, rad 100 gives a 200 by 50 box drawn with a 3-pixel pen.
                        Dim gbRect As New RectangleF(.loc.X - .rad, CSng(.loc.Y - (.rad / 4)), .rad * 2, CSng(.rad / 2))

                        Using gbPen As New Pen(gbColor, gbWidth)
                            g.DrawEllipse(gbPen, gbRect.X, gbRect.Y, gbRect.Width, gbRect.Height)
                        End Using

                        .rad += 10

                    End With

                    ' After the draw at rad 250 the radius becomes 260, so each ripple is painted
                    ' 26 times before its slot is emptied.
                    If Me.rippleList(i).rad > 255 Then Me.rippleList(i).Reset()

                End If

            End If
        Next

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.ticks = Me.ticks + 1

        If bMouseDown Then Me.AddRipple()

        ' Each repaint grows every active ripple by one step.
        Me.Invalidate()
    End Sub
End Class

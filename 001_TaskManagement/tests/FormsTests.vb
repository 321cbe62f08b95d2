''' <summary>
''' The Windows Forms tests stay in one class, so that no two forms are driven at once.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' Exposes the protected mouse handlers of Ripple so the tests can drive presses, moves and
    ''' releases directly, without real pointer input.
    ''' </summary>
    Private Class TestRipple
        Inherits Ripple

        Public Sub MoveTo(ByVal x As Integer, ByVal y As Integer)
            Me.OnMouseMove(New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        End Sub

        ''' <summary>
        ''' Sends a move to the press point before the button-down event, the same order in which
        ''' real input arrives.
        ''' </summary>
        Public Sub Press(ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
            Me.MoveTo(x, y)
            Me.OnMouseDown(New MouseEventArgs(button, 1, x, y, 0))
        End Sub

        ''' <summary>
        ''' The release carries position 0,0, and the tests set the pointer's position with MoveTo
        ''' instead.
        ''' </summary>
        Public Sub Release(ByVal button As MouseButtons)
            Me.OnMouseUp(New MouseEventArgs(button, 1, 0, 0, 0))
        End Sub

        ''' <summary>
        ''' Each call paints the control again into a new bitmap of its size, and the tests treat
        ''' each snapshot as one animation step in which a ring grows by 10 pixels.
        ''' </summary>
        Public Function Snapshot() As Bitmap
            Dim bmp As New Bitmap(Me.Width, Me.Height)
            Me.DrawToBitmap(bmp, New Rectangle(0, 0, Me.Width, Me.Height))
            Return bmp
        End Function
    End Class

    <Fact>
    Public Sub StartOpensTheMainWindowWithItsIconAndMenu()
        Using main As New Form1
            main.Show()
            Assert.True(main.Visible)
            Assert.NotNull(main.Icon)
            Assert.Equal({"&File", "&Help"}, main.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
            Assert.Equal("&About", main.Menu.MenuItems(1).MenuItems(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub HelpAboutShowsTheAboutDialogModally()
        Dim shown As About = Nothing
        Dim modal As Boolean
        Dim controls As Control() = Nothing
        ' PerformClick does not return while the dialog is open, so this timer inspects the About
        ' form and closes it; the Modal flag and the control list are read before Close, because
        ' the asserts run after the Using block.
        Using main As New Form1, closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        shown = Application.OpenForms.OfType(Of About)().FirstOrDefault()
                                        ' If the dialog has not opened yet, the timer keeps
                                        ' ticking and tries again.
                                        If shown Is Nothing Then Return
                                        closer.Stop()
                                        modal = shown.Modal
                                        controls = shown.Controls.Cast(Of Control)().ToArray()
                                        shown.Close()
                                    End Sub
            main.Show()
            closer.Start()
            main.Menu.MenuItems(1).MenuItems(0).PerformClick()
        End Using
        Assert.True(modal)
        Assert.Equal("About Task Management", shown.Text)
        ' Requires exactly one child control, and IsType requires that it be of type Ripple
        ' itself, not a derived type.
        Dim ripple As Ripple = Assert.IsType(Of Ripple)(Assert.Single(controls))
        Assert.Equal(DockStyle.Fill, ripple.Dock)
    End Sub

    <Fact>
    Public Sub LeftPressStartsARingThatGrowsFadesAndResets()
        Using ripple As New TestRipple With {.Size = New Size(400, 300)}
            ripple.Press(MouseButtons.Left, 100, 100)
            ripple.Release(MouseButtons.Left)
            Dim background As Color = ripple.Snapshot().GetPixel(100, 100)
            ' Starts above any byte value, so the first fade check at radius 70 passes for any red
            ' level.
            Dim lastRed As Integer = 256
            For radius As Integer = 10 To 250 Step 10
                ' The ring's left and right ends lie on the press's row, radius away from it.
                Dim ring As Color = ripple.Snapshot().GetPixel(100 + radius, 100)
                Assert.NotEqual(background, ring)
                If radius >= 70 Then
                    Assert.True(ring.R < lastRed, "fainter at " & radius)
                    lastRed = ring.R
                End If
            Next
            ' This is the 26th snapshot, one step past radius 250, and the ring must be gone by
            ' now.
            Assert.Equal(background, ripple.Snapshot().GetPixel(100 + 250, 100))
        End Using
    End Sub

    <Fact>
    Public Sub HoldingTheLeftButtonAddsARingEachTickAndRightAddsNone()
        Using ripple As New TestRipple With {.Size = New Size(500, 300)}
            ripple.Press(MouseButtons.Right, 50, 250)
            ripple.Press(MouseButtons.Left, 100, 100)
            ' Moves while the button is held, so the next rings are expected around 250,100.
            ripple.MoveTo(250, 100)
            PumpTicks()
            ripple.Release(MouseButtons.Left)
            ripple.MoveTo(300, 250)
            PumpTicks()
            Dim bmp As Bitmap = Nothing
            For radius As Integer = 0 To 100 Step 10
                bmp = ripple.Snapshot()
            Next
            Dim background As Color = bmp.GetPixel(0, 0)
            Assert.NotEqual(background, bmp.GetPixel(100, 75))
            ' This point is 100 right of the held point 250,100, on a ring that began there.
            Assert.NotEqual(background, bmp.GetPixel(350, 100))
            ' This point is 100 right of the right press, and no ring may appear there.
            Assert.Equal(background, bmp.GetPixel(150, 250))
            ' This point is 100 right of where the pointer went after the release, and it must
            ' still be background.
            Assert.Equal(background, bmp.GetPixel(400, 250))
        End Using
    End Sub

    ''' <summary>
    ''' Runs the message loop for about 200 ms so that Windows Forms timer ticks get handled,
    ''' sleeping 5 ms between passes so the loop does not spin.
    ''' </summary>
    Private Shared Sub PumpTicks()
        Dim start As Date = Date.Now
        Do While (Date.Now - start).TotalMilliseconds < 200
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

End Class

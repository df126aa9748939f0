Namespace UserDefault

''' <summary>
''' Holds the viewport form and its picture box; ShowViewPort must run before SetAppTitel,
''' DeleteViewPort or any use of GetPictureG, since these rely on the fields it sets.
''' </summary>
Public Class cUserDefault

    Public MYFASTVGAANIMATION As New cFastVGAAnimation()
    Private MyViewPort As Form
    Public ReadOnly Property GetPictureBox As PictureBox
    Public ReadOnly Property GetPictureG As Graphics

    Public Sub ShowViewPort()
        MyViewPort = New Form()
        _GetPictureBox = New PictureBox With {.Dock = DockStyle.Fill}
        MyViewPort.Controls.Add(_GetPictureBox)
        MyViewPort.Show()
        ' The Graphics is taken after Show and draws straight onto the control, so it lasts only
        ' until DeleteViewPort disposes it.
        _GetPictureG = _GetPictureBox.CreateGraphics()
    End Sub

    Public Sub SetAppTitel(Titel As String)
        MyViewPort.Text = Titel
    End Sub

    Public Function CheckViewPort() As Boolean
        ' False before ShowViewPort and again once the form is closed.
        Return MyViewPort IsNot Nothing AndAlso MyViewPort.Visible
    End Function

    Public Sub DeleteViewPort()
        _GetPictureG.Dispose()
        MyViewPort.Close()
    End Sub

End Class

Public Class cFastVGAAnimation

    Public MYFASTVGA As New cFastVGA()

    ''' <summary>
    ''' EndeSynchronisation draws this bitmap, so it must be called first.
    ''' </summary>
    Public Sub Aktiviere(Width As Integer, Height As Integer)
        MYFASTVGA.MyFrameBuffer = New Bitmap(Width, Height)
    End Sub

    Public Sub DeAktiviere()
        MYFASTVGA.MyFrameBuffer.Dispose()
    End Sub

End Class

' Stand-in: a fixed frame time replaces the monitor's vertical retrace.
Public Class cFastVGA

    Friend MyFrameBuffer As Bitmap
    Private MyFrameStart As Stopwatch

    Public Sub StartSynchronisation()
        MyFrameStart = Stopwatch.StartNew()
    End Sub

    Public Sub EndeSynchronisation(PictureG As Graphics, FrameTime As Integer)
        ' DoEvents lets the form handle input and painting between frames; the sleep fills only
        ' the rest of FrameTime, e.g. 40 with 15 ms elapsed sleeps 25, and an overrun clamps to 0.
        PictureG.DrawImage(MyFrameBuffer, 0, 0)
        Application.DoEvents()
        Threading.Thread.Sleep(Math.Max(0, FrameTime - MyFrameStart.ElapsedMilliseconds))
    End Sub

End Class

End Namespace

Imports UserDefault
Imports Xunit

Public Class Tests

    <Fact>
    Public Sub ProgramEndsByItself()
        ' Runs the built assembly under mono as its own process; it must exit with code 0 within
        ' 60 seconds without user input.
        Dim App = Process.Start("mono", GetType(cUserDefault).Assembly.Location)
        Assert.True(App.WaitForExit(60000))
        Assert.Equal(0, App.ExitCode)
    End Sub

    <Fact>
    Public Sub ViewPortAndFrameTime()
        Dim User As New cUserDefault()
        Assert.False(User.CheckViewPort())
        User.ShowViewPort()
        Assert.True(User.CheckViewPort())
        User.MYFASTVGAANIMATION.Aktiviere(1, 1)
        Dim Vga = User.MYFASTVGAANIMATION.MYFASTVGA
        Dim Frame = Stopwatch.StartNew()
        Vga.StartSynchronisation()
        Vga.EndeSynchronisation(User.GetPictureG, 40)
        ' The frame stopwatch starts before StartSynchronisation, so the padded sleep guarantees
        ' at least 40 ms.
        Assert.True(Frame.ElapsedMilliseconds >= 40)
        ' Closing the form makes it invisible, so CheckViewPort turns false.
        User.DeleteViewPort()
        Assert.False(User.CheckViewPort())
    End Sub

End Class

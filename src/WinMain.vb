Option Explicit On


Imports UserDefault

Module WinMain

    Public MYUSER As New cUserDefault()

    Public MyDeviceLoost As boolean
    ''' <summary>
    ''' Set only by a successful viewport check.
    ''' </summary>
    Private MyOk As boolean


    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the entry thread.
    ''' </summary>
    <STAThread>
    Public Sub Main()
        ' End stops the process as soon as cleanup returns.
        MyOnEventUser()
        End
    End Sub

    Public Sub MyOnEventUser()

        ' erstelle ein View :
        MYUSER.ShowViewPort()

        ' Starte Animation : Sichtbarkeit aufruf 
        MYUSER.MYFASTVGAANIMATION.Aktiviere(MYUSER.GetPictureBox.Width, MYUSER.GetPictureBox.Height)
        MYUSER.SetAppTitel(" Jour User APP-Titel !!! ")

        ' Synchronisation loop       
        Do
            ' Repeats every pass; the loop ends only once CheckViewPort returns True, otherwise it
            ' never ends.
            MYUSER.SetAppTitel(" Jour User APP-Titel !!! ")

            ' Synch mit Vertical Monitor Retrace 
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.StartSynchronisation()

            ' Test ob Viewport beim User Angemeldet ?
            If (MYUSER.CheckViewPort()) Then

                ' nur Test ob APP auf den User Computer Sichtbar ist 
                MyOk = True
                Beep()

            End If

            ' Ende Synchronisations Ablauf 
            MYUSER.MYFASTVGAANIMATION.MYFASTVGA.EndeSynchronisation(MYUSER.GetPictureG, 40)

        Loop Until MyOk


        ' App Ende 
        MYUSER.MYFASTVGAANIMATION.DeAktiviere()

        ' - Das Be gibt den Viewport frei -
        MYUSER.DeleteViewPort()

    End Sub

End Module

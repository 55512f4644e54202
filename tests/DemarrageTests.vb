''' <summary>
''' Runs the whole program on its own STA thread, waits for its first window, checks that it is a
''' visible Form1, then closes it and expects the thread to end without an exception.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Sub Le_programme_ouvre_Form1_et_tourne_jusqu_a_sa_fermeture()
        Dim erreur As Exception = Nothing
        Dim programme As New Thread(Sub()
                                        Try
                                            Rapidusb2.My.MyApplication.Main(New String() {})
                                        Catch ex As Exception
                                            erreur = ex
                                        End Try
                                    End Sub)
        programme.SetApartmentState(ApartmentState.STA)
        programme.Start()
        Dim i As Integer
        For i = 1 To 200
            ' This polls at most 200 times, 50 ms apart, which is about 10 seconds, and stops
            ' early once a form opens or the thread dies.
            If Application.OpenForms.Count > 0 Or Not programme.IsAlive Then Exit For
            Thread.Sleep(50)
        Next
        Assert.Null(erreur)
        Dim fenêtre As Form = Application.OpenForms(0)
        Assert.IsType(Of Rapidusb2.Form1)(fenêtre)
        Assert.True(fenêtre.Visible)
        ' The form belongs to the program thread, so Close is marshalled there through Invoke.
        fenêtre.Invoke(Sub() fenêtre.Close())
        Assert.True(programme.Join(10000))
        Assert.Null(erreur)
    End Sub

End Class

''' <summary>
''' Starts the program through Ui.Run and checks both answers to the agreement: accepting leaves the
''' main window shown but unregistered, and declining disposes it without any box.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub AcceptingTheAgreementOpensTheMainWindowUnregistered()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' Accepting must show no message box at all.
                                 Assert.Equal(New String() {}, u.Boxes.ToArray())
                                 Assert.True(form.Visible)
                                 Assert.Equal(323, form.LicenseCode)
                                 Assert.Equal("8000", form.TextBox1.Text)
                                 Assert.Equal("勝男くん：シェアウェア未登録のため動作しません", form.DetailGrid.CaptionText)
                             End Sub)
    End Sub

    <Fact>
    Public Sub DecliningTheAgreementClosesTheProgram()
        Dim session = Ui.Run(Sub(u)
                                 Dim form = u.Start()
                                 ' Setup sets Agree to False before the body runs; PumpUntil fails
                                 ' if the form is not disposed within ten seconds.
                                 Ui.PumpUntil(Function() form.IsDisposed)
                             End Sub, Sub(u) u.Agree = False)
        Assert.Empty(session.Boxes)
    End Sub

End Class

Imports System.Threading

''' <summary>
''' Runs the program's forms as a user meets them: on a thread of their own, in the test output,
''' which is laid out like the build's output, with every dialog box answered by the test.
''' </summary>
Friend Class Ui

    Private Shared ReadOnly Prepared As New Lazy(Of Boolean)(AddressOf PrepareFolder)

    ''' <summary>The text of each message box shown: its title, a colon, its message.</summary>
    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>The agreement's answer: True accepts it.</summary>
    Public Agree As Boolean = True
    ''' <summary>The button that answers a message box that offers it; others get OK.</summary>
    Public Answer As String = "Yes"
    ''' <summary>Called once for each other dialog that opens; it must close the dialog.</summary>
    Public OnDialog As Action(Of Form)

    Private ReadOnly _handled As New List(Of Form)

    ' A fresh database from the schema that the build uses, in the folder the program runs in.
    Private Shared Function PrepareFolder() As Boolean
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Environment.CurrentDirectory = folder
        Dim file As String = IO.Path.Combine(folder, "data", "Eva22.mdb")
        IO.File.Delete(file)
        Using connection As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            connection.Open()
            Using command As New Mono.Data.Sqlite.SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(folder, "Eva22.sql")), connection)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return True
    End Function

    ''' <summary>Runs body on a thread of its own while a timer answers the dialogs.</summary>
    Public Shared Function Run(ByVal body As Action(Of Ui), Optional ByVal setup As Action(Of Ui) = Nothing) As Ui
        Dim unused As Boolean = Prepared.Value
        Dim ui As New Ui
        If setup IsNot Nothing Then setup(ui)
        Dim failure As Exception = Nothing
        Dim worker As New Thread(Sub()
                                     Dim timer As New Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler timer.Tick, Sub() ui.Answer_Dialogs()
                                     timer.Start()
                                     Try
                                         body(ui)
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         timer.Dispose()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             f.Dispose()
                                         Next
                                     End Try
                                 End Sub)
        worker.SetApartmentState(ApartmentState.STA)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw New Exception("UI thread failed; boxes shown: " & String.Join(" | ", ui.Boxes), failure)
        Return ui
    End Function

    ''' <summary>Creates and shows MainForm as the start does, its Load included.</summary>
    Public Function Start() As MainForm
        Dim form As New MainForm
        form.Show()
        ' The machine in AppSettings outlives the form: it starts in mode N as in a new process.
        AppSettings.[Shared].Mode = "N"
        Return form
    End Function

    ''' <summary>Lets the UI thread run until done is True, for ten seconds at most.</summary>
    Public Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim limit As Date = Date.Now.AddSeconds(10)
        Do Until done() OrElse Date.Now > limit
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Assert.True(done())
    End Sub

    Private Sub Answer_Dialogs()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If _handled.Contains(f) OrElse Not f.Visible Then Continue For
            If TypeOf f Is AgreementForm Then
                _handled.Add(f)
                If Agree Then DirectCast(f, AgreementForm).AcceptButton.PerformClick() Else DirectCast(f, AgreementForm).DeclineButton.PerformClick()
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                _handled.Add(f)
                Dim text As Object = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                Boxes.Add(f.Text & ":" & CStr(text))
                Dim buttons As List(Of Button) = f.Controls.OfType(Of Button).ToList()
                Dim choice As Button = If(buttons.FirstOrDefault(Function(b) b.Text = Answer), buttons.First(Function(b) b.Text = "OK"))
                choice.PerformClick()
            ElseIf f.Modal AndAlso OnDialog IsNot Nothing Then
                _handled.Add(f)
                OnDialog(f)
            End If
        Next
    End Sub

End Class

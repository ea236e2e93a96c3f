''' <summary>
''' When the form loads, reads a text file from the data folder under the working directory line by
''' line and shows the joined text, each line ending in CRLF, in its text box.
''' </summary>
Public Class ProbabilityTableForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Private Sub ProbabilityTableForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim fn As Integer
        Dim fd As String
        Dim fn1 As String

        fn = FreeFile()
        FileOpen(fn, ".\data\確率表.txt", OpenMode.Input, OpenAccess.Read)
        Do
            fn1 = LineInput(fn)
            fd = fd & fn1 & vbCrLf
        Loop Until EOF(fn)
        FileClose(fn)
        ProbabilityTextBox.Text = fd

    End Sub
End Class

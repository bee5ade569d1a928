''' <summary>
''' Checks which form Main runs for each argument list. A timer tick inside Main's own message loop
''' reads the first open form's name, then closes that form so that Main returns.
''' </summary>
Public Class StartTests
    ' Main's form is closed from inside its own message loop, once the loop runs.
    Private Function FormRunBy(ByVal args() As String) As String
        Dim Seen As String = Nothing
        NewDatabase(Parties)
        Using Ticker As New Timer With {.Interval = 100}
            AddHandler Ticker.Tick, Sub()
                                        Ticker.Stop()
                                        Seen = Application.OpenForms(0).Name
                                        Application.OpenForms(0).Close()
                                    End Sub
            Ticker.Start()
            MainModule.Main(args)
        End Using
        Return Seen
    End Function

    <Fact>
    Public Sub MainRunsSendNewMsgAndGivenSentRunsSentList()
        Assert.Equal("SendNewMsg", FormRunBy({}))
        Assert.Equal("SentList", FormRunBy({"sent"}))
    End Sub
End Class

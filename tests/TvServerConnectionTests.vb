Imports LEDcontroller.TVServerMonitor
Imports TvControl

''' <summary>
''' Runs TvServerConnection against in-memory TvServers registered by host name with
''' RemoteControl.AddServer.
''' </summary>
Public Class TvServerConnectionTests

    <Fact>
    Public Sub ReadsTheCardsAndTellsEachCardsStatus()
        Dim server As New TvServer()
        ' Each card is set up to give one status; card 6 has a user but no recording or timeshift
        ' file.
        server.CardList.Add(New Card With {.Id = 4, .User = New User With {.RecordingFile = "news.ts"}})
        server.CardList.Add(New Card With {.Id = 7, .User = New User With {.TimeShiftFile = "live.tsbuffer"}})
        server.CardList.Add(New Card With {.Id = 9})
        server.CardList.Add(New Card With {.Id = 2, .Scanning = True})
        server.CardList.Add(New Card With {.Id = 3, .GrabbingEpg = True})
        server.CardList.Add(New Card With {.Id = 5, .Enabled = False})
        server.CardList.Add(New Card With {.Id = 6, .User = New User()})
        RemoteControl.AddServer("localhost", server)

        Dim connection As New TvServerConnection("localhost")
        Assert.Equal(7, connection.Cards)
        ' The card IDs keep the server's list order and are not sorted.
        Assert.Equal({4, 7, 9, 2, 3, 5, 6}, connection.CardIDs)

        Dim found As New List(Of String)
        For Each id As Integer In connection.CardIDs
            Dim status As String = Nothing, details As String = Nothing
            connection.GetCardStatus(id, status, details)
            found.Add(status & ":" & details)
        Next
        ' Recording and timeshifting report their file name as details. A user with neither file
        ' reports "In use", and every other status has empty details.
        Assert.Equal({"Recording:news.ts", "Timeshifting:live.tsbuffer", "Idle:", "Scanning:", "Grabbing EPG:", "Disabled:", "In use:"}, found)
    End Sub

    <Fact>
    Public Sub ACardTheServerDoesNotHoldIsDisabled()
        Dim server As New TvServer()
        server.CardList.Add(New Card With {.Id = 1, .User = New User With {.RecordingFile = "film.ts"}})
        RemoteControl.AddServer("localhost", server)

        Dim status As String = Nothing, details As String = Nothing
        Dim connection As New TvServerConnection("localhost")
        ' The in-memory server throws for card 8, which it doesn't hold, yet the connection still
        ' reports it as Disabled with empty details.
        connection.GetCardStatus(8, status, details)
        Assert.Equal("Disabled", status)
        Assert.Equal("", details)
    End Sub

End Class

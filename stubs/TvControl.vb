' Stand-in for the TV server's client library. A real TV server commands tuner cards and can't be had
' here; TvServer is a plain in-memory server that a caller sets up per host name with AddServer.
Imports TvLibrary.Interfaces
Imports TvLibrary.Streaming

Namespace TvControl
  ''' <summary>The connection to the TV server named by HostName.</summary>
  Public Class RemoteControl
    Private Shared ReadOnly _servers As New Dictionary(Of String, TvServer)(StringComparer.OrdinalIgnoreCase)
    Private Shared _instance As IController

    Public Shared Property HostName() As String

    Public Shared Sub AddServer(ByVal host As String, ByVal server As TvServer)
      _servers(host) = server
    End Sub

    ''' <summary>Drops the current connection, so that Instance connects anew.</summary>
    Public Shared Sub Clear()
      _instance = Nothing
    End Sub

    ''' <summary>Connects to HostName's server on first use; no server there fails.</summary>
    Public Shared ReadOnly Property Instance() As IController
      Get
        If _instance Is Nothing Then
          Dim server As TvServer = Nothing
          If HostName Is Nothing OrElse Not _servers.TryGetValue(HostName, server) Then
            Throw New System.Net.Sockets.SocketException(10061)
          End If
          _instance = server
        End If
        Return _instance
      End Get
    End Property
  End Class

  ''' <summary>Who uses a card: what it records or timeshifts to, Nothing when it does not.</summary>
  Public Class User
    Public RecordingFile As String
    Public TimeShiftFile As String
  End Class

  ''' <summary>A tuner card; User is Nothing while the card is free.</summary>
  Public Class Card
    Public Id As Integer
    Public Enabled As Boolean = True
    Public Scanning As Boolean
    Public GrabbingEpg As Boolean
    Public User As User
  End Class

  ''' <summary>An in-memory TV server. A card ID it doesn't hold fails as a server error would.</summary>
  Public Class TvServer
    Implements IController

    Public ReadOnly CardList As New List(Of Card)
    Public ReadOnly Clients As New List(Of RtspClient)

    Private Function Find(ByVal cardId As Integer) As Card
      Dim found As Card = CardList.Find(Function(c) c.Id = cardId)
      If found Is Nothing Then Throw New ArgumentException("No card with ID " & cardId)
      Return found
    End Function

    Public ReadOnly Property Cards() As Integer Implements IController.Cards
      Get
        Return CardList.Count
      End Get
    End Property

    Public Function CardId(ByVal index As Integer) As Integer Implements IController.CardId
      Return CardList(index).Id
    End Function

    Public Function Enabled(ByVal cardId As Integer) As Boolean Implements IController.Enabled
      Return Find(cardId).Enabled
    End Function

    Public Function IsScanning(ByVal cardId As Integer) As Boolean Implements IController.IsScanning
      Return Find(cardId).Scanning
    End Function

    Public Function IsGrabbingEpg(ByVal cardId As Integer) As Boolean Implements IController.IsGrabbingEpg
      Return Find(cardId).GrabbingEpg
    End Function

    Public Function IsCardInUse(ByVal cardId As Integer, ByRef user As User) As Boolean Implements IController.IsCardInUse
      user = Find(cardId).User
      Return user IsNot Nothing
    End Function

    Public Function IsRecording(ByVal user As User) As Boolean Implements IController.IsRecording
      Return user.RecordingFile IsNot Nothing
    End Function

    Public Function RecordingFileName(ByVal user As User) As String Implements IController.RecordingFileName
      Return user.RecordingFile
    End Function

    Public Function IsTimeShifting(ByVal user As User) As Boolean Implements IController.IsTimeShifting
      Return user.TimeShiftFile IsNot Nothing
    End Function

    Public Function TimeShiftFileName(ByVal user As User) As String Implements IController.TimeShiftFileName
      Return user.TimeShiftFile
    End Function

    Public Function StreamingClients() As List(Of RtspClient) Implements IController.StreamingClients
      Return Clients
    End Function
  End Class
End Namespace

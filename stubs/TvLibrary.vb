' Stand-in for the TV server's client library: the types TvServerConnection uses, written from its
' calls. The server behind IController is TvControl.TvServer, an in-memory one.
Namespace TvLibrary.Interfaces
  ''' <summary>What a client asks of a TV server and its tuner cards.</summary>
  Public Interface IController
    ReadOnly Property Cards() As Integer
    Function CardId(ByVal index As Integer) As Integer
    Function Enabled(ByVal cardId As Integer) As Boolean
    Function IsScanning(ByVal cardId As Integer) As Boolean
    Function IsGrabbingEpg(ByVal cardId As Integer) As Boolean
    Function IsCardInUse(ByVal cardId As Integer, ByRef user As TvControl.User) As Boolean
    Function IsRecording(ByVal user As TvControl.User) As Boolean
    Function RecordingFileName(ByVal user As TvControl.User) As String
    Function IsTimeShifting(ByVal user As TvControl.User) As Boolean
    Function TimeShiftFileName(ByVal user As TvControl.User) As String
    Function StreamingClients() As List(Of TvLibrary.Streaming.RtspClient)
  End Interface
End Namespace

Namespace TvLibrary.Streaming
  ''' <summary>A client that streams from the server.</summary>
  Public Class RtspClient
  End Class
End Namespace

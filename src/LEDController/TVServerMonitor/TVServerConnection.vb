' Wraps the TV server's shared RemoteControl object to report on its tuner cards. The constructor
' resets RemoteControl, points it at the given host and immediately caches the card count and card
' IDs. GetCardStatus then turns one card's state into a status label and an optional file name.
' RemoteControl is global, so a new instance retargets every other user of it.
Imports TvControl
Imports TvLibrary.Interfaces
Imports TvLibrary.Streaming

Namespace LEDcontroller.TVServerMonitor
Public Class TvServerConnection

#Region " Member Variables "

  Private _serverHost As String
  Private _cards As Integer
  Private _cardIDs() As Integer

#End Region

#Region " Properties "

  ''' <summary>
  ''' Reads RemoteControl.Instance on each call rather than holding a reference.
  ''' </summary>
  Public ReadOnly Property Instance() As IController
    Get
      Return RemoteControl.Instance
    End Get
  End Property

  Public ReadOnly Property CardIDs() As Integer()
    Get
      Return _cardIDs
    End Get
  End Property

  Public ReadOnly Property Cards() As Integer
    Get
      Return _cards
    End Get
  End Property

  Public ReadOnly Property StreamingClients() As List(Of RtspClient)
    Get
      Return RemoteControl.Instance.StreamingClients()
    End Get
  End Property

#End Region

#Region " Constructor "

  ''' <summary>
  ''' Card details are read only here, so Cards and CardIDs show the server as it was at
  ''' construction.
  ''' </summary>
  Public Sub New(ByVal serverHost As String)
    _serverHost = serverHost
    Connect()
  End Sub

#End Region

#Region " Connection "

  Private Sub Connect()
    RemoteControl.Clear()
    RemoteControl.HostName = _serverHost

    GetCardDetails()
  End Sub

#End Region

#Region " Get Card Details "

  Private Sub GetCardDetails()
    _cards = RemoteControl.Instance.Cards

    ' With zero cards this sizes the array to no elements and the loop is skipped; with 3 cards it
    ' holds positions 0 to 2.
    ReDim _cardIDs(_cards - 1)
    For card As Integer = 0 To _cards - 1
      _cardIDs(card) = RemoteControl.Instance.CardId(card)
    Next

  End Sub

#End Region

#Region " GetCardStatus "

  ''' <summary>
  ''' Checks run in priority order and the first match wins, so a card that is both scanning and in
  ''' use reports "Scanning".
  ''' </summary>
  Public Sub GetCardStatus(ByVal cardID As Integer, ByRef status As String, ByRef details As String)

    ' Initialise default values
    status = "Disabled"
    details = String.Empty

    ' Any exception is swallowed, so the caller gets "Disabled" and empty details unless a later
    ' label was already set.
    Try

      ' Check if card is enabled
      If Not RemoteControl.Instance.Enabled(cardID) Then
        Exit Sub
      End If

      ' The card may be scanning or grabbing EPG
      If RemoteControl.Instance.IsScanning(cardID) Then
        status = "Scanning"
        Exit Sub
      End If
      If RemoteControl.Instance.IsGrabbingEpg(cardID) Then
        status = "Grabbing EPG"
        Exit Sub
      End If

      ' If the card is in use then it may be recording or timeshifting
      Dim User As User
      ' The User from this call is what the recording and timeshifting checks are asked about.
      If RemoteControl.Instance.IsCardInUse(cardID, User) Then
        If RemoteControl.Instance.IsRecording(User) Then
          status = "Recording"
          details = RemoteControl.Instance.RecordingFileName(User)
          Exit Sub
        End If
        If RemoteControl.Instance.IsTimeShifting(User) Then
          status = "Timeshifting"
          details = RemoteControl.Instance.TimeShiftFileName(User)
          Exit Sub
        End If
        status = "In use"
      Else
        status = "Idle"
      End If
    Catch
    End Try
  End Sub

#End Region

End Class
End Namespace

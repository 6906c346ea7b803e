' Keeps a client connected to an event server over two TCP channels, mirrors the server's device,
' user and operator tables in DataTables, and turns incoming messages into .NET events. Connect
' opens the event channel and logs in, which yields arrSessionKey, the bulk-data port and the
' controller types. It then opens the bulk-data channel and requests each table on the event
' channel, reading each reply from the bulk-data channel. After that a 1 ms timer reads at most
' one framed message per tick, updates the tables and raises events. A complete message renews a
' 30 s deadline; when the deadline passes, the tick reconnects and requests fresh device statuses.
#Region " Imports "

Imports PROS_Event_Client_DLL.modVarijabliDLL
Imports System.IO
Imports System.Timers
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports PROS_Event_Client_DLL.modFunkciiClientDLL
#End Region

''' <summary>
''' Callers set ServerIP, EventPort, Username and UserPassword before calling Connect. When data
''' arrives the table properties are replaced rather than filled, so a reference taken before
''' Connect still points at the old table. Event handlers run on the thread that raises the event.
''' During Connect and Disconnect that is the caller's thread. For messages read later it is a pool
''' thread, because the System.Timers.Timer here has no SynchronizingObject.
''' </summary>
Public Class PROSEventClient
    Implements IDisposable
#Region " Public Variables"
    Property ServerName As String = "Demo"
    ''' <summary>
    ''' Host given to BeginConnect for both channels. The bulk-data channel uses this same host with
    ''' the port taken from the greeting, not EventPort.
    ''' </summary>
    Property ServerIP As String = "Localhost"
    Private _EventPort As Integer = 54321
    Property EventPort As Integer
        Get
            Return _EventPort
        End Get
        Set(ByVal value As Integer)
            ' Values outside 1..65534 are ignored without error, so the previous port stays in
            ' use. For example, setting 0 or 70000 leaves 54321.
            If value > 0 AndAlso value < 65535 Then _EventPort = value
        End Set
    End Property
    ''' <summary>
    ''' Sent in the login request as UTF-8 bytes after a one-byte length. It is also matched against
    ''' the operator table's Name column to choose this login's permission flags and hidden devices.
    ''' </summary>
    Property Username As String = "1"
    ''' <summary>
    ''' Sent as UTF-8 after a one-byte length, so its encoded form must fit in 255 bytes.
    ''' </summary>
    Property UserPassword As String = "1"
    ''' <summary>
    ''' Unlike the other tables this starts as Nothing. Connect sets every table to Nothing, and
    ''' each one is assigned only when its reply arrives, so readers must allow for Nothing until
    ''' Connect reports ConnectionOK.
    ''' </summary>
    Property gdtUsers As DataTable
    ''' <summary>
    ''' Message handling looks rows up with Rows.Find by RedBr, which needs a primary key. Only
    ''' gdtPortals is given one in this class; the other tables must already carry their key from
    ''' deserialization.
    ''' </summary>
    Property gdtDepartments As New DataTable
    Property gdtReaders As New DataTable
    Property gdtFO As New DataTable
    Property gdtFI As New DataTable
    Property gdtControlers As New DataTable
    Property gdtPortals As New DataTable
    Property gdtDoors As New DataTable
    Private _ServerVersion As Version
    ''' <summary>
    ''' Filled from bytes 22..25 of the greeting. It decides where the controller-type names sit in
    ''' that greeting. It stays Nothing until the first successful login.
    ''' </summary>
    Property ServerVersion As Version
        Get
            Return _ServerVersion
        End Get
        Private Set(ByVal value As Version)
            _ServerVersion = value
        End Set
    End Property
    Private _ConnectionState As Integer = enumConnectionStatuses.NotConnected
    ''' <summary>
    ''' Holds an enumConnectionStatuses value as an Integer. Connect, subReconnect, Disconnect, the
    ''' timer tick and beacon handling all change it, and most changes are followed by
    ''' ConnectingStateChange with the new value.
    ''' </summary>
    Property ConnectionState As Integer
        Get
            Return _ConnectionState
        End Get
        Private Set(ByVal value As Integer)
            _ConnectionState = value
        End Set
    End Property
#End Region

#Region " Public Events"

    ''' <summary>
    ''' Raised by subObrabotiPodatoci for hardware events that pass the controller, device and
    ''' hide-list checks. It is raised whether or not the event is newer than the controller's
    ''' online time.
    ''' </summary>
    Public Event HardwareEvent(ByVal sender As Object, ByVal e As HardwareEventArgs)

    ''' <summary>
    ''' Carries device type, device ID, status kind and value. Sources are live events, status
    ''' snapshots, portal or controller offline cascades, and the all-offline pass in Disconnect.
    ''' </summary>
    Public Event ChangedDeviceStatus(ByVal sender As Object, ByVal e As DeviceStatusArgs)

    ''' <summary>
    ''' Raised at each stage of Connect and subReconnect, on logout, on a beacon timeout, and when
    ''' the server reports it is offline or back.
    ''' </summary>
    Public Event ConnectingStateChange(ByVal sender As Object, ByVal e As ConnectionStateArgs)

    ''' <summary>
    ''' Raised after a portal, controller or device row is added, edited or removed in the local
    ''' tables. Department, operator and user changes update their tables without raising it.
    ''' </summary>
    Public Event ConfigurationChanged(ByVal sender As Object, ByVal e As ConfigurationChangedArgs)

#End Region

#Region " Private Variables "

    ''' <summary>
    ''' After subReadOperator runs, this table holds only the row of the operator who logged in.
    ''' </summary>
    Private gdtOperators As New DataTable

    'Komunikacija
    Private tcpclientEvents As TcpClient 'TcpClient za Eventi
    Private streamEvents As NetworkStream 'network stream za Evnti
    Private tcpClientLargeData As TcpClient
    Private streamLargeData As NetworkStream

    ''' <summary>
    ''' Payload length read from the 4 bytes after the start marker. A frame is complete once more
    ''' bytes than this are waiting; the extra byte is the end marker.
    ''' </summary>
    Private intMessageLength As Integer 'Velicina na porakata
    Private intMessageLengthLargeData As Integer
    Private arrMessageLength(3) As Byte 'Dolzina na pristignata poraka
    Private arrMessageLengthLargeData(3) As Byte
    ''' <summary>
    ''' Holds the last payload after fnOdpakuvaj. The subObrabotiX handlers read it at fixed
    ''' offsets, so it must not be replaced while one of them runs.
    ''' </summary>
    Private arrEventFromServer() As Byte 'poraka od server
    Private arrEventFromServerLargeData() As Byte
    ''' <summary>
    ''' Filled with the 16 bytes from the greeting. Every message after login, on both channels, is
    ''' passed with this key through fnSostaviPorak or fnOdpakuvaj.
    ''' </summary>
    Private arrSessionKey(15) As Byte
    ''' <summary>
    ''' Size of a serialized row in add and edit messages. It is a 16-bit little-endian value, with
    ''' byte 6 as the low byte and byte 7 as the high byte.
    ''' </summary>
    Private inDataRowSize As Integer 'Golemina na datarow
    ''' <summary>
    ''' Deadline in DateTime ticks. It is set to Now plus 30 s after login, after each complete
    ''' incoming message and after reconnecting. A write error in fnSendCommandToServer sets it to
    ''' 0, so the next tick starts a reconnect.
    ''' </summary>
    Private lngBeaconTimer As Long 'tajmer za proverka na connection-ot
    ''' <summary>
    ''' These fields hold the fields of the hardware event being handled, so each HardwareEventArgs
    ''' is built from a single decode. The next event overwrites them.
    ''' </summary>
    Private ushortEventLeft As UShort
    Private EventTime As Date
    Private intEventO As Integer 'Tip na nastan
    Private intControllerO As Integer 'RB Kontroler
    Private intUserO As Integer 'RB Korisnik
    Private intDoorO As Integer 'RB Vrata
    Private uintIDO As UInteger 'Korisnicki ID
    Private intReaderO As Integer 'RB Reader
    Private intFIO As Integer 'RB FI
    Private intFOO As Integer 'RB FO
    Private intPortalO As Integer 'RB Portal
    Private rowControllerO As DataRow = Nothing

    ''' <summary>
    ''' True only when the event's controller is in listControlers and its stored online time is
    ''' earlier than the event time. Only such events write stored statuses or raise
    ''' ChangedDeviceStatus.
    ''' </summary>
    Private IsNewEventO As Boolean
    Private indeksO As Integer

    ''' <summary>
    ''' Stop flag, set by Disconnect and by application exit and cleared at the start of Connect.
    ''' The retry loops in Connect and subReconnect, the table download and the timer tick check it
    ''' so that a blocked call can end.
    ''' </summary>
    Private gblnDisconnect As Boolean = False
    ''' <summary>
    ''' Parallel to listControlersOnlineTime: an index in one list refers to the same controller in
    ''' the other. subEWS_ADD appends to both together so they stay aligned.
    ''' </summary>
    Private listControlers As New List(Of Integer)
    Private listControlersOnlineTime As New List(Of Date)
    ''' <summary>
    ''' Interval of 1 ms. Each tick disables the timer while it works, so the actual polling rate
    ''' depends on how long a tick takes.
    ''' </summary>
    Private tmrEvents As New Timers.Timer(1)
    ''' <summary>
    ''' Has 51 flags (indices 0..50). Only 0..49 are filled from the operator's Dozvoli column; flag
    ''' 50 stays False.
    ''' </summary>
    Private gblnLoginDozvoli(50) As Boolean
    ''' <summary>
    ''' Only type RedBr 1 is added, by subReadControllerTypes. subEWS_ADD takes its reader, door, FI
    ''' and FO counts from the first entry.
    ''' </summary>
    Private glistControllerTypes As New List(Of stControllerType)


    ''' <summary>
    ''' Scratch value shared by portal and controller handlers. It holds the portal ID of the
    ''' message currently being handled.
    ''' </summary>
    Private gintPortal As Integer
    ''' <summary>
    ''' Alternating RedBr and name fields separated by "|", taken from the greeting.
    ''' </summary>
    Private gstrControllersName As String
    ''' <summary>
    ''' Port of the bulk-data channel, read as an Int32 at greeting offset 18. It is replaced on
    ''' every login, including those done by subReconnect.
    ''' </summary>
    Private gintPortLargeData As Integer
    Private glistMessageForServer As New List(Of Byte)
    ' Held by the timer thread and by callers while a message is built in glistMessageForServer
    ' and sent.
    Private ReadOnly gobjMessageForServerLock As New Object
    ''' <summary>
    ''' RedBr of the operator row whose Name matched Username. It stays 0 until a row matches.
    ''' </summary>
    Private gintLogin As Integer
    ''' <summary>
    ''' Device IDs (RedBr) whose events and statuses are withheld. The door, FI and FO lists are
    ''' filled from the operator row; the portal, controller and reader lists are not filled in this
    ''' class.
    ''' </summary>
    Private glistHidePortals As New List(Of Integer)
    Private glistHideControllers As New List(Of Integer)
    Private glistHideDoors As New List(Of Integer)
    Private glistHideInputs As New List(Of Integer)
    Private glistHideOutputs As New List(Of Integer)
    Private glistHideReaders As New List(Of Integer)

    ''' <summary>
    ''' IDs that SendCommand refuses with result 1. Both lists come from the operator row.
    ''' </summary>
    Private glistNoControlDoors As New List(Of Integer)
    Private glistNoControlOutputs As New List(Of Integer)
#End Region

#Region " Constructor"

    ''' <summary>
    ''' Only wires up handlers; nothing connects until Connect is called. The timer stays stopped
    ''' until a Connect succeeds.
    ''' </summary>
    Public Sub New()
        Me.ConnectionState = enumConnectionStatuses.NotConnected

        AddHandler tmrEvents.Elapsed, AddressOf tmrEvents_Tick
        AddHandler Application.ApplicationExit, AddressOf OnApplicationExit
    End Sub

    ''' <summary>
    ''' Removing the Elapsed handler first means no later tick runs. Setting the flag ends any
    ''' Connect retry loop, subReconnect loop or table download that is still looping.
    ''' </summary>
    Private Sub OnApplicationExit(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler tmrEvents.Elapsed, AddressOf tmrEvents_Tick
        RemoveHandler Application.ApplicationExit, AddressOf OnApplicationExit
        gblnDisconnect = True
    End Sub
#End Region

#Region " Public Subs & Functions "

    ''' <summary>
    ''' Returns the final enumConnectionStatuses value and raises ConnectingStateChange at each
    ''' stage. With OneShot, each channel gets one try with a 3 s connect wait. Without it, the
    ''' channel opens repeat until they succeed or gblnDisconnect is set, so the call can block for
    ''' as long as the server is unreachable. Login and table loading are tried once either way. Any
    ''' exception gives FailedToConnect, followed by Disconnect.
    ''' </summary>
    Public Function Connect(ByVal OneShot As Boolean) As Integer
        Try
            ' Cleared first so that a flag left by an earlier Disconnect does not end this attempt
            ' at once.
            gblnDisconnect = False
            Me.ConnectionState = enumConnectionStatuses.OpeningEventChannel

            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))

            'Start event connection
            ' Eventi konekcija
            If Not IsNothing(streamEvents) Then
                streamEvents.Close()
                streamEvents.Dispose()
                streamEvents = Nothing
            End If

            If Not IsNothing(tcpclientEvents) Then
                tcpclientEvents.Close()
                tcpclientEvents = Nothing
            End If

            'komunikacija za weblarge
            If Not IsNothing(streamLargeData) Then
                streamLargeData.Dispose()
                streamLargeData.Close()
                streamLargeData = Nothing
            End If

            If Not IsNothing(tcpClientLargeData) Then
                tcpClientLargeData.Close()
                tcpClientLargeData = Nothing
            End If

            'Dispose tabeli
            Me.gdtUsers = Nothing
            Me.gdtDepartments = Nothing
            Me.gdtReaders = Nothing
            Me.gdtFO = Nothing
            Me.gdtFI = Nothing
            Me.gdtDoors = Nothing
            Me.gdtOperators = Nothing
            Me.gdtControlers = Nothing
            Me.gdtPortals = Nothing

            If OneShot Then
                ' A single attempt. Any result other than EventChannelOpened is returned as is,
                ' with its own state-change event.
                Me.ConnectionState = fnZapaliKomunikacijaEventi()
                If Me.ConnectionState <> enumConnectionStatuses.EventChannelOpened Then
                    RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                    Return Me.ConnectionState
                End If
            Else
                ' DoEvents keeps the caller's window responsive. Each attempt already waits up to
                ' 3 s, and nothing else delays the next attempt.
                Do
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(0)
                Loop Until gblnDisconnect OrElse fnZapaliKomunikacijaEventi() = enumConnectionStatuses.EventChannelOpened
            End If

            ' Checked after each blocking stage. A Disconnect from another handler then ends
            ' Connect with NotConnected instead of carrying on.
            If gblnDisconnect Then
                Me.ConnectionState = enumConnectionStatuses.NotConnected
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                Return Me.ConnectionState
            End If

            ' Login must come before anything else, because arrSessionKey and the bulk-data port
            ' are both taken from its reply.
            Me.ConnectionState = fnAuthorizationEventChannel()
            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
            If Me.ConnectionState <> enumConnectionStatuses.EventChannelAuthenticated Then
                Return Me.ConnectionState
            End If

            ' The greeting just parsed set gstrControllersName. The types are read now, before any
            ' controller message can arrive, because subEWS_ADD sizes new controllers from
            ' glistControllerTypes.
            subReadControllerTypes(gstrControllersName)

            'Start LargeData connection
            If gblnDisconnect Then
                Me.ConnectionState = enumConnectionStatuses.NotConnected
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                Return Me.ConnectionState
            End If

            Me.ConnectionState = enumConnectionStatuses.OpeningLargeDataChannel
            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))


            If OneShot Then
                'Proverka dali e opena konekcijata za golemi podatoci
                Me.ConnectionState = fnZapaliKomunikacijaLargeData()
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                If Me.ConnectionState <> enumConnectionStatuses.LargeDataChannelOpened Then
                    Return Me.ConnectionState
                End If
            Else
                ' Unlike the event-channel loop, this one does not pump window messages. On the UI
                ' thread the window stays unresponsive until the channel opens or the flag is set.
                Do
                    System.Threading.Thread.Sleep(0)
                Loop Until gblnDisconnect OrElse fnZapaliKomunikacijaLargeData() = enumConnectionStatuses.LargeDataChannelOpened
            End If

            If gblnDisconnect Then
                Me.ConnectionState = enumConnectionStatuses.NotConnected
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                Return Me.ConnectionState
            End If

            'Vcituvanje tabeli
            Me.ConnectionState = enumConnectionStatuses.LoadingDatatables
            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))

            ' fnLoadTablesAtStartup returns False both on failure and on disconnect, so
            ' gblnDisconnect decides which status is reported.
            If fnLoadTablesAtStartup() Then
                'Start Event reading timer

                Dim dr As DataRow
                ' listControlers and listControlersOnlineTime are parallel: the same index is the
                ' same controller. Starting each online time at Now means events stamped before
                ' this moment are still reported but do not change stored statuses. A second
                ' Connect starts them anew from the reloaded controllers.
                listControlers.Clear()
                listControlersOnlineTime.Clear()
                For Each dr In gdtControlers.Rows
                    listControlers.Add(dr.Item("RedBr"))
                    listControlersOnlineTime.Add(Now)
                Next

                ' The first beacon deadline is 30 s after loading. A complete message must arrive
                ' within that time, or the timer tick starts subReconnect.
                Me.lngBeaconTimer = Now.Ticks + System.TimeSpan.TicksPerSecond * 30

                Me.ConnectionState = enumConnectionStatuses.ConnectionOK
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                ' The timer starts only after the tables are loaded, because the message handlers
                ' call Rows.Find on them.
                tmrEvents.Start()
                Return Me.ConnectionState
            Else
                If gblnDisconnect Then
                    Me.ConnectionState = enumConnectionStatuses.NotConnected
                Else
                    Me.ConnectionState = enumConnectionStatuses.LoadDatatableFailed
                End If
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                Return Me.ConnectionState
            End If
        Catch ex As Exception
            ' Disconnect sends a logout if the event stream exists, closes both channels, and
            ' raises offline statuses for whatever tables are loaded.
            Me.ConnectionState = enumConnectionStatuses.FailedToConnect
            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
            Disconnect()

            Return Me.ConnectionState
        End Try
    End Function

    ''' <summary>
    ''' Reads gstrControllersName as alternating RedBr and name fields; for example, "1|A" gives one
    ''' pair. Only RedBr 1 receives counts, ratios and limits and is added; other pairs are read and
    ''' then dropped. An odd field count makes arrName(i + 1) throw, which is caught, and any types
    ''' added before that point are kept.
    ''' </summary>
    Private Sub subReadControllerTypes(ByVal strControllersName As String)
        Try
            glistControllerTypes.Clear()
            Dim arrName() As String = Split(strControllersName, "|")
            For i As Integer = 0 To arrName.Count - 1 Step 2
                Dim ct As stControllerType

                ct.RedBr = arrName(i)
                ct.Name = arrName(i + 1)
                Select Case ct.RedBr
                    Case 1
                        ct.Readers = 2
                        ct.Doors = 2
                        ct.FI = 2
                        ct.FO = 2
                        ct.PCode = PCode.EWS
                        Dim listTemp As New List(Of String)
                        Dim listTempVal As New List(Of Integer)
                        ' Five ratio strings and five numbers are added in matching order, so
                        ' index n of Ratio goes with index n of RatioVal.
                        listTemp.Add("1000/30000")
                        listTemp.Add("4000/24000")
                        listTemp.Add("8000/16000")
                        listTemp.Add("12000/8000")
                        listTemp.Add("15000/2500")
                        listTempVal.Add(3)
                        listTempVal.Add(15)
                        listTempVal.Add(31)
                        listTempVal.Add(46)
                        listTempVal.Add(58)
                        ct.Ratio = listTemp
                        ct.RatioVal = listTempVal
                        ct.TZ = 24
                        ct.Holidays = 32
                        glistControllerTypes.Add(ct)
                End Select
            Next

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " PROSEventClient/subReadControllerTypes error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts an asynchronous connect and polls Connected for up to 3 s while pumping messages.
    ''' Returns EventChannelOpened once the stream's timeouts are set, FailedToOpenEventChannel if
    ''' the socket is not connected in time, or FailedToConnect when an exception is thrown.
    ''' </summary>
    Private Function fnZapaliKomunikacijaEventi() As Integer
        Try

            tcpclientEvents = New TcpClient
            ' Receive buffer of 1 MB. Available can only report what the socket has buffered.
            tcpclientEvents.ReceiveBufferSize = 1024 * 1024
            ' OnConnect completes the operation on a pool thread. This method does not wait for
            ' that callback; it polls Connected instead.
            tcpclientEvents.BeginConnect(ServerIP, EventPort, AddressOf OnConnect, tcpclientEvents) 'Start client connection to server

            Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 3
            Do
                Application.DoEvents()
                System.Threading.Thread.Sleep(0)
            Loop Until tcpclientEvents.Connected OrElse Now.Ticks > lngTimeout

            ' A client that never connected is closed here, so the pending connect does not leave
            ' a socket behind before the next retry.
            If Not tcpclientEvents.Connected Then
                'Ne mozat tcpclientEvents.Connectira
                tcpclientEvents.Close()
                tcpclientEvents = Nothing
                Return enumConnectionStatuses.FailedToOpenEventChannel
            End If

            'Snimanje na eventi komunikacija
            streamEvents = tcpclientEvents.GetStream() 'Get clients network stream
            ' With these timeouts a blocked Read throws after 3 s and a blocked Write after 2 s,
            ' instead of hanging; the callers' Catch blocks handle the exception.
            streamEvents.ReadTimeout = 3000
            streamEvents.WriteTimeout = 2000

            Return enumConnectionStatuses.EventChannelOpened
        Catch ex As Exception
            tcpclientEvents = Nothing
            streamEvents = Nothing

            Return enumConnectionStatuses.FailedToConnect
        End Try
    End Function

    ''' <summary>
    ''' Sends the login request on the event channel and reads one framed reply. The frame is a
    ''' start marker, an Int32 length, the payload and an end marker. Only the greeting gives
    ''' EventChannelAuthenticated, after arrSessionKey, the bulk-data port, ServerVersion and
    ''' gstrControllersName are taken from it. Server error replies map to their own statuses, and
    ''' any exception gives AuthenticationError.
    ''' </summary>
    Private Function fnAuthorizationEventChannel() As Integer
        Try
            ' The lock keeps the timer thread and public callers from building a message in the
            ' shared list while the request is built and sent.
            SyncLock gobjMessageForServerLock
                glistMessageForServer.Clear()
                glistMessageForServer.Add(enumPocetniChar.kontrola)
                glistMessageForServer.Add(enumPorakaOdEvvavio.daliSte)
                ' Each text field is a one-byte length followed by its UTF-8 bytes, so each must
                ' encode to at most 255 bytes. For example, the name "ab" is sent as 2, 0x61,
                ' 0x62.
                Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(Username)
                glistMessageForServer.Add(bytes.Length)
                glistMessageForServer.AddRange(bytes)
                bytes = System.Text.Encoding.UTF8.GetBytes(UserPassword)
                glistMessageForServer.Add(bytes.Length)
                glistMessageForServer.AddRange(bytes)

                bytes = System.Text.Encoding.UTF8.GetBytes(My.Computer.Name)
                glistMessageForServer.Add(bytes.Length)
                glistMessageForServer.AddRange(bytes)
                ' Next come the Major, Minor, Build and Revision of this assembly's version, one
                ' byte each, so each part must be within 0..255.
                glistMessageForServer.Add(Me.GetType.Assembly.GetName.Version.Major)
                glistMessageForServer.Add(Me.GetType.Assembly.GetName.Version.Minor)
                glistMessageForServer.Add(Me.GetType.Assembly.GetName.Version.Build)
                glistMessageForServer.Add(Me.GetType.Assembly.GetName.Version.Revision)
                Debug.Print(Me.GetType.Assembly.GetName.Version.ToString)
                ' Four zero bytes (an Int32 0) end the request.
                glistMessageForServer.AddRange(BitConverter.GetBytes(0))

                ' The login request and its reply use CardNumber. Every later message uses
                ' arrSessionKey from the greeting, so nothing else can be sent or read until this
                ' reply is parsed.
                glistMessageForServer = fnSostaviPorak(glistMessageForServer, CardNumber)
                streamEvents.Write(glistMessageForServer.ToArray, 0, glistMessageForServer.Count)
            End SyncLock

            ' Waits up to 10 s for at least the start marker and the 4 length bytes.
            Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 10
            Do
                Threading.Thread.Sleep(0)
            Loop Until tcpclientEvents.Available > 4 OrElse Now.Ticks > lngTimeout

            If tcpclientEvents.Available < 5 Then
                Return enumConnectionStatuses.NoResponseFromServer
            End If

            ' The first byte must be the start marker; login does not skip ahead to find one.
            If streamEvents.ReadByte <> enumPocetniChar.Poraka Then
                Return enumConnectionStatuses.InvalidResponseFromServer
            End If
            ' The length is an Int32 converted by BitConverter, so it is read in the machine's
            ' byte order.
            streamEvents.Read(arrMessageLength, 0, 4)
            intMessageLength = BitConverter.ToInt32(arrMessageLength, 0)

            If intMessageLength <= 0 Then
                Return enumConnectionStatuses.InvalidResponseFromServer
            End If

            ' If the payload and end marker are not all there yet, the code waits 100 ms once and
            ' then fails rather than waiting longer. For example, a length of 600 needs at least
            ' 601 bytes available.
            If tcpclientEvents.Available < intMessageLength + 1 Then
                Threading.Thread.Sleep(100)
            End If

            If tcpclientEvents.Available <= intMessageLength Then
                Return enumConnectionStatuses.InvalidResponseFromServer
            End If

            'znaci veke ima poraka so sigurnost
            ReDim Preserve arrEventFromServer(intMessageLength - 1)
            streamEvents.Read(arrEventFromServer, 0, intMessageLength)

            If streamEvents.ReadByte <> enumPocetniChar.KrajnaPoraka Then
                Return enumConnectionStatuses.InvalidResponseFromServer
            End If


            ' The reply is read with CardNumber, the same key used to send the request, because
            ' arrSessionKey is only known after this reply is parsed.
            arrEventFromServer = fnOdpakuvaj(arrEventFromServer, CardNumber)

            ' Byte 0 must be 0, and byte 1 selects the reply kind.
            If arrEventFromServer(0) <> 0 Then
                Return enumConnectionStatuses.InvalidResponseFromServer
            End If

            Select Case arrEventFromServer(1)
                Case enumPorakaOdServer.GreskaVoKomunikacija
                    Return enumConnectionStatuses.ReceivedErrorFromServer
                Case enumPorakaOdServer.GreskaBadPasswordUsername
                    Return enumConnectionStatuses.AuthenticationFailed
                ' The greeting carries the 16-byte key at 2..17, which goes into arrSessionKey and
                ' wraps every later message on both channels. The bulk-data port follows as an
                ' Int32 at 18..21, and the four server version bytes at 22..25.
                Case enumPorakaOdServer.PozdravnaPoraka
                    Array.ConstrainedCopy(arrEventFromServer, 2, arrSessionKey, 0, 16)
                    gintPortLargeData = BitConverter.ToInt32(arrEventFromServer, 18)


                    Me.ServerVersion = New Version(arrEventFromServer(22), arrEventFromServer(23), arrEventFromServer(24), arrEventFromServer(25))
                    Dim intNameLength As Integer
                    Dim intDodatniBajti As Integer
                    Dim indeksStart As Integer = 26
                    ' The name list sits after 240 or 480 extra bytes, and after 4 more header
                    ' bytes when Major is above 4. Version 4.6: Int32 length at 266, names from
                    ' 270. Version 4.7: length at 506, names from 510. Version 5.0: length at 510,
                    ' names from 514.
                    If Me.ServerVersion >= New Version(4, 7) Then
                        intDodatniBajti = 480
                    Else
                        intDodatniBajti = 240
                    End If
                    With Me.ServerVersion
                        Select Case .Major
                            Case Is > 4
                                indeksStart = 30
                            Case Else

                        End Select

                        ' intNameLength sets the size of tempBytes, so a length of 0 yields an
                        ' empty string and an empty controller-type list.
                        intNameLength = BitConverter.ToInt32(arrEventFromServer, indeksStart + intDodatniBajti)
                        Dim tempBytes(intNameLength - 1) As Byte
                        indeksStart += 4
                        Array.ConstrainedCopy(arrEventFromServer, indeksStart + intDodatniBajti, tempBytes, 0, tempBytes.Length)
                        gstrControllersName = System.Text.Encoding.UTF8.GetString(tempBytes)
                    End With
                Case enumPorakaOdServer.OwnerIDdozvoli
                    Return enumConnectionStatuses.IncorrectOwnerID
                Case enumPorakaOdServer.GreskaBadClientApp
                    Return enumConnectionStatuses.IncorrectClientApp
                Case Else
                    Return enumConnectionStatuses.UnknownErrorFromServer
            End Select
            Return enumConnectionStatuses.EventChannelAuthenticated
        Catch ex As Exception
            Return enumConnectionStatuses.AuthenticationError
        End Try
    End Function

    ''' <summary>
    ''' Opens the bulk-data channel to the port from the greeting, in the same way as the event
    ''' channel: a 3 s polled connect with no message pumping. The 100 MB receive buffer lets a
    ''' whole table reply wait in the socket until it is complete.
    ''' </summary>
    Private Function fnZapaliKomunikacijaLargeData() As Integer
        Try
            tcpClientLargeData = New TcpClient
            tcpClientLargeData.ReceiveBufferSize = 1024 * 1024 * 100
            tcpClientLargeData.BeginConnect(ServerIP, gintPortLargeData, AddressOf OnConnect, tcpClientLargeData) 'Start client connection to server

            Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 3
            Do
                Threading.Thread.Sleep(0)
            Loop Until tcpClientLargeData.Connected OrElse Now.Ticks > lngTimeout

            If Not tcpClientLargeData.Connected Then
                'Ne mozat tcpclient LargeData.Connectira
                tcpClientLargeData.Close()
                tcpClientLargeData = Nothing
                Return enumConnectionStatuses.FailedToOpenLargeDataChannel
            End If

            'Snimanje na golemi podatoci
            streamLargeData = tcpClientLargeData.GetStream() 'Get clients network stream
            streamLargeData.ReadTimeout = 3000
            streamLargeData.WriteTimeout = 2000

            Return enumConnectionStatuses.LargeDataChannelOpened
        Catch ex As Exception
            tcpClientLargeData = Nothing
            streamLargeData = Nothing

            Return enumConnectionStatuses.FailedConnectionLargeData
        End Try
    End Function

    ''' <summary>
    ''' Walks every table-type number from 0 to 27 and sends a request for the nine listed types.
    ''' Each request goes on the event channel with arrSessionKey, and its reply is read from the
    ''' bulk-data channel before the next request, so replies always match requests. The user
    ''' request carries four extra zero bytes. A failed reply ends the load with False; a disconnect
    ''' ends it after the current table.
    ''' </summary>
    Private Function fnLoadTablesAtStartup() As Boolean
        Try

            For i As Integer = 0 To 27

                Select Case i
                    'Vcituvanje vo tabeli i informacii
                    Case enumTipNaTabela.Portali, enumTipNaTabela.Controleri, enumTipNaTabela.Vrati, enumTipNaTabela.Readeri, enumTipNaTabela.FI,
                         enumTipNaTabela.FO, enumTipNaTabela.Oddeluvanja, enumTipNaTabela.Operatori, enumTipNaTabela.Useri
                        Debug.Print(Now.TimeOfDay.ToString & " Receiving table..." & i.ToString)
                        glistMessageForServer.Clear()
                        glistMessageForServer.Add(enumPocetniChar.Baraj)
                        glistMessageForServer.Add(CByte(i))
                        Select Case i
                            Case enumTipNaTabela.Useri
                                glistMessageForServer.AddRange(BitConverter.GetBytes(0))
                        End Select


                        glistMessageForServer = fnSostaviPorak(glistMessageForServer, arrSessionKey)
                        streamEvents.Write(glistMessageForServer.ToArray, 0, glistMessageForServer.Count)
                        ' Any table that fails ends the whole load. Tables not yet received stay
                        ' Nothing, and Connect reports LoadDatatableFailed.
                        If Not fnReadLargeDataAtStartup() Then
                            Return False
                        End If
                        Threading.Thread.Sleep(0)
                        If gblnDisconnect Then
                            Exit For
                        End If
                End Select
            Next

            Return Not gblnDisconnect
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & "frmKomunikacija/subLoadTablesAtStartup" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads one framed reply from the bulk-data channel. It waits up to 30 s for the 5 header
    ''' bytes. After that, a 10 s timeout restarts whenever the number of waiting bytes changes, so
    ''' a slow download that keeps moving is not cut off. For example, a reply that trickles in for
    ''' a minute succeeds, while one that stalls for 10 s fails.
    ''' </summary>
    Private Function fnReadLargeDataAtStartup() As Boolean
        Try
            Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 30
            Do
                Threading.Thread.Sleep(0)
            Loop Until tcpClientLargeData.Available > 4 OrElse Now.Ticks > lngTimeout

            If tcpClientLargeData.Available < 5 Then
                Return False
            End If
            Debug.Print(Now.TimeOfDay.ToString & " First packet " & (tcpClientLargeData.Available - 5).ToString)

            If streamLargeData.ReadByte <> enumPocetniChar.Poraka Then
                Return False
            End If
            streamLargeData.Read(arrMessageLengthLargeData, 0, 4)
            intMessageLengthLargeData = System.BitConverter.ToInt32(arrMessageLengthLargeData, 0)

            If intMessageLengthLargeData <= 0 Then
                Return False
            End If

            lngTimeout = Now.Ticks + System.TimeSpan.TicksPerSecond * 10

            Dim intAvailable As Integer = tcpClientLargeData.Available
            Do
                Threading.Thread.Sleep(0)
                If intAvailable <> tcpClientLargeData.Available Then
                    intAvailable = tcpClientLargeData.Available
                    lngTimeout = Now.Ticks + System.TimeSpan.TicksPerSecond * 10

                    Debug.Print(Now.TimeOfDay.ToString & "Receiving..." & intAvailable.ToString & " of " & intMessageLengthLargeData.ToString)
                End If
            Loop Until tcpClientLargeData.Available > intMessageLengthLargeData OrElse
            Now.Ticks > lngTimeout OrElse
            gblnDisconnect


            If gblnDisconnect Then
                Return False
            End If

            ' Available must exceed the length so the end marker is included. For example, a
            ' length of 1000 needs at least 1001 bytes waiting.
            If tcpClientLargeData.Available <= intMessageLengthLargeData Then
                Return False
            End If

            ReDim Preserve arrEventFromServerLargeData(intMessageLengthLargeData - 1)

            streamLargeData.Read(arrEventFromServerLargeData, 0, intMessageLengthLargeData)

            If streamLargeData.ReadByte <> enumPocetniChar.KrajnaPoraka Then
                Return False
            End If

            ' The bulk-data reply is read with arrSessionKey, and its byte 0 must be
            ' VcitajPodatoci; any other reply kind returns False.
            arrEventFromServerLargeData = fnOdpakuvaj(arrEventFromServerLargeData, arrSessionKey)

            Select Case arrEventFromServerLargeData(0)
                Case enumServerZaPodatoci.VcitajPodatoci
                    Return fnObrabotiDatatableRecieved()
            End Select

            Return False
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/fnReadLargeDataAtStartup-Exception:" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' In the payload, byte 1 is the table type, an Int32 at offset 2 is the serialized size, and
    ''' the data starts at offset 6. The decoded table replaces the matching property. Operators go
    ''' to subReadOperator instead of a property. An unlisted type, or a table that decodes to
    ''' Nothing, returns False and stops the load.
    ''' </summary>
    Private Function fnObrabotiDatatableRecieved() As Boolean
        Dim dtTemp As New DataTable
        Try
            Dim intTipNaTabelaPristigna As Integer = arrEventFromServerLargeData(1)
            Dim byteTemp(BitConverter.ToInt32(arrEventFromServerLargeData, 2)) As Byte
            Array.ConstrainedCopy(arrEventFromServerLargeData, 6, byteTemp, 0, byteTemp.Length)

            dtTemp = fnDeSerializeAndDeCompressDATATABLE(byteTemp)
            If Not IsNothing(dtTemp) Then
                Select Case intTipNaTabelaPristigna
                    Case enumTipNaTabela.Controleri
                        Me.gdtControlers = dtTemp
                    Case enumTipNaTabela.Oddeluvanja
                        Me.gdtDepartments = dtTemp
                    Case enumTipNaTabela.Vrati
                        Me.gdtDoors = dtTemp
                    Case enumTipNaTabela.FI
                        Me.gdtFI = dtTemp
                    Case enumTipNaTabela.FO
                        Me.gdtFO = dtTemp
                    Case enumTipNaTabela.Operatori
                        subReadOperator(dtTemp)
                    Case enumTipNaTabela.Portali
                        Me.gdtPortals = dtTemp
                        ' The portal table gets a RedBr primary key here so that Rows.Find works
                        ' in portal and status handling.
                        Me.gdtPortals.PrimaryKey = New DataColumn() {Me.gdtPortals.Columns("RedBr")}
                    Case enumTipNaTabela.Readeri
                        Me.gdtReaders = dtTemp
                    Case enumTipNaTabela.Useri

                        Me.gdtUsers = dtTemp

                    Case Else
                        dtTemp = Nothing
                        Return False
                End Select
                Debug.Print(Now.TimeOfDay.ToString & "Datatable Recieved " & dtTemp.TableName)
                byteTemp = Nothing
                dtTemp.Dispose()
                dtTemp = Nothing
                Return True
            Else
                dtTemp = Nothing
                Debug.Print(Now.TimeOfDay.ToString & "DatatableRecieveFailed")
                Return False
            End If
        Catch ex As Exception
            dtTemp = Nothing
            Debug.Print(Now.TimeOfDay.ToString & "frmKomunikacija/fnObrabotiDatatableRecieved-Exception:" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets this login's permissions, hide lists and no-control lists from the operator row whose
    ''' Name equals Username, then reduces the table to that row. All 51 flags are reset first, so a
    ''' login without a matching row ends with every flag False.
    ''' </summary>
    Private Sub subReadOperator(ByRef dtOperators As DataTable)
        Try
            For i As Integer = 0 To 50
                gblnLoginDozvoli(i) = False
            Next

            ' Quotes are doubled so that a name with an apostrophe stays a valid Select literal;
            ' for example, a'b becomes a''b.
            Dim drTemp As DataRow = dtOperators.Select("Name = '" & Replace(Username, "'", "''") & "'").FirstOrDefault
            If drTemp IsNot Nothing Then
                ' Dozvoli holds one byte per permission. Resize pads with False or cuts the array
                ' to exactly 50, which are copied into flags 0..49.
                Dim arrDozvoli() As Boolean = Array.ConvertAll(Of Byte, Boolean)(drTemp("Dozvoli"), AddressOf modFunkciiClientDLL.ConvertByteToBoolean)
                Array.Resize(arrDozvoli, 50)
                Array.ConstrainedCopy(arrDozvoli, 0, gblnLoginDozvoli, 0, 50)

                gintLogin = drTemp("RedBr")

                ' The lists are cleared before parsing, so an empty column leaves no entries from
                ' an earlier login.
                glistHideDoors.Clear()
                glistHideInputs.Clear()
                glistHideOutputs.Clear()
                glistNoControlDoors.Clear()
                glistNoControlOutputs.Clear()
                If drTemp("HideDoors").ToString <> "" Then
                    ' Each comma-separated item goes through Integer.Parse; for example, "3,7,12"
                    ' gives 3, 7 and 12. An item that does not parse throws, which skips the later
                    ' lists and leaves gdtOperators unassigned.
                    glistHideDoors = Split(drTemp("HideDoors").ToString, ",").ToList.ConvertAll(Of Integer)(AddressOf Integer.Parse)
                End If
                If drTemp("HideInputs").ToString <> "" Then
                    glistHideInputs = Split(drTemp("HideInputs").ToString, ",").ToList.ConvertAll(Of Integer)(AddressOf Integer.Parse)
                End If
                If drTemp("HideOutputs").ToString <> "" Then
                    glistHideOutputs = Split(drTemp("HideOutputs").ToString, ",").ToList.ConvertAll(Of Integer)(AddressOf Integer.Parse)
                End If
                If drTemp("NoControlDoors").ToString <> "" Then
                    glistNoControlDoors = Split(drTemp("NoControlDoors").ToString, ",").ToList.ConvertAll(Of Integer)(AddressOf Integer.Parse)
                End If
                If drTemp("NoControlOutputs").ToString <> "" Then
                    glistNoControlOutputs = Split(drTemp("NoControlOutputs").ToString, ",").ToList.ConvertAll(Of Integer)(AddressOf Integer.Parse)
                End If
            End If

            ' Every other operator row is deleted, and AcceptChanges removes them. If no row
            ' matched, gintLogin keeps its previous value, which is 0 at first.
            For Each drBri As DataRow In dtOperators.Select("RedBr <> " & gintLogin.ToString)
                drBri.Delete()
            Next

            dtOperators.AcceptChanges()

            gdtOperators = dtOperators
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " clsKomunikacija/subReadOperator-Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Completes BeginConnect on a pool thread. EndConnect is called only while the socket object
    ''' exists and reports Connected, so an attempt that failed or was abandoned is not ended here.
    ''' </summary>
    Private Sub OnConnect(ByVal AR As IAsyncResult)
        Dim tcp As TcpClient = TryCast(AR.AsyncState, TcpClient)
        If Not IsNothing(tcp.Client) Then
            If tcp.Connected Then tcp.EndConnect(AR)
        End If
    End Sub

    ''' <summary>
    ''' Stops event reading, sends a logout, closes both channels and raises offline statuses for
    ''' the loaded devices. Because it sets gblnDisconnect, any Connect or subReconnect loop still
    ''' running also ends. Returns False only if an exception escapes the steps.
    ''' </summary>
    Public Function Disconnect() As Boolean
        Try
            gblnDisconnect = True

            ' The timer is stopped first so that no tick reads from streams that are about to
            ' close.
            tmrEvents.Enabled = False

            'Isklucuvanje od kontroler
            SyncLock gobjMessageForServerLock
                ' The logout is built in the shared list under the lock. fnSendCommandToServer
                ' returns False without throwing when no event stream exists.
                glistMessageForServer.Clear()
                glistMessageForServer.Add(enumPocetniChar.kontrola)
                glistMessageForServer.Add(enumPorakaOdEvvavio.Odjava)
                fnSendCommandToServer()
            End SyncLock

            ' A short pause gives the logout time to be sent before the socket closes.
            System.Threading.Thread.Sleep(100)

            If Me.ConnectionState <> enumConnectionStatuses.NotConnected Then
                Me.ConnectionState = enumConnectionStatuses.NotConnected
                RaiseEvent ConnectingStateChange(sender:=Me, e:=New ConnectionStateArgs(Me.ConnectionState))
            End If

            If Not IsNothing(streamEvents) Then
                streamEvents.Close()
                streamEvents = Nothing
            End If

            If Not IsNothing(tcpclientEvents) Then
                tcpclientEvents.Close()
                tcpclientEvents = Nothing
            End If

            'komunikacija za weblarge
            If Not IsNothing(streamLargeData) Then
                streamLargeData.Close()
                streamLargeData.Dispose()
                streamLargeData = Nothing
            End If

            If Not IsNothing(tcpClientLargeData) Then
                tcpClientLargeData.Close()
                tcpClientLargeData = Nothing
            End If

            'Set all devices status to offline
            subSetAllOffline()

            Return True
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " clsKomunikacija/fnDisconnect- Error:" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Retries every 5 s until both channels open or gblnDisconnect is set. Unlike Connect, it
    ''' keeps the loaded tables and controller types and pumps no Windows messages, so on the UI
    ''' thread it blocks until it returns. Logging in again replaces arrSessionKey and the
    ''' bulk-data port with the values from the new greeting.
    ''' </summary>
    Public Sub subReconnect()
        ' The outer loop runs one full attempt, covering event channel, login and bulk-data
        ' channel, then waits 5 s before the next. Only ConnectionOK or the stop flag ends it.
        Try
            Do
                'Start event connection
                If Not IsNothing(streamEvents) Then
                    streamEvents.Close()
                    streamEvents = Nothing
                End If

                If Not IsNothing(tcpclientEvents) Then
                    tcpclientEvents.Close()
                    tcpclientEvents = Nothing
                End If

                'komunikacija za weblarge
                If Not IsNothing(streamLargeData) Then
                    streamLargeData.Close()
                    streamLargeData = Nothing
                End If

                If Not IsNothing(tcpClientLargeData) Then
                    tcpClientLargeData.Close()
                    tcpClientLargeData = Nothing
                End If


                Me.ConnectionState = enumConnectionStatuses.OpeningEventChannel
                RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))


                'Proverka dali e opena konekcijata za eventi
                Me.ConnectionState = fnZapaliKomunikacijaEventi()

                If Me.ConnectionState = enumConnectionStatuses.EventChannelOpened Then
                    RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))
                    Me.ConnectionState = fnAuthorizationEventChannel()
                    If Me.ConnectionState = enumConnectionStatuses.EventChannelAuthenticated Then
                        RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))

                        Me.ConnectionState = enumConnectionStatuses.OpeningLargeDataChannel
                        RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))

                        'Proverka dali e opena konekcijata Large Data
                        Me.ConnectionState = fnZapaliKomunikacijaLargeData()
                        If Me.ConnectionState = enumConnectionStatuses.LargeDataChannelOpened Then
                            'konekcijata e opj i autorizirana

                            Me.ConnectionState = enumConnectionStatuses.ConnectionOK
                            RaiseEvent ConnectingStateChange(Me, New ConnectionStateArgs(Me.ConnectionState))

                            Me.lngBeaconTimer = Now.Ticks + System.TimeSpan.TicksPerSecond * 30

                            ' Tables are not reloaded after a reconnect. The tick that called this
                            ' asks for fresh statuses with RefreshDevicesStatus instead.
                            Exit Sub 'KONEKCIJATA E NAPRAVENA
                        End If
                    End If
                End If

                Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 5
                Do
                    Threading.Thread.Sleep(0)
                Loop Until Now.Ticks > lngTimeout OrElse gblnDisconnect
            Loop Until gblnDisconnect

        Catch ex As Exception
            ' An exception during reconnecting ends in Disconnect, which sets the stop flag, so
            ' the timer is not re-enabled afterwards.
            Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' The timer disables itself for the whole tick, so ticks never overlap, even while
    ''' subReconnect blocks for many seconds. It is re-enabled only if no disconnect was requested
    ''' in the meantime.
    ''' </summary>
    Private Sub tmrEvents_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        tmrEvents.Enabled = False

        ' A stop requested between ticks is completed here with a full Disconnect, and the timer
        ' is left off.
        If gblnDisconnect Then
            Disconnect()
            Exit Sub
        End If

        'Provera za eventi
        subCheckEventsDataIncoming()


        'Proverka na beacons
        If Now.Ticks > Me.lngBeaconTimer Then 'Ke traga 30 Sekundi
            If Me.ConnectionState <> enumConnectionStatuses.NotConnected Then
                Me.ConnectionState = enumConnectionStatuses.NotConnected
                RaiseEvent ConnectingStateChange(sender:=Me, e:=New ConnectionStateArgs(Me.ConnectionState))
            End If

            subReconnect()

            RefreshDevicesStatus()
        End If

        tmrEvents.Enabled = Not gblnDisconnect
    End Sub

    ''' <summary>
    ''' Reads at most one framed message per tick from the event channel and hands it, after
    ''' fnOdpakuvaj, to the handler chosen by byte 0. A partly received frame is left in the socket
    ''' if its waits run out. Later ticks then skip bytes until they find the next start marker.
    ''' </summary>
    Private Sub subCheckEventsDataIncoming()
        Try
            If tcpclientEvents.Available > 0 Then
                ' Resync: up to Available bytes are read until a start marker appears. With 3
                ' bytes and the marker second, intX goes 4, 3, 2 and stops at 2. With no marker,
                ' three bytes are read and intX reaches 0 without a fourth read.
                Dim intX As Integer = tcpclientEvents.Available + 1

                If intX > 1 Then
                    Do
                        intX -= 1
                    Loop Until intX = 0 OrElse streamEvents.ReadByte = enumPocetniChar.Poraka

                    If intX > 0 Then 'Znaci dobro sinhronizirano ja zema dolzinata
                        ' Allows 2 s for the 4 length bytes to follow the marker.
                        Dim lngTimeout As Long = Now.Ticks + System.TimeSpan.TicksPerSecond * 2
                        Do
                            Threading.Thread.Sleep(0)
                        Loop Until tcpclientEvents.Available > 3 OrElse Now.Ticks > lngTimeout

                        If tcpclientEvents.Available > 3 Then
                            streamEvents.Read(arrMessageLength, 0, 4)
                            intMessageLength = System.BitConverter.ToInt32(arrMessageLength, 0)

                            If intMessageLength > 0 Then
                                lngTimeout = Now.Ticks + System.TimeSpan.TicksPerSecond * 2

                                ' The 2 s body timeout restarts whenever more bytes arrive. A long
                                ' message therefore succeeds as long as it keeps arriving.
                                Dim intAvail As Integer = tcpclientEvents.Available
                                Do
                                    Threading.Thread.Sleep(0)
                                    If intAvail <> tcpclientEvents.Available Then 'Znaci prima nesto
                                        intAvail = tcpclientEvents.Available
                                        lngTimeout = Now.Ticks + System.TimeSpan.TicksPerSecond * 2
                                    End If
                                Loop Until tcpclientEvents.Available > intMessageLength OrElse Now.Ticks > lngTimeout

                                If tcpclientEvents.Available > intMessageLength Then
                                    ReDim Preserve arrEventFromServer(intMessageLength - 1)
                                    streamEvents.Read(arrEventFromServer, 0, intMessageLength)
                                    If streamEvents.ReadByte = enumPocetniChar.KrajnaPoraka Then 'Kraj na Porakata
                                        ' Only a message with a correct end marker renews the 30 s
                                        ' deadline. Any such message counts, not only beacons.
                                        Me.lngBeaconTimer = Now.Ticks + System.TimeSpan.TicksPerSecond * 30 'Ke traga 30 Sekundi

                                        arrEventFromServer = fnOdpakuvaj(arrEventFromServer, arrSessionKey)

                                        ' Byte 0 selects the handler, and each handler reads its
                                        ' own layout from arrEventFromServer. A kind not listed is
                                        ' read and dropped.
                                        Select Case arrEventFromServer(0)
                                            Case enumServerZaKlientOdTipInfo.GlobalTypeCode
                                                Select Case arrEventFromServer(1)
                                                    Case enumServerZaKlientOdTipInfo.Beacon
                                                        subObrabotiBeacon()
                                                    Case enumServerZaKlientOdTipInfo.GreskaServerOffline
                                                        Me.ConnectionState = enumConnectionStatuses.ServerInOffline
                                                        RaiseEvent ConnectingStateChange(sender:=Me, e:=New ConnectionStateArgs(Me.ConnectionState))
                                                End Select

                                            Case enumServerZaKlientOdTipInfo.HardwareEvents
                                                subObrabotiPodatoci()
                                            Case enumServerZaKlientOdTipInfo.Portali
                                                subObrabotiPortal()
                                            Case enumServerZaKlientOdTipInfo.Controleri
                                                subObrabotiControler()
                                            Case enumServerZaKlientOdTipInfo.Vrati
                                                subObrabotiDoor()
                                            Case enumServerZaKlientOdTipInfo.Readeri
                                                subObrabotiReader()
                                            Case enumServerZaKlientOdTipInfo.FI
                                                subObrabotiInput()
                                            Case enumServerZaKlientOdTipInfo.FO
                                                subObrabotiOutput()
                                            Case enumServerZaKlientOdTipInfo.Useri
                                                subObrabotiUser()
                                            Case enumServerZaKlientOdTipInfo.Oddelenija
                                                subObrabotiDepartment()
                                            Case enumServerZaKlientOdTipInfo.Operatori
                                                subObrabotiOperator()
                                            Case enumServerZaKlientOdTipInfo.HardwareCommands
                                                subObrabotiHardwareCommunication()
                                        End Select
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subCheckEventsDataIncoming-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Callers build the message in glistMessageForServer, and this wraps it in place with
    ''' arrSessionKey, so the list must be cleared before the next message is built. The timer
    ''' thread and public callers share this list, so each caller builds and sends its message
    ''' while it holds gobjMessageForServerLock.
    ''' </summary>
    Public Function fnSendCommandToServer() As Boolean
        Try

            ' The list is replaced by fnSostaviPorak's result. Calling this again without
            ' rebuilding the list would pass the built message through fnSostaviPorak a second
            ' time.
            glistMessageForServer = modFunkciiClientDLL.fnSostaviPorak(glistMessageForServer, arrSessionKey)

            ' With no stream this returns False and leaves the deadline unchanged. Only an
            ' exception, such as a write timeout, zeroes lngBeaconTimer.
            If streamEvents Is Nothing Then
                Return False
            End If

            streamEvents.Write(glistMessageForServer.ToArray, 0, glistMessageForServer.Count)

            Return True
        Catch ex As Exception
            Me.lngBeaconTimer = 0

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Restores ConnectionOK, for example after ServerInOffline, when the Int32 at offset 2 is at
    ''' least 8. Smaller values change nothing. The caller has already renewed the 30 s deadline for
    ''' this message.
    ''' </summary>
    Private Sub subObrabotiBeacon()
        Try
            If BitConverter.ToInt32(Me.arrEventFromServer, 2) >= 8 Then
                If Me.ConnectionState <> enumConnectionStatuses.ConnectionOK Then
                    Me.ConnectionState = enumConnectionStatuses.ConnectionOK
                    RaiseEvent ConnectingStateChange(sender:=Me, e:=New ConnectionStateArgs(Me.ConnectionState))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Payload layout: bytes 1..6 are the year minus 2000, month, day, hour, minute and second;
    ''' Int32 values follow for controller at 7, user at 11, door at 16, reader at 24, FI at 28, FO
    ''' at 32 and portal at 46. Byte 15 is the event code, a UInt32 ID is at 20, and a UInt16 at 36
    ''' is passed on as EventLeft. A date that cannot be built throws, and the event is dropped.
    ''' </summary>
    Private Sub subObrabotiPodatoci()
        Try
            intEventO = arrEventFromServer(15)
            ushortEventLeft = BitConverter.ToUInt16(arrEventFromServer, 36)
            Me.EventTime = New DateTime(arrEventFromServer(1) + 2000, arrEventFromServer(2), arrEventFromServer(3), arrEventFromServer(4), arrEventFromServer(5), arrEventFromServer(6))
            intControllerO = BitConverter.ToInt32(arrEventFromServer, 7)
            indeksO = listControlers.IndexOf(intControllerO)
            ' For example, if a controller came online at 10:00:05 and sends an event stamped
            ' 10:00:03, the event is still reported but does not change stored statuses.
            IsNewEventO = (indeksO > -1 AndAlso indeksO < listControlersOnlineTime.Count AndAlso listControlersOnlineTime(indeksO) < EventTime)

            intUserO = BitConverter.ToInt32(arrEventFromServer, 11)
            intDoorO = BitConverter.ToInt32(arrEventFromServer, 16)
            uintIDO = BitConverter.ToUInt32(arrEventFromServer, 20)
            intReaderO = BitConverter.ToInt32(arrEventFromServer, 24)
            intFIO = BitConverter.ToInt32(arrEventFromServer, 28)
            intFOO = BitConverter.ToInt32(arrEventFromServer, 32)
            intPortalO = BitConverter.ToInt32(arrEventFromServer, 46)

            ' Events whose controller is not in gdtControlers are dropped entirely, whatever the
            ' code.
            rowControllerO = Me.gdtControlers.Rows.Find(intControllerO)

            If rowControllerO IsNot Nothing Then
                Select Case intEventO
                    ' HardwareEvent is raised only when both the reader and the door exist and the
                    ' door is not hidden. Only codes 40 to 50 then mark the lock LockedByApp, and
                    ' only for new events.
                    Case 30, 40 To 64 'User button, User Code And other Key Board Events
                        If Me.gdtReaders.Rows.Find(intReaderO) IsNot Nothing Then
                            Dim rowDoor As DataRow = Me.gdtDoors.Rows.Find(intDoorO)
                            If Not IsNothing(rowDoor) AndAlso Not glistHideDoors.Contains(intDoorO) Then
                                RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))

                                If IsNewEventO Then
                                    Select Case intEventO
                                        Case 40 To 50
                                            RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorlock, enumDoorLockStatuses.LockedByApp))
                                            subSetDoorStatus(rowDoor, enumDoorStatuses.NoChange, enumDoorLockStatuses.LockedByApp, enumDoorAlarmStatuses.NoChange)
                                    End Select
                                End If
                            End If
                        End If
                    ' Door codes update the stored door row and raise a status for each aspect
                    ' that changed. HardwareEvent is raised afterwards, whether or not the event
                    ' is new.
                    Case 128 To 133, 136 To 138, 150 To 154 'Statusi Vrati
                        Dim rowDoor As DataRow = Me.gdtDoors.Rows.Find(intDoorO)

                        If Not IsNothing(rowDoor) AndAlso Not glistHideDoors.Contains(intDoorO) Then
                            If IsNewEventO Then
                                Select Case intEventO
                                    Case 128
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.DoorOpened, enumDoorLockStatuses.NoChange, enumDoorAlarmStatuses.NoChange)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorstatus, enumDoorStatuses.DoorOpened))

                                    Case 132
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.NoChange, enumDoorLockStatuses.LockedByApp, enumDoorAlarmStatuses.NoChange)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorlock, enumDoorLockStatuses.LockedByApp))

                                    Case 129
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.DoorOpened, enumDoorLockStatuses.NoChange, enumDoorAlarmStatuses.Deny)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorstatus, enumDoorStatuses.DoorOpened))
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Alarm, enumDoorAlarmStatuses.Deny))
                                    Case 130
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.DoorOpened, enumDoorLockStatuses.NoChange, enumDoorAlarmStatuses.ExternAlarm)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Alarm, enumDoorAlarmStatuses.ExternAlarm))
                                    Case 131
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.DoorOpened, enumDoorLockStatuses.NoChange, enumDoorAlarmStatuses.ForceAlarm)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Alarm, enumDoorAlarmStatuses.ForceAlarm))
                                    Case 133
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.DoorClosed, enumDoorLockStatuses.NoChange, enumDoorAlarmStatuses.NoAlarm)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorstatus, enumDoorStatuses.DoorClosed))
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Alarm, enumDoorAlarmStatuses.NoAlarm))
                                    Case 136, 151, 152
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.NoChange, enumDoorLockStatuses.LockedByApp, enumDoorAlarmStatuses.NoChange)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorlock, enumDoorLockStatuses.LockedByApp))
                                    Case 137, 154
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.NoChange, enumDoorLockStatuses.NotLocked, enumDoorAlarmStatuses.NoChange)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorlock, enumDoorLockStatuses.NotLocked))
                                    Case 138, 150, 153
                                        Call subSetDoorStatus(rowDoor, enumDoorStatuses.NoChange, enumDoorLockStatuses.Unlock, enumDoorAlarmStatuses.NoChange)
                                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intDoorO, enumStatusiNaVrata.Doorlock, enumDoorLockStatuses.Unlock))

                                End Select
                            End If
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    ' The FI row's Status becomes 1 for code 134 and 2 for code 135, and that
                    ' value is raised.
                    Case 134, 135 '1 Activate / deactivate Input
                        Dim rowFI As DataRow = gdtFI.Rows.Find(intFIO)

                        If Not IsNothing(rowFI) AndAlso Not glistHideInputs.Contains(rowFI("RedBr")) Then
                            If IsNewEventO Then
                                Dim byteVr As Byte
                                Select Case intEventO
                                    Case 134
                                        byteVr = 1
                                    Case 135
                                        byteVr = 2
                                End Select

                                rowFI("Status") = byteVr
                                RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FI, intFIO, enumStatusiNaInputOutput.Input, byteVr))
                            End If
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    ' The event carries no FI ID. The first FI row of the controller with Fire set
                    ' is used, and bit 0 of the reader field chooses fault on or off. Both choices
                    ' report code 180 with the current time instead of the event time.
                    Case 205
                        Dim rowFI As DataRow = Me.gdtFI.Select("Controller = " & Me.intControllerO.ToString & " AND Fire = True").FirstOrDefault
                        If Not IsNothing(rowFI) Then
                            intFIO = rowFI("RedBr")
                            If Not glistHideInputs.Contains(intFIO) Then
                                If IsNewEventO Then
                                    Dim byteVr As Byte
                                    If (intReaderO And &H1) = 1 Then
                                        byteVr = enumStatusiNaInputOutput.FIFaultOn
                                        intEventO = 180
                                    Else
                                        byteVr = enumStatusiNaInputOutput.FIFaultOff
                                        intEventO = 180
                                    End If
                                    rowFI("Status") = byteVr
                                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FI, intFIO, enumStatusiNaInputOutput.Input, byteVr))
                                End If
                                RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Date.Now, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                            End If
                        End If

                    ' Codes 139 and 141 store FOON, 140, 143 and 149 store FOOFF, and 142 stores
                    ' FOOCT. Rows are written only for new events.
                    Case 139 To 143, 149
                        Dim rowFO As DataRow = Me.gdtFO.Rows.Find(Me.intFOO)

                        If Not IsNothing(rowFO) AndAlso Not glistHideOutputs.Contains(rowFO("RedBr")) Then
                            Dim byteVr As Byte

                            If IsNewEventO Then
                                Select Case intEventO
                                    Case 139
                                        byteVr = enumStatusiNaInputOutput.FOON
                                    Case 140, 149
                                        byteVr = enumStatusiNaInputOutput.FOOFF
                                    Case 141
                                        byteVr = enumStatusiNaInputOutput.FOON
                                    Case 142
                                        byteVr = enumStatusiNaInputOutput.FOOCT
                                    Case 143
                                        byteVr = enumStatusiNaInputOutput.FOOFF
                                End Select
                                rowFO("Status") = byteVr
                                RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FO, intFOO, enumStatusiNaInputOutput.Output, byteVr))
                            End If
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    ' These codes are reported only when the controller is not hidden; the
                    ' controller tables are not changed here.
                    Case 1, 2 'Add / Delete EWS
                        If Not glistHideControllers.Contains(intControllerO) Then
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    ' The user name is looked up but not used; the reader decides whether the
                    ' event is reported.
                    Case 3, 4, 5 'Log In Log Out Enter Card 
                        Dim rowUser As DataRow = Me.gdtUsers.Rows.Find(Me.intUserO)
                        Dim strUser As String = ""
                        If Not IsNothing(rowUser) Then
                            strUser = rowUser("Name").ToString
                        End If
                        Dim rowReader As DataRow = Me.gdtReaders.Rows.Find(Me.intReaderO)
                        If Not IsNothing(rowReader) Then
                            If Not glistHideReaders.Contains(rowReader("RedBr")) Then
                                RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                            End If
                        End If
                    Case 182, 183, 201, 202 'Events on Reader
                        Dim rowReader As DataRow = Me.gdtReaders.Rows.Find(Me.intReaderO)

                        If Not IsNothing(rowReader) Then
                            If Not glistHideReaders.Contains(rowReader("RedBr")) Then
                                RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                            End If
                        End If
                    ' Codes 144 to 148 reach this branch because the earlier FO case covers only
                    ' 139 to 143 and 149. Select Case takes the first match.
                    Case 155 To 158, 184, 185, 190 To 193, 200, 203, 204, 209, 210, 144 To 148, 245 To 255 'Events in Controller
                        If Not glistHideControllers.Contains(intControllerO) Then
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    Case 175 To 179
                        If Not glistHideControllers.Contains(intControllerO) Then
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                    Case Else
                        If Not glistHideControllers.Contains(intControllerO) Then
                            RaiseEvent HardwareEvent(Me, New HardwareEventArgs(Me.EventTime, Me.ushortEventLeft, Me.intEventO, Me.intControllerO, Me.intUserO, Me.intDoorO, Me.uintIDO, Me.intReaderO, Me.intFIO, Me.intFOO, Me.intPortalO))
                        End If
                End Select
            End If
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiPodatoci-" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Byte 1 selects the action. Add and delete carry the portal ID as an Int32 at offset 6;
    ''' online (32) and offline (33) carry it at offset 2; 34 carries a full status snapshot. An add
    ''' for an existing ID and a delete for an unknown ID change nothing and raise nothing.
    ''' </summary>
    Private Sub subObrabotiPortal()
        Try
            Select Case arrEventFromServer(1)
                Case enumBrisiEditAdd.Add
                    gintPortal = BitConverter.ToInt32(arrEventFromServer, 6)

                    Dim rowPortal As DataRow = Me.gdtPortals.Rows.Find(gintPortal)
                    If rowPortal Is Nothing Then
                        rowPortal = Me.gdtPortals.NewRow
                        rowPortal("RedBr") = gintPortal
                        Dim indeks As Integer = 20
                        ' The name is a one-byte length at offset 20 followed by UTF-8 bytes. For
                        ' example, a length of 5 takes bytes 21..25.
                        Dim tempbytes(arrEventFromServer(indeks) - 1) As Byte
                        For i As Integer = 0 To arrEventFromServer(indeks) - 1
                            tempbytes(i) = arrEventFromServer(i + indeks + 1)
                        Next
                        rowPortal("Name") = System.Text.Encoding.UTF8.GetString(tempbytes)
                        Me.gdtPortals.Rows.Add(rowPortal)
                        RaiseEvent ConfigurationChanged(Me, New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Portal, change:=enumBrisiEditAdd.Add,
                                                                                         redBr:=gintPortal))
                    End If

                Case enumBrisiEditAdd.Delete
                    gintPortal = BitConverter.ToInt32(arrEventFromServer, 6)

                    Dim rowPortal As DataRow = Me.gdtPortals.Rows.Find(gintPortal)
                    If rowPortal IsNot Nothing Then
                        Me.gdtPortals.Rows.Remove(rowPortal)
                        RaiseEvent ConfigurationChanged(Me, New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Portal, change:=enumBrisiEditAdd.Delete,
                                                                                         redBr:=gintPortal))
                    End If
                Case 32 'Online
                    gintPortal = BitConverter.ToInt32(arrEventFromServer, 2)
                    If Not glistHidePortals.Contains(gintPortal) Then
                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Portal, gintPortal, enumStatusiNaController.Online, 32))
                    End If
                ' A portal going offline cascades: each of its controllers is reported offline,
                ' and so are their doors, FI and FO, without changing stored rows.
                Case 33 'Offline
                    gintPortal = BitConverter.ToInt32(arrEventFromServer, 2)
                    Dim rowsControllers() As DataRow
                    If Not glistHidePortals.Contains(gintPortal) Then
                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Portal, gintPortal, enumStatusiNaController.Online, 33))

                        rowsControllers = Me.gdtControlers.Select("Portal = " & gintPortal.ToString)
                        For Each rowx As DataRow In rowsControllers
                            RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Kontroler, CType(rowx("RedBr"), Integer), enumStatusiNaController.Online, enumStatusiNaController.Offline))
                            subSetControllerChildsOffline(CType(rowx("RedBr"), Integer))
                        Next
                    End If

                Case 34 'Connected status Portals - Controllers
                    subObrabotiPortalsControllersStatus(arrEventFromServer)
            End Select
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiPortal-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Byte 1 selects add, edit, delete, online or offline. For online and offline, the controller
    ''' ID is an Int32 at offset 2. AcceptChanges runs after every branch, so edits made by the
    ''' branch handlers are committed.
    ''' </summary>
    Private Sub subObrabotiControler()
        Try
            Dim intTemp As Integer
            Select Case Me.arrEventFromServer(1)
                Case enumBrisiEditAdd.Add
                    subEWS_ADD(Me.arrEventFromServer)

                Case enumBrisiEditAdd.Edit
                    subEWS_CHANGE(Me.arrEventFromServer)

                Case enumBrisiEditAdd.Delete
                    Dim intKontroler As Integer = BitConverter.ToInt32(arrEventFromServer, 6)

                    Dim dr As DataRow = Me.gdtControlers.Rows.Find(intKontroler)

                    If dr IsNot Nothing Then
                        subDeleteEWS(intKontroler)
                    End If

                ' Resetting the online time to Now means events stamped before this moment no
                ' longer change stored statuses. The time is reset even for hidden controllers.
                Case enumStatusiNaController.Online
                    intTemp = BitConverter.ToInt32(arrEventFromServer, 2)
                    Dim intIndex As Integer = listControlers.IndexOf(intTemp)
                    If intIndex > -1 AndAlso intIndex < listControlersOnlineTime.Count Then
                        listControlersOnlineTime(intIndex) = Now
                    End If
                    Dim rowKontroler As DataRow = Me.gdtControlers.Rows.Find(intTemp)
                    If Not IsNothing(rowKontroler) Then
                        If Not glistHideControllers.Contains(intTemp) Then
                            RaiseEvent ChangedDeviceStatus(sender:=Me, e:=New DeviceStatusArgs(tipNaDevice:=enumTipNaUredFrmMapa.Kontroler, indeksNaDevice:=intTemp, TipNaStatus:=enumStatusiNaController.Online, nastan:=enumStatusiNaController.Online))
                        End If
                    End If
                Case enumStatusiNaController.Offline
                    intTemp = BitConverter.ToInt32(arrEventFromServer, 2)
                    Dim rowKontroler As DataRow = Me.gdtControlers.Rows.Find(intTemp)
                    If Not IsNothing(rowKontroler) Then
                        If Not glistHideControllers.Contains(intTemp) Then
                            RaiseEvent ChangedDeviceStatus(sender:=Me, e:=New DeviceStatusArgs(tipNaDevice:=enumTipNaUredFrmMapa.Kontroler, indeksNaDevice:=intTemp, TipNaStatus:=enumStatusiNaController.Online, nastan:=enumStatusiNaController.Offline))
                            subSetControllerChildsOffline(intTemp)
                        End If
                    End If
            End Select
            Me.gdtControlers.AcceptChanges()
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiControler-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a controller and its child rows. Offsets 6..37 hold 4-byte child IDs, in the order
    ''' readers, doors, FI, FO. Bytes 38 (low) and 39 (high) give the size of the serialized
    ''' controller row, which starts at offset 40. The child counts come from the first entry of
    ''' glistControllerTypes, so with no types loaded the indexing throws, the exception is caught
    ''' and nothing is added. The controller's portal must already exist.
    ''' </summary>
    Private Sub subEWS_ADD(ByRef arrData() As Byte)
        Try
            Dim intRowSize As Integer = 0
            ' For example, bytes 0x34 and 0x01 give 0x0134 = 308 bytes of row data.
            intRowSize += arrData(38)
            intRowSize += CInt(arrData(39)) << 8
            Dim arrDataTemp(intRowSize - 1) As Byte
            Array.ConstrainedCopy(arrData, 40, arrDataTemp, 0, intRowSize)
            Dim intDos As Integer

            Dim rowControler As DataRow = fnDeSerializeAndDeCompressDATAROW(arrDataTemp, Me.gdtControlers)
            If IsNothing(rowControler) Then
                Exit Sub
            End If
            gintPortal = rowControler("Portal")
            Dim rowPortal As DataRow = Me.gdtPortals.Rows.Find(gintPortal)
            If rowPortal Is Nothing Then
                Exit Sub
            End If


            Dim tempController As stControllerType

            tempController = Me.glistControllerTypes(0)

            Dim arrReader(0) As Integer
            If tempController.Readers > 0 Then ReDim arrReader(tempController.Readers - 1)
            Dim arrDoors(0) As Integer
            If tempController.Doors > 0 Then ReDim arrDoors(tempController.Doors - 1)
            Dim arrFI(0) As Integer
            If tempController.FI > 0 Then ReDim arrFI(tempController.FI - 1)
            Dim arrFO(0) As Integer
            If tempController.FO > 0 Then ReDim arrFO(tempController.FO - 1)

            Dim index As Integer = 0
            Dim indexStart As Integer = 0

            ' Each pass adds one byte of every child ID, shifted by 8 times the pass number,
            ' building little-endian Int32 values. With type 1 (two of each), readers sit at 6 and
            ' 10, doors at 14 and 18, FI at 22 and 26, and FO at 30 and 34, ending just before the
            ' size at 38.
            intDos = 0
            Do
                indexStart = 6
                For index = 0 To tempController.Readers - 1
                    arrReader(index) += CInt(arrData(intDos + indexStart)) << (intDos * 8)
                    indexStart += 4
                Next

                For index = 0 To tempController.Doors - 1
                    arrDoors(index) += CInt(arrData(intDos + indexStart)) << (intDos * 8)
                    indexStart += 4
                Next

                For index = 0 To tempController.FI - 1
                    arrFI(index) += CInt(arrData(intDos + indexStart)) << (intDos * 8)
                    indexStart += 4
                Next

                For index = 0 To tempController.FO - 1
                    arrFO(index) += CInt(arrData(intDos + indexStart)) << (intDos * 8)
                    indexStart += 4
                Next

                intDos += 1
            Loop Until intDos = 4

            ' The controller is added to both parallel lists with an online time of Now, so its
            ' earlier events do not change statuses.
            Me.gdtControlers.Rows.Add(rowControler)
            Me.listControlers.Add(rowControler.Item("RedBr"))
            Me.listControlersOnlineTime.Add(Now)

            ' Child rows get names such as "R1 - " plus the controller's Serial, their numbers
            ' 1..n on the controller, their IDs from the message, and fixed default settings.
            If tempController.Readers > 0 Then
                For intDos = 1 To tempController.Readers
                    Dim rowReader As DataRow = Me.gdtReaders.NewRow

                    rowReader("Name") = "R" & intDos.ToString & " - " & rowControler("Serial").ToString
                    rowReader("Controller") = rowControler("RedBr")
                    rowReader("Reader") = intDos
                    rowReader("Door") = intDos
                    rowReader("EntryMode") = 1
                    rowReader("RedBr") = arrReader(intDos - 1)
                    rowReader("Serial") = 111111111
                    rowReader("FATZ") = 0
                    rowReader("BypassAPB") = False
                    rowReader("WType") = 1
                    rowReader("Type") = 1
                    rowReader("BuzzerLevel") = 5
                    rowReader("SendWrongFinger") = False
                    rowReader("WrongFingerID") = "0000000000"
                    rowReader("SendWrongKeycode") = False
                    rowReader("WrongKeycodeID") = "0000000000"
                    rowReader("ASendWiegand") = False
                    rowReader("BSendWiegand") = False
                    rowReader("AID") = "0000000000"
                    rowReader("BID") = "0000000000"
                    rowReader("SecurityLevel") = 81
                    rowReader("APBResetTime") = Microsoft.VisualBasic.DateSerial(2010, 1, 1)
                    rowReader("AccessByTZ") = False
                    rowReader("AccessDeniedAllowed") = 0
                    rowReader("DeniedBlockTime") = 0
                    rowReader("FAByTZ") = True
                    rowReader("Sensitivity") = 7
                    rowReader("BackLight") = 50
                    rowReader("UsersRequired") = 1
                    Me.gdtReaders.Rows.Add(rowReader)
                    Me.gdtReaders.AcceptChanges()
                Next
            End If


            If tempController.Doors > 0 Then
                For intDos = 1 To tempController.Doors
                    Dim rowDoors As DataRow = Me.gdtDoors.NewRow

                    rowDoors("Name") = "D" & intDos.ToString & " - " & rowControler("Serial").ToString
                    rowDoors("Controller") = rowControler("RedBr")
                    rowDoors("Door") = intDos
                    rowDoors("RedBr") = arrDoors(intDos - 1)
                    rowDoors("Type") = 0
                    rowDoors("LockTime") = 3
                    rowDoors("FreeOut") = 0
                    rowDoors("AjarFO") = 0
                    rowDoors("AlarmFO") = 0
                    rowDoors("AjarTime") = 15
                    rowDoors("AlarmTime") = 2
                    rowDoors("SensorNC") = True
                    rowDoors("ForcedFO") = 0
                    rowDoors("EnableSensor") = True
                    rowDoors("Enable") = True
                    rowDoors("FATZ") = 0
                    rowDoors("EnableTZ") = 0
                    rowDoors("DisableByFI") = 0
                    rowDoors("PBNC") = False
                    rowDoors("PBFO") = 0
                    rowDoors("PBEnableByTZ") = 1
                    rowDoors("PBEnable") = True
                    rowDoors("PBEnabledByTZ") = False
                    rowDoors("DREnabledByTZ") = False
                    rowDoors("ResetAlarmOutByDS") = False
                    Me.gdtDoors.Rows.Add(rowDoors)
                    Me.gdtDoors.AcceptChanges()
                Next
            End If

            If tempController.FI > 0 Then
                For intDos = 1 To tempController.FI
                    Dim rowFI As DataRow = Me.gdtFI.NewRow

                    rowFI("Name") = "I" & intDos.ToString & " - " & rowControler("Serial").ToString
                    rowFI("Controller") = rowControler("RedBr")
                    rowFI("FI") = intDos
                    rowFI("RedBr") = arrFI(intDos - 1)
                    rowFI("NC") = False
                    rowFI("FO") = intDos
                    rowFI("EnabledByTZ") = 0
                    rowFI("Enable") = True
                    rowFI("Door") = 0
                    rowFI("Fire") = False
                    rowFI("EnabledByTZYN") = False
                    rowFI("Delay") = 0

                    Me.gdtFI.Rows.Add(rowFI)
                    Me.gdtFI.AcceptChanges()
                Next
            End If

            If tempController.FO > 0 Then
                For intDos = 1 To tempController.FO
                    Dim rowFO As DataRow = Me.gdtFO.NewRow

                    rowFO("Name") = "O" & intDos.ToString & " - " & rowControler("Serial").ToString
                    rowFO("Controller") = rowControler("RedBr")
                    rowFO("FO") = intDos
                    rowFO("RedBr") = arrFO(intDos - 1)
                    rowFO("Vreme") = 3
                    rowFO("FATZ") = 0
                    rowFO("Enable") = True
                    rowFO("FollowDS") = 0
                    rowFO("FollowDR") = 0
                    Me.gdtFO.Rows.Add(rowFO)
                    Me.gdtFO.AcceptChanges()
                Next
            End If

            ' ConfigurationChanged is raised once for the controller, after all its child rows
            ' exist.
            RaiseEvent ConfigurationChanged(Me, New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Kontroler, change:=enumBrisiEditAdd.Add,
                                                                                 redBr:=rowControler.Item("RedBr")))
        Catch ex As Exception
            Debug.Print(Date.Now.TimeOfDay.ToString & " modFunkciiClient/subEWS_ADD-Exception" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The row size is a 16-bit value in bytes 6 and 7, and the serialized row starts at 8. The
    ''' incoming row must match a stored controller whose portal exists.
    ''' fnHasChangesInDATAROW_GetChanges decides whether anything more happens. A DBNull Name ends
    ''' the method without raising ConfigurationChanged.
    ''' </summary>
    Private Sub subEWS_CHANGE(ByRef arrData() As Byte)
        Try
            Dim intRowSize As Integer = arrData(6) + (CInt(arrData(7)) << 8)

            Dim arrDataTemp(intRowSize - 1) As Byte
            Array.ConstrainedCopy(arrData, 8, arrDataTemp, 0, intRowSize)

            Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(arrDataTemp, Me.gdtControlers)

            If IsNothing(dataOsnovna) Then
                Exit Sub
            End If
            Dim rowControlerBefore As DataRow = Me.gdtControlers.Rows.Find(CInt(dataOsnovna("RedBr")))

            If IsNothing(rowControlerBefore) Then
                Exit Sub
            End If
            gintPortal = rowControlerBefore("Portal")
            Dim rowPortal As DataRow = Me.gdtPortals.Rows.Find(gintPortal)
            If rowPortal Is Nothing Then
                Exit Sub
            End If
            If Not fnHasChangesInDATAROW_GetChanges(rowControlerBefore, dataOsnovna) Then
                Exit Sub 'Nema sto da se menuva, pa go izbegnuvame nepotrebniot update
            End If

            ' Only this row's changes are accepted here; subObrabotiControler accepts the whole
            ' table afterwards.
            rowControlerBefore.AcceptChanges()
            If IsDBNull(dataOsnovna("Name")) Then
                Exit Sub 'Znaci imalo samo sostojbi, a ne nastani za kontrolerot i ne morame da gi updatene funkciite
            End If

            RaiseEvent ConfigurationChanged(sender:=Me, e:=New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Kontroler, change:=enumBrisiEditAdd.Edit,
                                                                      redBr:=rowControlerBefore("RedBr")))

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " modFunkciiClient/subEWS_CHANGE-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the controller's reader, door, FI and FO rows, then the controller row.
    ''' AcceptChanges on each table removes the deleted rows from it. ConfigurationChanged is raised
    ''' even if the controller row was not found.
    ''' </summary>
    Private Sub subDeleteEWS(ByVal intControllerX As Integer)
        Try
            Dim strFilter As String = "Controller = " & intControllerX.ToString

            Dim rowReader As DataRow
            For Each rowReader In gdtReaders.Select(strFilter)
                rowReader.Delete()
            Next
            gdtReaders.AcceptChanges()

            Dim rowDoor As DataRow
            For Each rowDoor In gdtDoors.Select(strFilter)
                rowDoor.Delete()
            Next
            gdtDoors.AcceptChanges()

            Dim rowFI As DataRow
            For Each rowFI In gdtFI.Select(strFilter)
                rowFI.Delete()
            Next
            gdtFI.AcceptChanges()

            Dim rowFO As DataRow
            For Each rowFO In gdtFO.Select(strFilter)
                rowFO.Delete()
            Next
            gdtFO.AcceptChanges()
            Dim rowController As DataRow = gdtControlers.Rows.Find(intControllerX)

            If rowController IsNot Nothing Then
                rowController.Delete()
                Me.gdtControlers.AcceptChanges()
            End If
            RaiseEvent ConfigurationChanged(Me, New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Kontroler, change:=enumBrisiEditAdd.Delete,
                                                                                                  redBr:=intControllerX))

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subDeleteEWS-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only edit is handled: the same row-size and offset-8 layout as a controller edit, with a
    ''' DBNull Name ending the method without raising ConfigurationChanged. A door not in gdtDoors,
    ''' or an edit that fnHasChangesInDATAROW_GetChanges reports as unchanged, is ignored.
    ''' </summary>
    Private Sub subObrabotiDoor()
        Try
            Select Case arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtDoors)
                    If IsNothing(dataOsnovna) Then
                        Exit Sub
                    End If

                    Dim rowDoorBefore As DataRow = Me.gdtDoors.Rows.Find(CInt(dataOsnovna("RedBr")))

                    If IsNothing(rowDoorBefore) Then
                        Exit Sub
                    End If
                    If Not fnHasChangesInDATAROW_GetChanges(rowDoorBefore, dataOsnovna) Then
                        Exit Sub
                    End If

                    Me.gdtDoors.AcceptChanges()
                    If IsDBNull(dataOsnovna("Name")) Then
                        Exit Sub 'Znaci imalo samo sostojbi, a ne nastani za vrata i ne morame da gi updatene funkciite
                    End If

                    RaiseEvent ConfigurationChanged(sender:=Me, e:=New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Vrata, change:=enumBrisiEditAdd.Edit,
                                                                      redBr:=dataOsnovna("RedBr")))

            End Select
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiDoor-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles reader edits with the same steps and layout as door edits, against gdtReaders.
    ''' </summary>
    Private Sub subObrabotiReader()
        Try
            Select Case Me.arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtReaders)
                    If IsNothing(dataOsnovna) Then
                        Exit Sub
                    End If

                    Dim rowReaderBefore As DataRow = Me.gdtReaders.Rows.Find(CInt(dataOsnovna("RedBr")))
                    If IsNothing(rowReaderBefore) Then
                        Exit Sub
                    End If
                    If Not fnHasChangesInDATAROW_GetChanges(rowReaderBefore, dataOsnovna) Then
                        Exit Sub
                    End If

                    Me.gdtReaders.AcceptChanges()
                    If IsDBNull(dataOsnovna("Name")) Then
                        Exit Sub 'Znaci imalo samo sostojbi, a ne nastani za readerot i ne morame da gi updatene funkciite
                    End If

                    RaiseEvent ConfigurationChanged(sender:=Me, e:=New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Reader, change:=enumBrisiEditAdd.Edit,
                                                                      redBr:=dataOsnovna("RedBr")))
            End Select
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiReader-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles FI edits with the same steps and layout as door edits, against gdtFI.
    ''' </summary>
    Private Sub subObrabotiInput()
        Try
            Select Case arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtFI)
                    If IsNothing(dataOsnovna) Then
                        Exit Sub
                    End If

                    Dim rowFIBefore As DataRow = Me.gdtFI.Rows.Find(CInt(dataOsnovna("RedBr")))
                    If IsNothing(rowFIBefore) Then
                        Exit Sub
                    End If
                    If Not fnHasChangesInDATAROW_GetChanges(rowFIBefore, dataOsnovna) Then
                        Exit Sub
                    End If

                    Me.gdtFI.AcceptChanges()
                    If IsDBNull(dataOsnovna("Name")) Then
                        Exit Sub 'Znaci imalo samo sostojbi, a ne nastani za readerot i ne morame da gi updatene funkciite
                    End If

                    RaiseEvent ConfigurationChanged(sender:=Me, e:=New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Input, change:=enumBrisiEditAdd.Edit,
                                                                      redBr:=dataOsnovna("RedBr")))

            End Select
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiInput-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles FO edits with the same steps and layout as door edits, against gdtFO.
    ''' </summary>
    Private Sub subObrabotiOutput()
        Try
            Select Case arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtFO)
                    If IsNothing(dataOsnovna) Then
                        Exit Sub
                    End If

                    Dim rowFoBefore As DataRow = Me.gdtFO.Rows.Find(CInt(dataOsnovna("RedBr")))
                    If IsNothing(rowFoBefore) Then
                        Exit Sub
                    End If
                    If Not fnHasChangesInDATAROW_GetChanges(rowFoBefore, dataOsnovna) Then
                        Exit Sub
                    End If

                    Me.gdtFO.AcceptChanges()
                    If IsDBNull(dataOsnovna("Name")) Then
                        Exit Sub 'Znaci imalo samo sostojbi, a ne nastani za readerot i ne morame da gi updatene funkciite
                    End If

                    RaiseEvent ConfigurationChanged(sender:=Me, e:=New ConfigurationChangedArgs(tip:=enumTipNaPodatok.Output, change:=enumBrisiEditAdd.Edit,
                                                                      redBr:=dataOsnovna("RedBr")))

            End Select
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiOutput-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Add inserts the decoded row. Edit copies only Name onto the stored row. Delete takes a
    ''' 4-byte ID at offset 6. No configuration event is raised, and AcceptChanges at the end
    ''' commits whichever branch ran.
    ''' </summary>
    Private Sub subObrabotiDepartment()
        Try
            Select Case arrEventFromServer(1)
                Case enumBrisiEditAdd.Add

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtDepartments)

                    If Not IsNothing(dataOsnovna) Then
                        gdtDepartments.Rows.Add(dataOsnovna)
                    End If

                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)
                    Dim dataOsnovna As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtDepartments)

                    If Not IsNothing(dataOsnovna) Then
                        Dim rowDepartment As DataRow = Me.gdtDepartments.Rows.Find(CType(dataOsnovna("RedBr"), Integer))
                        If Not IsNothing(rowDepartment) Then
                            rowDepartment("Name") = dataOsnovna("Name")
                        End If
                    End If
                Case enumBrisiEditAdd.Delete
                    Dim intTemp As Integer = 0

                    Dim index As Integer = 0
                    Do
                        ' Builds a little-endian Int32 one byte at a time. For example, bytes
                        ' 0x2C, 0x01, 0, 0 give 300.
                        intTemp += CInt(arrEventFromServer(index + 6)) << (index * 8)
                        index += 1
                    Loop Until index = 4

                    Dim rowDepartment As DataRow = Me.gdtDepartments.Rows.Find(intTemp)

                    If Not IsNothing(rowDepartment) Then
                        rowDepartment.Delete()
                    End If
            End Select
            Me.gdtDepartments.AcceptChanges()
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiDepartment-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edit passes the stored and incoming rows to fnHasChangesInDATAROW_GetChanges and ignores its
    ''' result. Delete takes a little-endian Int32 ID at offset 6. Because gdtOperators holds only
    ''' this login's row, only that operator can be found.
    ''' </summary>
    Private Sub subObrabotiOperator()
        Try
            Select Case Me.arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)

                    Dim rowOperator As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtOperators)
                    If Not IsNothing(rowOperator) Then
                        Dim rowBefore As DataRow = gdtOperators.Rows.Find(CInt(rowOperator("RedBr")))
                        If Not IsNothing(rowBefore) Then
                            fnHasChangesInDATAROW_GetChanges(rowBefore, rowOperator)
                        End If
                    End If

                Case enumBrisiEditAdd.Delete
                    Dim intTemp As Integer = 0

                    Dim index As Integer = 0
                    Do
                        intTemp += CInt(arrEventFromServer(index + 6)) << (index * 8)
                        index += 1
                    Loop Until index = 4

                    Dim rowOperator As DataRow = Me.gdtOperators.Rows.Find(intTemp)

                    If Not IsNothing(rowOperator) Then
                        rowOperator.Delete()
                    End If
            End Select
            Me.gdtOperators.AcceptChanges()
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiOperator-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Edit passes the stored and incoming user rows to fnHasChangesInDATAROW_GetChanges. Add
    ''' inserts the decoded row. Delete uses an Int32 ID at offset 6. No configuration event is
    ''' raised for users.
    ''' </summary>
    Private Sub subObrabotiUser()
        Try
            Select Case Me.arrEventFromServer(1)
                Case enumBrisiEditAdd.Edit

                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)

                    Dim rowUserIncoming As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtUsers)
                    If Not IsNothing(rowUserIncoming) Then
                        Dim rowUserMemory As DataRow = Me.gdtUsers.Rows.Find(CInt(rowUserIncoming("RedBr")))

                        If Not IsNothing(rowUserMemory) Then
                            fnHasChangesInDATAROW_GetChanges(rowUserMemory, rowUserIncoming)
                        End If
                    End If

                Case enumBrisiEditAdd.Add
                    inDataRowSize = arrEventFromServer(6) + (CInt(arrEventFromServer(7)) << 8)
                    Dim tempData(inDataRowSize - 1) As Byte

                    Array.ConstrainedCopy(arrEventFromServer, 8, tempData, 0, inDataRowSize)

                    Dim rowUser As DataRow = fnDeSerializeAndDeCompressDATAROW(tempData, Me.gdtUsers)
                    If Not IsNothing(rowUser) Then
                        Me.gdtUsers.Rows.Add(rowUser)
                    End If

                Case enumBrisiEditAdd.Delete

                    Dim intTemp As Integer = BitConverter.ToInt32(arrEventFromServer, 6)

                    Dim rowUser As DataRow = Me.gdtUsers.Rows.Find(intTemp)

                    If Not IsNothing(rowUser) Then
                        rowUser.Delete()
                    End If
            End Select
            Me.gdtUsers.AcceptChanges()
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiUser-Exception:" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Snapshot layout: an Int32 portal count at offset 2, then 5-byte portal records (Int32 ID and
    ''' status byte). Next come an Int32 controller count and 5-byte controller records. Then an
    ''' Int32 door count and 7-byte door records (ID, door, lock and alarm bytes). FI and FO follow,
    ''' each as a count and 5-byte records. Each later offset adds the sizes of all sections before
    ''' it.
    ''' </summary>
    Private Sub subObrabotiPortalsControllersStatus(ByVal arrData() As Byte)
        Try
            Dim intPortalsCount As Integer = 0
            Dim intControllersCount As Integer = 0
            Dim intPortal As Integer = 0
            Dim intController As Integer = 0
            Dim intIndex As Integer = 0
            intPortalsCount = BitConverter.ToInt32(arrData, 2)
            If intPortalsCount > 0 Then
                Do While intPortalsCount > 0 'Prakjam portali Online / Offline
                    ' Portal records are read from last to first. With 2 portals the records are
                    ' at offsets 11 and 6, and the status byte is 4 past each.
                    intIndex = intPortalsCount * 5 + 1
                    intPortal = BitConverter.ToInt32(arrData, intIndex)
                    If Not glistHidePortals.Contains(intPortal) Then
                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Portal, intPortal, enumStatusiNaController.Online, arrData(intIndex + 4)))
                    End If
                    intPortalsCount -= 1
                Loop

                intPortalsCount = BitConverter.ToInt32(arrData, 2)
                ' The controller count comes right after the portal records. For example, with 2
                ' portals it is at offset 16 and the controller records start at 20.
                intControllersCount = BitConverter.ToInt32(arrData, intPortalsCount * 5 + 6)

                If intControllersCount > 0 Then
                    Dim intVratiCount As Integer
                    Dim intVrata As Integer
                    Dim intIFCount As Integer
                    Dim intIFIndex As Integer
                    Dim intForCount As Integer
                    Dim intFO As Integer
                    Dim intFOCount As Integer
                    Dim intFOIndex As Integer

                    ' The door count follows the controller records. With P portals and C
                    ' controllers it is at 5P+5C+10, and the 7-byte door records start 4 bytes
                    ' later.
                    intVratiCount = BitConverter.ToInt32(arrData, intPortalsCount * 5 + intControllersCount * 5 + 10)

                    If intVratiCount > 0 Then
                        intVrata = intPortalsCount * 5 + intControllersCount * 5 + 14
                        For index As Integer = 0 To intVratiCount - 1
                            Dim intTempDoor As Integer = BitConverter.ToInt32(arrData, intVrata)
                            Dim rowDoor As DataRow = Me.gdtDoors.Rows.Find(intTempDoor)

                            If Not IsNothing(rowDoor) Then
                                If Not glistHideDoors.Contains(rowDoor("RedBr")) Then
                                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTempDoor, enumStatusiNaVrata.Doorstatus, arrData(intVrata + 4)))
                                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTempDoor, enumStatusiNaVrata.Doorlock, arrData(intVrata + 5)))
                                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTempDoor, enumStatusiNaVrata.Alarm, arrData(intVrata + 6)))
                                    ' The snapshot's raw door, lock and alarm bytes are both
                                    ' raised and stored. A NoChange value among them keeps the
                                    ' stored value.
                                    Call subSetDoorStatus(rowDoor, arrData(intVrata + 4), arrData(intVrata + 5), arrData(intVrata + 6))
                                End If
                            End If
                            intVrata += 7
                        Next

                    End If
                    ' The FI count comes after the door records, at 5P+5C+7D+14, and its 5-byte
                    ' records start 4 bytes later.
                    intIFCount = BitConverter.ToInt32(arrData, intPortalsCount * 5 +
                                                    intControllersCount * 5 +
                                                    intVratiCount * 7 + 14)

                    If intIFCount > 0 Then
                        intIFIndex = intPortalsCount * 5 +
                                     intControllersCount * 5 +
                                     intVratiCount * 7 + 18

                        For Index As Integer = 0 To intIFCount - 1
                            Dim intInput = BitConverter.ToInt32(arrData, intIFIndex)
                            If Not glistHideInputs.Contains(intInput) Then
                                Dim rowInput As DataRow = Me.gdtFI.Rows.Find(intInput)
                                If rowInput IsNot Nothing Then
                                    Dim bytevr As Byte = arrData(intIFIndex + 4)
                                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FI, intInput, enumStatusiNaInputOutput.Input, bytevr))
                                    rowInput("Status") = bytevr
                                End If
                            End If
                            intIFIndex += 5
                        Next
                    End If

                    ' The FO status event is raised for every listed output. The stored Status is
                    ' written only when the row exists and the output is not hidden.
                    intFOCount = BitConverter.ToInt32(arrData, intPortalsCount * 5 +
                                                    intControllersCount * 5 +
                                                    intVratiCount * 7 +
                                                    intIFCount * 5 + 18)
                    If intFOCount > 0 Then
                        intFOIndex = intPortalsCount * 5 +
                                     intControllersCount * 5 +
                                     intVratiCount * 7 +
                                     intIFCount * 5 + 22

                        For Index As Integer = 0 To intFOCount - 1
                            Dim intOutput As Integer = BitConverter.ToInt32(arrData, intFOIndex)
                            Dim bytevr As Byte = arrData(intFOIndex + 4)
                            RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FO, intOutput, enumStatusiNaInputOutput.Output, bytevr))
                            Dim rowOutput As DataRow = Me.gdtFO.Rows.Find(intOutput)
                            If rowOutput IsNot Nothing Then
                                If Not glistHideOutputs.Contains(intOutput) Then
                                    rowOutput("Status") = bytevr
                                End If
                            End If
                            intFOIndex += 5
                        Next
                    End If

                    intForCount = BitConverter.ToInt32(arrData, intPortalsCount * 5 +
                                                               intControllersCount * 5 +
                                                               intVratiCount * 7 +
                                                               intIFCount * 5 +
                                                               intFOCount * 5 + 22)
                    If intForCount > 0 Then
                        intFO = intPortalsCount * 5 +
                                intControllersCount * 5 +
                                intVratiCount * 7 +
                                intIFCount * 5 +
                                intFOCount * 5 + 26

                        For Index As Integer = 0 To intForCount - 1
                            intFO += 5
                        Next
                    End If
                End If

                ' Controller records are read from last to first, at 5P+5C+5 for C down to 1. Each
                ' one resets that controller's online time to Now before its status is raised.
                Do While intControllersCount > 0
                    intIndex = intPortalsCount * 5 + intControllersCount * 5 + 5
                    intController = BitConverter.ToInt32(arrData, intIndex)
                    Dim intIndexController As Integer = listControlers.IndexOf(intController)
                    If intIndexController > -1 AndAlso intIndexController < listControlersOnlineTime.Count Then
                        listControlersOnlineTime(intIndexController) = Now
                    End If
                    Dim rowKontroler As DataRow = Me.gdtControlers.Rows.Find(intController)
                    If Not IsNothing(rowKontroler) Then
                        If Not glistHideControllers.Contains(intController) Then
                            RaiseEvent ChangedDeviceStatus(sender:=Me, e:=New DeviceStatusArgs(tipNaDevice:=enumTipNaUredFrmMapa.Kontroler, indeksNaDevice:=intController, TipNaStatus:=enumStatusiNaController.Online, nastan:=(arrData(intIndex + 4))))
                            If arrData(intIndex + 4) = enumStatusiNaController.Offline Then
                                subSetControllerChildsOffline(intController)
                            End If
                        End If
                    End If
                    intControllersCount -= 1
                Loop
            End If
        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiPortalsControllersStatus-Exception" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Byte 1 selects the command. Code 85 resets every controller's online time to Now and tells
    ''' listeners with a CheckController status. Code 86 tells listeners the same way and then
    ''' reports every visible portal, its controllers and their children offline.
    ''' </summary>
    Private Sub subObrabotiHardwareCommunication()
        Try
            Select Case Me.arrEventFromServer(1)
                Case 85 'Check online controlers
                    For intIndex As Integer = 0 To listControlersOnlineTime.Count - 1
                        listControlersOnlineTime(intIndex) = Now
                    Next
                    RaiseEvent ChangedDeviceStatus(sender:=Me, e:=New DeviceStatusArgs(tipNaDevice:=enumTipNaUredFrmMapa.CheckController, indeksNaDevice:=0, TipNaStatus:=0, nastan:=Me.arrEventFromServer(1)))
                Case 86 ' Offline each device
                    RaiseEvent ChangedDeviceStatus(sender:=Me, e:=New DeviceStatusArgs(tipNaDevice:=enumTipNaUredFrmMapa.CheckController, indeksNaDevice:=0, TipNaStatus:=0, nastan:=Me.arrEventFromServer(1)))

                    For Each rowPortal As DataRow In Me.gdtPortals.Rows
                        Dim intPortal As Integer = rowPortal("RedBr")

                        If Not glistHidePortals.Contains(intPortal) Then
                            RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Portal, intPortal, enumStatusiNaController.Online, 33))
                            Dim rowsControllers() As DataRow = Me.gdtControlers.Select("Portal = " & intPortal.ToString)
                            For Each rowx As DataRow In rowsControllers
                                RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Kontroler, CType(rowx("RedBr"), Integer), enumStatusiNaController.Online, enumStatusiNaController.Offline))
                                subSetControllerChildsOffline(CType(rowx("RedBr"), Integer))
                            Next
                        End If
                    Next
            End Select

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subObrabotiHardwareCommunication-Exception" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reports every visible portal offline (value 33), then each of its controllers and their
    ''' children. Stored rows are not changed. Errors, such as a table still Nothing after a failed
    ''' Connect, are swallowed.
    ''' </summary>
    Private Sub subSetAllOffline()
        Try
            For Each rowPortal As DataRow In Me.gdtPortals.Rows
                Dim intPortal As Integer = rowPortal("RedBr")
                If Not glistHidePortals.Contains(intPortal) Then
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Portal, intPortal, enumStatusiNaController.Online, 33))
                    Dim rowsControllers() As DataRow = Me.gdtControlers.Select("Portal = " & intPortal.ToString)
                    For Each rowx As DataRow In rowsControllers
                        RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Kontroler, CType(rowx("RedBr"), Integer), enumStatusiNaController.Online, enumStatusiNaController.Offline))
                        subSetControllerChildsOffline(CType(rowx("RedBr"), Integer))
                    Next
                End If
            Next
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Raises value 0 for each door's status, alarm and lock, and for each FI and FO of the
    ''' controller, skipping hidden IDs. Stored rows are not changed, and readers are not included.
    ''' </summary>
    Private Sub subSetControllerChildsOffline(ByVal intController As Integer)
        Try
            Dim intTemp As Integer
            Dim strFilter As String = "Controller = " & intController.ToString

            For Each rowZapis As DataRow In gdtDoors.Select(strFilter)
                intTemp = rowZapis("RedBr")
                If Not glistHideDoors.Contains(intTemp) Then
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTemp, enumStatusiNaVrata.Doorstatus, 0))
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTemp, enumStatusiNaVrata.Alarm, 0))
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.Door, intTemp, enumStatusiNaVrata.Doorlock, 0))
                End If
            Next

            For Each rowzapis As DataRow In gdtFI.Select(strFilter)
                intTemp = rowzapis("RedBr")
                If Not glistHideInputs.Contains(intTemp) Then
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FI, intTemp, enumStatusiNaInputOutput.Input, 0))
                End If
            Next

            For Each rowZapis As DataRow In gdtFO.Select(strFilter)
                intTemp = rowZapis("RedBr")
                If Not glistHideOutputs.Contains(intTemp) Then
                    RaiseEvent ChangedDeviceStatus(Me, New DeviceStatusArgs(enumTipNaUredFrmMapa.FO, intTemp, enumStatusiNaInputOutput.Output, 0))
                End If
            Next

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/subSetControllerChildsOffline-Exception" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A NoChange status (door 3, lock or alarm 4) keeps the stored value; any other value is
    ''' written.
    ''' </summary>
    Private Sub subSetDoorStatus(ByVal rowDoor As DataRow, ByVal dstatus As Byte, ByVal lstatus As Byte, ByVal astatus As Byte)
        Try
            If dstatus = enumDoorStatuses.NoChange Then
                dstatus = rowDoor("DoorStatus")
            Else
                rowDoor("DoorStatus") = dstatus
            End If
            If lstatus = enumDoorLockStatuses.NoChange Then
                lstatus = rowDoor("LockStatus")
            Else
                rowDoor("LockStatus") = lstatus
            End If
            If astatus = enumDoorAlarmStatuses.NoChange Then
                astatus = rowDoor("Alarm")
            Else
                rowDoor("Alarm") = astatus
            End If

        Catch ex As Exception
            Debug.Print(Now.TimeOfDay.ToString & " frmKomunikacija/fnSetDoorStatus-Exception:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the server for the controllers' online status. The answer comes back later as ordinary
    ''' event-channel messages. Returns True even when fnSendCommandToServer could not send.
    ''' </summary>
    Public Function RefreshDevicesStatus() As Boolean
        Try
            SyncLock gobjMessageForServerLock
                glistMessageForServer.Clear()
                glistMessageForServer.Add(enumPocetniChar.WebEventPort)
                glistMessageForServer.Add(enumPorakaKlientaZaEvento.ComntrollerOnlineStatus)
                fnSendCommandToServer()
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Result codes: 1 means the item is in this operator's no-control list, 2 means no such door
    ''' or FO row exists, 5 means an item type other than door or FO, 0 means the send failed, 3
    ''' means the command was sent, and 4 means an exception occurred. A result of 3 only means it
    ''' was written, not that the device acted on it.
    ''' </summary>
    Public Function SendCommand(ByVal ItemType As Byte, ByVal ItemID As Integer, ByVal Command As Byte) As Integer
        Try
            Select Case ItemType
                Case enumTipNaUredFrmMapa.Door
                    If glistNoControlDoors.Contains(ItemID) Then
                        Return 1
                    Else
                        If gdtDoors.Rows.Find(ItemID) Is Nothing Then
                            Return 2
                        End If
                    End If
                Case enumTipNaUredFrmMapa.FO
                    If glistNoControlOutputs.Contains(ItemID) Then
                        Return 1
                    Else
                        If gdtFO.Rows.Find(ItemID) Is Nothing Then
                            Return 2
                        End If
                    End If
                Case Else
                    Return 5
            End Select

            ' The message is the item type byte, the command byte and the Int32 ID. Returning from
            ' inside the SyncLock still releases the lock.
            SyncLock gobjMessageForServerLock
                glistMessageForServer.Clear()
                glistMessageForServer.Add(ItemType)
                glistMessageForServer.Add(Command)

                glistMessageForServer.AddRange(BitConverter.GetBytes(ItemID))
                If Not fnSendCommandToServer() Then
                    Return 0
                End If
            End SyncLock
            Return 3
        Catch ex As Exception
            Return 4
        End Try
    End Function
#End Region

#Region " Clean Memory "
    Private disposedValue As Boolean        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If Not IsNothing(gdtControlers) Then
                    gdtControlers.Dispose()
                End If
                If Not IsNothing(gdtDepartments) Then
                    gdtDepartments.Dispose()
                End If
                If Not IsNothing(gdtDoors) Then
                    gdtDoors.Dispose()
                End If
                If Not IsNothing(gdtFI) Then
                    gdtFI.Dispose()
                End If
                If Not IsNothing(gdtFO) Then
                    gdtFO.Dispose()
                End If
                If Not IsNothing(gdtOperators) Then
                    gdtOperators.Dispose()
                End If
                If Not IsNothing(gdtPortals) Then
                    gdtPortals.Dispose()
                End If
                If Not IsNothing(gdtReaders) Then
                    gdtReaders.Dispose()
                End If
                If Not IsNothing(gdtUsers) Then
                    gdtUsers.Dispose()
                End If
                tmrEvents.Dispose()
                RemoveHandler Application.ApplicationExit, AddressOf OnApplicationExit

                If Not IsNothing(tcpclientEvents) Then
                    tcpclientEvents.Close()
                End If
                If Not IsNothing(tcpClientLargeData) Then
                    tcpClientLargeData.Close()
                End If
            End If
        End If
        ' Set even when disposing is False, so any later call does nothing.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

#End Region

End Class

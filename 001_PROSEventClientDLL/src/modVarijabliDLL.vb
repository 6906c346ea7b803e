''' <summary>
''' Kodovi na protokolot i statusite sto gi koristi PROSEventClient. Public, za da gi deli i
''' zamenata na serverot.
''' </summary>
Public Module modVarijabliDLL

    ''' <summary>
    ''' Connect returns one of these; the demo treats 0 as success.
    ''' </summary>
    Public Enum enumConnectionStatuses
        ConnectionOK = 0
        NotConnected = 1
        OpeningEventChannel = 2
        EventChannelOpened = 3
        FailedToOpenEventChannel = 4
        FailedToConnect = 5
        EventChannelAuthenticated = 6
        AuthenticationFailed = 7
        AuthenticationError = 8
        NoResponseFromServer = 9
        InvalidResponseFromServer = 10
        ReceivedErrorFromServer = 11
        IncorrectOwnerID = 12
        IncorrectClientApp = 13
        UnknownErrorFromServer = 14
        OpeningLargeDataChannel = 15
        LargeDataChannelOpened = 16
        FailedToOpenLargeDataChannel = 17
        FailedConnectionLargeData = 18
        LoadingDatatables = 19
        LoadDatatableFailed = 20
        ServerInOffline = 21
    End Enum

    ''' <summary>
    ''' Poraka and KrajnaPoraka open and close every frame; the others are the first byte of a
    ''' client message, and differ from 3 and 6, which SendCommand sends first.
    ''' </summary>
    Public Enum enumPocetniChar As Byte
        Poraka = 2
        KrajnaPoraka = 4
        kontrola = 20
        Baraj = 21
        WebEventPort = 22
    End Enum

    Public Enum enumPorakaOdEvvavio As Byte
        daliSte = 1
        Odjava = 2
    End Enum

    Public Enum enumPorakaOdServer As Byte
        PozdravnaPoraka = 1
        GreskaVoKomunikacija = 2
        GreskaBadPasswordUsername = 3
        OwnerIDdozvoli = 4
        GreskaBadClientApp = 5
    End Enum

    Public Enum enumServerZaPodatoci As Byte
        VcitajPodatoci = 1
    End Enum

    ''' <summary>
    ''' Each member is the code that requests the table; the server answers code i with type i.
    ''' </summary>
    Public Enum enumTipNaTabela As Byte
        Portali = 2
        Controleri = 3
        Vrati = 4
        Readeri = 5
        FI = 6
        FO = 8
        Oddeluvanja = 9
        Operatori = 11
        Useri = 17
    End Enum

    ''' <summary>
    ''' Byte 0 of a message on the event channel; Beacon and GreskaServerOffline are byte 1 under
    ''' GlobalTypeCode.
    ''' </summary>
    Public Enum enumServerZaKlientOdTipInfo As Byte
        GlobalTypeCode = 1
        HardwareEvents = 2
        Portali = 3
        Controleri = 4
        Vrati = 5
        Readeri = 6
        FI = 7
        FO = 8
        Useri = 9
        Oddelenija = 10
        Operatori = 11
        HardwareCommands = 12

        Beacon = 1
        GreskaServerOffline = 2
    End Enum

    Public Enum enumPorakaKlientaZaEvento As Byte
        ComntrollerOnlineStatus = 1
    End Enum

    ''' <summary>
    ''' SendCommand takes 3 for a door and 6 for an output.
    ''' </summary>
    Public Enum enumTipNaUredFrmMapa As Byte
        Portal = 1
        Kontroler = 2
        Door = 3
        Reader = 4
        FI = 5
        FO = 6
        CheckController = 7
    End Enum

    Public Enum enumTipNaPodatok As Byte
        Portal = 1
        Kontroler = 2
        Vrata = 3
        Reader = 4
        Input = 5
        Output = 6
    End Enum

    Public Enum enumBrisiEditAdd As Byte
        Add = 1
        Edit = 2
        Delete = 3
    End Enum

    Public Enum enumStatusiNaVrata As Byte
        Doorstatus = 1
        Doorlock = 2
        Alarm = 3
    End Enum

    ''' <summary>
    ''' 0 is "not configured"; NoChange keeps the stored value in subSetDoorStatus.
    ''' </summary>
    Public Enum enumDoorStatuses As Byte
        DoorClosed = 1
        DoorOpened = 2
        NoChange = 3
    End Enum

    Public Enum enumDoorLockStatuses As Byte
        NotLocked = 1
        LockedByApp = 2
        Unlock = 3
        NoChange = 4
    End Enum

    Public Enum enumDoorAlarmStatuses As Byte
        NoAlarm = 1
        Deny = 2
        ExternAlarm = 3
        NoChange = 4
        ForceAlarm = 5
    End Enum

    Public Enum enumStatusiNaController As Byte
        Online = 30
        Offline = 31
    End Enum

    ''' <summary>
    ''' Input and Output are the item kinds; inputs are 1 on and 2 off, and 0 is "not configured".
    ''' </summary>
    Public Enum enumStatusiNaInputOutput As Byte
        Input = 1
        Output = 2

        FOON = 1
        FOOFF = 2
        FOOCT = 3
        FIFaultOn = 3
        FIFaultOff = 4
    End Enum

    Public Enum PCode
        EWS = 1
    End Enum

    Public Structure stControllerType
        Dim RedBr As Integer
        Dim Name As String
        Dim Readers As Integer
        Dim Doors As Integer
        Dim FI As Integer
        Dim FO As Integer
        Dim PCode As PCode
        Dim Ratio As List(Of String)
        Dim RatioVal As List(Of Integer)
        Dim TZ As Integer
        Dim Holidays As Integer
    End Structure

    ''' <summary>
    ''' The 16-byte key that wraps the login request and its reply.
    ''' </summary>
    Public CardNumber() As Byte = {&H50, &H52, &H4F, &H53, &H13, &H37, &HA5, &H5A, &H0F, &HF0, &H3C, &HC3, &H69, &H96, &H11, &HEE}

End Module

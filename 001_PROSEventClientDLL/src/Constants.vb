''' <summary>
''' The numbers that PROSEventClient raises, under the names its users read. Each value is taken
''' from the internal enum that the client raises it from.
''' </summary>
Public Class Constants

    ''' <summary>
    ''' Each member keeps the number of its enumConnectionStatuses counterpart (Connected 0 through
    ''' ServerInOffline 21), so a raised value compares equally against either enum.
    ''' </summary>
    Public Enum ConnectionStates
        Connected = enumConnectionStatuses.ConnectionOK
        NotConnected = enumConnectionStatuses.NotConnected
        OpeningEventChannel = enumConnectionStatuses.OpeningEventChannel
        EventChannelOpened = enumConnectionStatuses.EventChannelOpened
        FailedToOpenEventChannel = enumConnectionStatuses.FailedToOpenEventChannel
        FailedToConnect = enumConnectionStatuses.FailedToConnect
        EventChannelAuthenticated = enumConnectionStatuses.EventChannelAuthenticated
        AuthenticationFailed = enumConnectionStatuses.AuthenticationFailed
        AuthenticationError = enumConnectionStatuses.AuthenticationError
        NoResponseFromServer = enumConnectionStatuses.NoResponseFromServer
        InvalidResponseFromServer = enumConnectionStatuses.InvalidResponseFromServer
        ReceivedErrorFromServer = enumConnectionStatuses.ReceivedErrorFromServer
        IncorrectOwnerID = enumConnectionStatuses.IncorrectOwnerID
        IncorrectClientApp = enumConnectionStatuses.IncorrectClientApp
        UnknownErrorFromServer = enumConnectionStatuses.UnknownErrorFromServer
        OpeningLargeDataChannel = enumConnectionStatuses.OpeningLargeDataChannel
        LargeDataChannelOpened = enumConnectionStatuses.LargeDataChannelOpened
        FailedToOpenLargeDataChannel = enumConnectionStatuses.FailedToOpenLargeDataChannel
        FailedConnectionLargeData = enumConnectionStatuses.FailedConnectionLargeData
        LoadingDatatables = enumConnectionStatuses.LoadingDatatables
        LoadDatatableFailed = enumConnectionStatuses.LoadDatatableFailed
        ServerInOffline = enumConnectionStatuses.ServerInOffline
    End Enum

    ''' <summary>
    ''' The event codes that the client's handlers tell apart. 180 is the fire fault that the
    ''' client raises for event 205.
    ''' </summary>
    Public Enum HardwareEvents
        ControllerAdded = 1
        ControllerDeleted = 2
        UserLogIn = 3
        UserLogOut = 4
        CardEntered = 5
        UserButton = 30
        ''' <summary>
        ''' The door codes drive the stored door state on the server: 128 to 131 mark the door open
        ''' and 133 closed. A door Release command becomes 138 DoorUnlocked, then 137 DoorLocked
        ''' after the door's LockTime.
        ''' </summary>
        DoorOpened = 128
        DoorOpenDelayed = 129
        DoorOpenTooLong = 130
        DoorForced = 131
        DoorLockedByApp = 132
        DoorClosed = 133
        InputON = 134
        InputOFF = 135
        DoorBlocked = 136
        DoorLocked = 137
        DoorUnlocked = 138
        OutputON = 139
        OutputOFF = 140
        OutputActivated = 141
        OutputDisabled = 142
        OutputEnabled = 143
        FireFault = 180
    End Enum

    ''' <summary>
    ''' DeviceStatusArgs.DeviceType carries these values, 1 to 7.
    ''' </summary>
    Public Enum DeviceTypes
        DeviceTypePortal = enumTipNaUredFrmMapa.Portal
        DeviceTypeController = enumTipNaUredFrmMapa.Kontroler
        DeviceTypeDoor = enumTipNaUredFrmMapa.Door
        DeviceTypeReader = enumTipNaUredFrmMapa.Reader
        DeviceTypeInput = enumTipNaUredFrmMapa.FI
        DeviceTypeOutput = enumTipNaUredFrmMapa.FO
        DeviceTypeServer = enumTipNaUredFrmMapa.CheckController
    End Enum

    ''' <summary>
    ''' DeviceStatusArgs.Item carries these values. The Status that comes with Item 1, 2 or 3 is
    ''' read against DoorStates, LockStates or AlarmStates.
    ''' </summary>
    Public Enum ItemTypes
        ItemTypeDoorStatus = enumStatusiNaVrata.Doorstatus
        ItemTypeDoorLockStatus = enumStatusiNaVrata.Doorlock
        ItemTypeDoorAlarmStatus = enumStatusiNaVrata.Alarm
    End Enum

    ''' <summary>
    ''' 0 never comes from an event. Events 128 to 131 store 2 and event 133 stores 1.
    ''' </summary>
    Public Enum DoorStates
        DoorStateNotConfigured = 0
        DoorStateClosed = enumDoorStatuses.DoorClosed
        DoorStateOpen = enumDoorStatuses.DoorOpened
    End Enum

    ''' <summary>
    ''' The server stores 1 (LockStateLocked) after event 137 DoorLocked, 2 after 132 or 136, and 3
    ''' after 138.
    ''' </summary>
    Public Enum LockStates
        LockStateNotConfigured = 0
        LockStateLocked = enumDoorLockStatuses.NotLocked
        LockStateBlocked = enumDoorLockStatuses.LockedByApp
        LockStateUnlocked = enumDoorLockStatuses.Unlock
    End Enum

    ''' <summary>
    ''' The server picks the alarm by bytKod - 129. For event 130, that gives index 1, which is
    ''' ExternAlarm = 3, AlarmStateOpenTooLong. Event 133 resets the alarm to 1.
    ''' </summary>
    Public Enum AlarmStates
        AlarmStateNotConfigured = 0
        AlarmStateNormal = enumDoorAlarmStatuses.NoAlarm
        AlarmStateOpenDelayed = enumDoorAlarmStatuses.Deny
        AlarmStateOpenTooLong = enumDoorAlarmStatuses.ExternAlarm
        AlarmStateDoorForced = enumDoorAlarmStatuses.ForceAlarm
    End Enum

    ''' <summary>
    ''' The server stores bytKod - 133, so event 134 gives 1 and event 135 gives 2. For event 205,
    ''' bit 0 of the reader field gives 3 when set and 4 when clear.
    ''' </summary>
    Public Enum InputStates
        InputStateNotConfigured = 0
        InputStateON = 1
        InputStateOFF = 2
        InputStateFireON = enumStatusiNaInputOutput.FIFaultOn
        InputStateFireOFF = enumStatusiNaInputOutput.FIFaultOff
    End Enum

    ''' <summary>
    ''' Events 139 and 141 store 1, and events 140, 143 and 149 store 2. That means OutputEnabled
    ''' (143) reads as OFF. Event 142 stores 3.
    ''' </summary>
    Public Enum OutputStates
        OutputStateNotConfigured = 0
        OutputStateON = enumStatusiNaInputOutput.FOON
        OutputStateOFF = enumStatusiNaInputOutput.FOOFF
        OutputStateDisabled = enumStatusiNaInputOutput.FOOCT
    End Enum

    ''' <summary>
    ''' These match the status byte the server stores and sends for a portal's online and offline.
    ''' </summary>
    Public Enum PortalStates
        PortalStateConnected = 32
        PortalStateDisconnected = 33
    End Enum

    Public Enum ControllerStates
        ControllerStateConnected = enumStatusiNaController.Online
        ControllerStateDisconnected = enumStatusiNaController.Offline
    End Enum

    ''' <summary>
    ''' The server sends 85 or 86 as the byte after HardwareCommands.
    ''' </summary>
    Public Enum DriverStates
        DriverStateConnected = 85
        DriverStateDisconnected = 86
    End Enum

    ''' <summary>
    ''' ConfigurationChangedArgs.Change carries these values: 1 add, 2 edit, 3 delete.
    ''' </summary>
    Public Enum MeasureTypes
        MeasureTypeAdded = enumBrisiEditAdd.Add
        MeasureTypeChanged = enumBrisiEditAdd.Edit
        MeasureTypeDeleted = enumBrisiEditAdd.Delete
    End Enum

End Class

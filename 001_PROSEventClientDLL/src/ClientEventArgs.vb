''' <summary>
''' A hardware event from the server, with the IDs of the devices, user and card it names.
''' </summary>
Public Class HardwareEventArgs
    Inherits EventArgs

    ReadOnly Property EventTime As Date
    ReadOnly Property EventsLeft As UShort
    ReadOnly Property EventID As Integer
    ReadOnly Property Controller As Integer
    ReadOnly Property User As Integer
    ReadOnly Property Door As Integer
    ReadOnly Property ID As UInteger
    ReadOnly Property Reader As Integer
    ReadOnly Property FI As Integer
    ReadOnly Property FO As Integer
    ReadOnly Property Portal As Integer

    Public Sub New(ByVal eventTime As Date, ByVal eventsLeft As UShort, ByVal eventID As Integer, ByVal controller As Integer, ByVal user As Integer, ByVal door As Integer, ByVal id As UInteger, ByVal reader As Integer, ByVal fi As Integer, ByVal fo As Integer, ByVal portal As Integer)
        Me.EventTime = eventTime
        Me.EventsLeft = eventsLeft
        Me.EventID = eventID
        Me.Controller = controller
        Me.User = user
        Me.Door = door
        Me.ID = id
        Me.Reader = reader
        Me.FI = fi
        Me.FO = fo
        Me.Portal = portal
    End Sub
End Class

''' <summary>
''' A new status of one device: DeviceType is an enumTipNaUredFrmMapa value and Item says which
''' status of it changed.
''' </summary>
Public Class DeviceStatusArgs
    Inherits EventArgs

    ReadOnly Property DeviceType As Byte
    ReadOnly Property DeviceID As Integer
    ReadOnly Property Item As Byte
    ReadOnly Property Status As Integer

    Public Sub New(ByVal tipNaDevice As Byte, ByVal indeksNaDevice As Integer, ByVal TipNaStatus As Byte, ByVal nastan As Integer)
        Me.DeviceType = tipNaDevice
        Me.DeviceID = indeksNaDevice
        Me.Item = TipNaStatus
        Me.Status = nastan
    End Sub
End Class

Public Class ConnectionStateArgs
    Inherits EventArgs

    ReadOnly Property ConnectionState As Integer

    Public Sub New(ByVal connectionState As Integer)
        Me.ConnectionState = connectionState
    End Sub
End Class

''' <summary>
''' A device added, edited or deleted on the server: DeviceType is an enumTipNaPodatok value and
''' Change an enumBrisiEditAdd value.
''' </summary>
Public Class ConfigurationChangedArgs
    Inherits EventArgs

    ReadOnly Property DeviceType As Byte
    ReadOnly Property Change As Byte
    ReadOnly Property ItemID As Integer

    Public Sub New(ByVal tip As Byte, ByVal change As Byte, ByVal redBr As Integer)
        Me.DeviceType = tip
        Me.Change = change
        Me.ItemID = redBr
    End Sub
End Class

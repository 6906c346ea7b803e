''' <summary>
''' A PROSEventClient pointed at a stand-in port, with every event it raises recorded.
''' </summary>
Friend Class Recorder
    Implements IDisposable

    ''' <summary>
    ''' The client is created with the Recorder, and the constructor wires all four events before
    ''' any Connect, so no state raised during connecting is missed.
    ''' </summary>
    ReadOnly Property Client As New PROSEventClient
    Private ReadOnly listStates As New List(Of Integer)
    Private ReadOnly listHardware As New List(Of HardwareEventArgs)
    Private ReadOnly listDevices As New List(Of DeviceStatusArgs)
    Private ReadOnly listChanges As New List(Of ConfigurationChangedArgs)

    Sub New(ByVal intPort As Integer, Optional ByVal strUser As String = "1", Optional ByVal strPassword As String = "1")
        Client.EventPort = intPort
        Client.Username = strUser
        Client.UserPassword = strPassword
        ' Events can be raised on the client's own threads, so every add goes through the locked
        ' Add.
        AddHandler Client.ConnectingStateChange, Sub(s, e) Add(listStates, e.ConnectionState)
        AddHandler Client.HardwareEvent, Sub(s, e) Add(listHardware, e)
        AddHandler Client.ChangedDeviceStatus, Sub(s, e) Add(listDevices, e)
        AddHandler Client.ConfigurationChanged, Sub(s, e) Add(listChanges, e)
    End Sub

    Private Shared Sub Add(Of T)(ByVal list As List(Of T), ByVal item As T)
        SyncLock list
            list.Add(item)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Returns a copy taken under the same lock, so tests can enumerate it while events keep
    ''' arriving.
    ''' </summary>
    Private Shared Function Copy(Of T)(ByVal list As List(Of T)) As T()
        SyncLock list
            Return list.ToArray
        End SyncLock
    End Function

    Function States() As Integer()
        Return Copy(listStates)
    End Function
    Function Hardware() As HardwareEventArgs()
        Return Copy(listHardware)
    End Function
    Function Changes() As ConfigurationChangedArgs()
        Return Copy(listChanges)
    End Function

    ''' <summary>
    ''' Waits for a device status event of the given kind, and returns its Status.
    ''' </summary>
    Function WaitStatus(ByVal intType As Integer, ByVal intID As Integer, ByVal intItem As Integer, Optional ByVal intStatus As Integer = -1) As Integer
        ' Takes the newest matching event, and an intStatus of -1 accepts any status; e.g. waiting
        ' for door 1's lock with Blocked skips earlier Locked events.
        Dim fnFind = Function() Copy(listDevices).LastOrDefault(Function(d) d.DeviceType = intType AndAlso d.DeviceID = intID AndAlso d.Item = intItem AndAlso (intStatus = -1 OrElse d.Status = intStatus))
        Assert.True(StandIn.Wait(Function() fnFind() IsNot Nothing, 10), "no status for device " & intType & "/" & intID & "/" & intItem)
        ' The search is repeated after the wait, so a newer matching event that arrived in between
        ' is the one returned.
        Return fnFind().Status
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        ' Disconnects before disposing so the server sees a logout and the client's threads stop.
        Client.Disconnect()
        Client.Dispose()
    End Sub
End Class

Imports System.Threading
Imports System.Threading.Tasks
Imports PROS_Event_Client_DLL.Constants

''' <summary>
''' PROSEventClient as the demo uses it, against the stand-in server.
''' </summary>
Public Class ClientTests

    ''' <summary>
    ''' Builds a Recorder whose username and password are both strUser and asserts that a blocking
    ''' Connect(True) returns Connected, so every test that uses it starts with the nine tables
    ''' loaded; the caller owns the returned Recorder and disposes it, which disconnects the client.
    ''' </summary>
    Private Shared Function Connected(ByVal server As StandIn, Optional ByVal strUser As String = "1") As Recorder
        Dim rec As New Recorder(server.Port, strUser, strUser)
        Assert.Equal(CInt(ConnectionStates.Connected), rec.Client.Connect(True))
        Return rec
    End Function

    <Fact>
    Sub ConnectWithNothingListeningFailsToOpenTheEventChannel()
        ' StandIn constructed with False has nothing listening on its port, so the one-shot
        ' connect must stop at the event channel and raise exactly two states, Opening then
        ' Failed, with nothing recorded after them.
        Using rec As New Recorder(New StandIn(False).Port)
            Assert.Equal(CInt(ConnectionStates.FailedToOpenEventChannel), rec.Client.Connect(True))
            Assert.Equal({CInt(ConnectionStates.OpeningEventChannel), CInt(ConnectionStates.FailedToOpenEventChannel)}, rec.States)
        End Using
    End Sub

    <Fact>
    Sub ConnectLoadsTheNineTablesAndAWrongPasswordIsRefused()
        Using server As New StandIn, rec As Recorder = Connected(server)
            ' The state just before the last one must be LoadingDatatables; for a recorded
            ' sequence ending in LoadingDatatables, Connected, reversing and skipping one lands on
            ' it.
            Assert.Equal(CInt(ConnectionStates.LoadingDatatables), rec.States.Reverse.Skip(1).First)
            Assert.Equal(9, server.Redovi.Count(Function(r) r.StartsWith("table ")))
            With rec.Client
                ' Row counts are compared in the order the tables are listed, so portals must have
                ' 2 rows, controllers 3, doors 6, readers 6, free inputs 6, free outputs 6,
                ' departments 2 and users 7.
                Assert.Equal({2, 3, 6, 6, 6, 6, 2, 7}, { .gdtPortals, .gdtControlers, .gdtDoors, .gdtReaders, .gdtFI, .gdtFO, .gdtDepartments, .gdtUsers}.Select(Function(t) t.Rows.Count))
                Assert.Equal("Ana Petrovska", .gdtUsers.Rows.Find(1)("Name"))
                Assert.Equal(New Version(4, 7, 0, 1), .ServerVersion)
            End With
            Using bad As New Recorder(server.Port, "1", "wrong")
                ' A second client on the same server with a wrong password gets
                ' AuthenticationFailed, and its portal table stays Nothing because tables are
                ' loaded only after a successful login.
                Assert.Equal(CInt(ConnectionStates.AuthenticationFailed), bad.Client.Connect(True))
                Assert.Null(bad.Client.gdtPortals)
            End Using
        End Using
    End Sub

    <Fact>
    Sub ContinuousConnectWaitsForTheServer()
        Using server As New StandIn(False), rec As New Recorder(server.Port)
            ' Connect(False) blocks, so it runs on a pool thread; after four seconds with no
            ' server it must still be retrying rather than returning a failure state.
            Dim taskConnect As Task(Of Integer) = Task.Run(Function() rec.Client.Connect(False))
            Thread.Sleep(4000)
            Assert.False(taskConnect.IsCompleted)
            server.Start()
            Assert.True(taskConnect.Wait(30000))
            Assert.Equal(CInt(ConnectionStates.Connected), taskConnect.Result)
        End Using
    End Sub

    <Fact>
    Sub HardwareEventArrivesWithItsFields()
        Using server As New StandIn, rec As Recorder = Connected(server)
            server.Command("event 5 1 0 1 1 1234567")
            Assert.True(StandIn.Wait(Function() rec.Hardware.Any, 10))
            Dim e As HardwareEventArgs = rec.Hardware.Single
            Assert.Equal({5, 1, 1, 1, 1234567, 1}, {e.EventID, e.Controller, e.Reader, e.User, CInt(e.ID), e.Portal})
            ' EventTime is only required to be within five seconds of the local clock, not equal
            ' to any value sent.
            Assert.True(Math.Abs((e.EventTime - Now).TotalSeconds) < 5)
        End Using
    End Sub

    <Fact>
    Sub RefreshRaisesTheSnapshotStates()
        Using server As New StandIn, rec As Recorder = Connected(server)
            server.Command("portal offline 2")
            server.Command("door change 1 Front door")
            rec.Client.RefreshDevicesStatus()
            ' For portals, controllers, inputs and outputs the third WaitStatus argument is an
            ' item number, and for doors it is one of the ItemTypes; each call returns the newest
            ' matching status within ten seconds.
            Assert.Equal(PortalStates.PortalStateConnected, rec.WaitStatus(DeviceTypes.DeviceTypePortal, 1, 30))
            Assert.Equal(PortalStates.PortalStateDisconnected, rec.WaitStatus(DeviceTypes.DeviceTypePortal, 2, 30))
            Assert.Equal(ControllerStates.ControllerStateConnected, rec.WaitStatus(DeviceTypes.DeviceTypeController, 1, 30))
            Assert.Equal(DoorStates.DoorStateClosed, rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 1, ItemTypes.ItemTypeDoorStatus))
            Assert.Equal(LockStates.LockStateLocked, rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 1, ItemTypes.ItemTypeDoorLockStatus))
            Assert.Equal(AlarmStates.AlarmStateNormal, rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 1, ItemTypes.ItemTypeDoorAlarmStatus))
            Assert.Equal(InputStates.InputStateFireOFF, rec.WaitStatus(DeviceTypes.DeviceTypeInput, 2, 1))
            Assert.Equal(OutputStates.OutputStateOFF, rec.WaitStatus(DeviceTypes.DeviceTypeOutput, 1, 2))
        End Using
    End Sub

    <Fact>
    Sub DoorAndOutputCommandsChangeTheirStatesAndNoControlDoorsAreRefused()
        Using server As New StandIn, rec As Recorder = Connected(server)
            ' Events stamped in the second of the connection are older than it and change nothing.
            Thread.Sleep(1100)
            ' SendCommand is expected to return 3 here, and the command must move door 1's lock to
            ' Blocked both in the status events and in the LockStatus column of the doors table.
            Assert.Equal(3, rec.Client.SendCommand(3, 1, 13))
            rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 1, ItemTypes.ItemTypeDoorLockStatus, LockStates.LockStateBlocked)
            Assert.Equal(LockStates.LockStateBlocked, rec.Client.gdtDoors.Rows.Find(1)("LockStatus"))
            ' The command on output 1 also returns 3; its effect is checked only through the
            ' Disabled status event that follows.
            Assert.Equal(3, rec.Client.SendCommand(6, 1, 17))
            rec.WaitStatus(DeviceTypes.DeviceTypeOutput, 1, 2, OutputStates.OutputStateDisabled)
            ' A command to door 99, which is not in the table, returns 2 instead of 3.
            Assert.Equal(2, rec.Client.SendCommand(3, 99, 13))
            ' Logged in as "guard", the same kind of command on door 5 returns 1, so the result
            ' depends on the logged-in user.
            Using guard As Recorder = Connected(server, "guard")
                Assert.Equal(1, guard.Client.SendCommand(3, 5, 13))
            End Using
        End Using
    End Sub

    <Fact>
    Sub ConfigurationChangesUpdateTheTables()
        Using server As New StandIn, rec As Recorder = Connected(server)
            server.Command("portal add 5 Portal 5")
            server.Command("controller add 4 5 EWS 1004")
            server.Command("controller delete 3")
            server.Command("door change 1 Front door")
            ' The four commands are sent without waiting, so the test waits until exactly four
            ' ConfigurationChanged events are recorded and then checks they arrived in sending
            ' order.
            Assert.True(StandIn.Wait(Function() rec.Changes.Length = 4, 10))
            ' Each string is DeviceType/Change/ItemID in command order, e.g. "portal add 5"
            ' becomes "1/1/5" and "controller delete 3" becomes "2/3/3".
            Assert.Equal({"1/1/5", "2/1/4", "2/3/3", "3/2/1"}, rec.Changes.Select(Function(c) c.DeviceType & "/" & c.Change & "/" & c.ItemID))
            With rec.Client
                Assert.Equal("Portal 5", .gdtPortals.Rows.Find(5)("Name"))
                Assert.Null(.gdtControlers.Rows.Find(3))
                ' Adding controller 4 also adds its two doors to the doors table, named with the
                ' controller's number after the door label.
                Assert.Equal({"D1 - 1004", "D2 - 1004"}, .gdtDoors.Select("Controller = 4").Select(Function(r) r("Name").ToString))
                ' The first of those doors has RedBr 7; the door event in DemoTests uses door 7
                ' and resolves to "D1 - 1004".
                Assert.Equal(7, .gdtDoors.Select("Controller = 4").First()("RedBr"))
                ' Deleting controller 3 removes its doors as well as its own row.
                Assert.Empty(.gdtDoors.Select("Controller = 3"))
                Assert.Equal("Front door", .gdtDoors.Rows.Find(1)("Name"))
            End With
        End Using
    End Sub

    <Fact>
    Sub UsersAndDepartmentsAddedChangedAndDeletedChangeTheirTables()
        Using server As New StandIn, rec As Recorder = Connected(server)
            server.Command("user add 8 New User")
            ' Each user step waits for the previous one to show in the table, because a change or
            ' delete of row 8 needs the row to exist.
            Assert.True(StandIn.Wait(Function() rec.Client.gdtUsers.Rows.Find(8) IsNot Nothing, 10))
            server.Command("user change 8 Renamed User")
            Assert.True(StandIn.Wait(Function() rec.Client.gdtUsers.Rows.Find(8)("Name").ToString = "Renamed User", 10))
            server.Command("user delete 8")
            Assert.True(StandIn.Wait(Function() rec.Client.gdtUsers.Rows.Find(8) Is Nothing, 10))
            server.Command("department add 3 Security")
            server.Command("department change 1 Management")
            server.Command("department delete 2")
            ' Only the last department command is waited for; the final check relies on the three
            ' being applied in order, leaving department 1 renamed and 3 added.
            Assert.True(StandIn.Wait(Function() rec.Client.gdtDepartments.Rows.Find(2) Is Nothing, 10))
            Assert.Equal({"Management", "Security"}, rec.Client.gdtDepartments.Rows.Cast(Of DataRow).Select(Function(r) r("Name").ToString))
        End Using
    End Sub

    <Fact>
    Sub DisconnectLogsOutAndReportsEveryDeviceOffline()
        Using server As New StandIn, rec As Recorder = Connected(server)
            rec.Client.Disconnect()
            ' NotConnected is checked right after Disconnect returns, without waiting, so
            ' Disconnect raises it before returning.
            Assert.Equal(CInt(ConnectionStates.NotConnected), rec.States.Last)
            ' After the disconnect, every device is reported offline, so portal 2 and controller 3
            ' become Disconnected and door 6 becomes NotConfigured.
            Assert.Equal(PortalStates.PortalStateDisconnected, rec.WaitStatus(DeviceTypes.DeviceTypePortal, 2, 30))
            Assert.Equal(ControllerStates.ControllerStateDisconnected, rec.WaitStatus(DeviceTypes.DeviceTypeController, 3, 30))
            Assert.Equal(DoorStates.DoorStateNotConfigured, rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 6, ItemTypes.ItemTypeDoorStatus))
            server.WaitFor("logout")
        End Using
    End Sub

    <Fact>
    Sub ServerNoticesReachTheClient()
        Using server As New StandIn, rec As Recorder = Connected(server)
            server.Command("offline")
            Assert.True(StandIn.Wait(Function() rec.States.Last = ConnectionStates.ServerInOffline, 10))
            server.Command("online")
            Assert.True(StandIn.Wait(Function() rec.States.Last = ConnectionStates.Connected, 10))
            server.Command("86")
            ' After the "86" notice, the server device (ID 0, item 0) is reported
            ' DriverStateDisconnected and door 1 NotConfigured.
            rec.WaitStatus(DeviceTypes.DeviceTypeServer, 0, 0, DriverStates.DriverStateDisconnected)
            rec.WaitStatus(DeviceTypes.DeviceTypeDoor, 1, ItemTypes.ItemTypeDoorStatus, DoorStates.DoorStateNotConfigured)
        End Using
    End Sub

    <Fact>
    Sub SilentServerIsReconnectedAndAskedForTheStates()
        Using server As New StandIn, rec As Recorder = Connected(server)
            ' With beacons paused the client must notice the silence, drop to NotConnected within
            ' 40 seconds, reconnect within ten more, and ask for the device states again.
            server.Command("beacons pause")
            Assert.True(StandIn.Wait(Function() rec.States.Contains(ConnectionStates.NotConnected), 40), "no reconnect after 30 s")
            Assert.True(StandIn.Wait(Function() rec.States.Last = ConnectionStates.Connected, 10))
            server.WaitFor("device states sent")
        End Using
    End Sub
End Class

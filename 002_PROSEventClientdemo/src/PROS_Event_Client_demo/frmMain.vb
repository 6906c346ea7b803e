' This is the main window of a demo client for an event server. On load it creates the client
' object and subscribes to its four events, and on close it unsubscribes, disconnects and disposes
' it. Either connect menu shows a connect dialog, connects, builds a device tree from the client's
' portal, controller, door, input and output tables, and then asks for the current device states.
' The four event handlers pass their work through Control.Invoke, so hardware, connection and
' configuration events are added at the top of the event grid and device status changes swap tree
' node icons. Tree nodes are keyed by a prefix letter plus the row's RedBr, and this key scheme
' ties the tree builder to the status updater and to the context menu commands, which read RedBr
' back from the node Tag.
Imports System.ComponentModel


Namespace PROS_Event_Client_demo
Public Class frmMain

    ''' <summary>
    ''' A parameterless delegate type that wraps the lambdas passed to Control.Invoke; Invoke takes
    ''' a Delegate, so each lambda needs a concrete delegate type.
    ''' </summary>
    Delegate Sub delUpdateForm()

    ''' <summary>
    ''' The form's only client instance, shared by every handler. It is created in Load and set to
    ''' Nothing in Closing, and the menu and event handlers assume it is not Nothing.
    ''' </summary>
    Friend PROSClient As PROS_Event_Client_DLL.PROSEventClient 'Klijent dll

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Handlers are attached right after creation and before any menu can call Connect, so the
        ' events raised during Connect and RefreshDevicesStatus reach the form.
        PROSClient = New PROS_Event_Client_DLL.PROSEventClient

        AddHandler PROSClient.ConnectingStateChange, AddressOf Me.ConnectionEventHandler
        AddHandler PROSClient.HardwareEvent, AddressOf HardwareEventHandler
        AddHandler PROSClient.ChangedDeviceStatus, AddressOf DeviceStateChangeHandler
        AddHandler PROSClient.ConfigurationChanged, AddressOf ConfigurationChanged

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Handlers are removed before Disconnect and Dispose, so any event the client raises
        ' during shutdown no longer calls Invoke on controls of the closing form.
        RemoveHandler PROSClient.ConnectingStateChange, AddressOf Me.ConnectionEventHandler
        RemoveHandler PROSClient.HardwareEvent, AddressOf HardwareEventHandler
        RemoveHandler PROSClient.ChangedDeviceStatus, AddressOf DeviceStateChangeHandler
        RemoveHandler PROSClient.ConfigurationChanged, AddressOf ConfigurationChanged
        'ZAVRŠETAK KLIJENTA
        PROSClient.Disconnect()

        PROSClient.Dispose()
        ' Any later use of PROSClient, for example a late event callback reaching a handler, would
        ' throw a NullReferenceException.
        PROSClient = Nothing
    End Sub

#Region "Menu event handlera - Uspostava konekcije i short cut menu"

    Private Sub tsmiConnectOneShot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiConnectOneShot.Click

        ' This blocks a second Connect while one session is active; any other state, including a
        ' failed earlier attempt, falls through and lets the user try again.
        If (PROSClient.ConnectionState = PROS_Event_Client_DLL.Constants.ConnectionStates.Connected) Then
            MsgBox("Already connected!")
            Return
        End If

        ' The default instance of frmConnect is shown modally; only OK goes on, and Cancel leaves
        ' the client state as it was.
        If frmConnect.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' The Disconnect item is enabled before the result of Connect is known, so it stays
            ' enabled even when the connection attempt fails.
            DisconnectToolStripMenuItem.Enabled = True
            ' Only a return value of Connected is treated as success. True selects the one-shot
            ' mode; the continuous menu passes False.
            If (PROSClient.Connect(True) = PROS_Event_Client_DLL.Constants.ConnectionStates.Connected) Then
                ' The tree must be built before RefreshDevicesStatus. The status handler skips any
                ' device whose node it cannot find, so states that arrive before the tree exists
                ' would be lost.
                subDisplayClient()
                PROSClient.RefreshDevicesStatus()

                ' ServerVersion is read only after a successful connect.
                tsslServerVersion.Text = "Server version: " & PROSClient.ServerVersion.ToString
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same flow as the one-shot connect, except that Connect gets False; see the comments there
    ''' for the order of steps.
    ''' </summary>
    Private Sub tsmiConnectContinious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiConnectContinious.Click

        If (PROSClient.ConnectionState = PROS_Event_Client_DLL.Constants.ConnectionStates.Connected) Then
            MsgBox("Already connected!")
            Return
        End If

        If frmConnect.ShowDialog() = Windows.Forms.DialogResult.OK Then

            DisconnectToolStripMenuItem.Enabled = True
            If (PROSClient.Connect(False) = PROS_Event_Client_DLL.Constants.ConnectionStates.Connected) Then

                subDisplayClient()   'Inicijalna pripema display-a klijenta 
                PROSClient.RefreshDevicesStatus() 'iniciranje liste statusa uredjaja
                tsslServerVersion.Text = "Server version: " & PROSClient.ServerVersion.ToString
            End If

        End If

    End Sub


    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        ' Only the client session is closed. The tree, the grid and the enabled state of this menu
        ' item are left as they are.
        PROSClient.Disconnect()
    End Sub


    Private Sub tsmiUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUsers.Click
        ' A gdtUsers value of Nothing is the only check that data has been loaded. The user form
        ' is then opened modeless with this form as its owner, so several can be open at once.
        If PROSClient.gdtUsers Is Nothing Then
            MsgBox("Users table is not loaded. You need to connect to server first.")
        Else
            'Otvaranje dijaloga korisnika
            Dim dlg As frmUsers = New frmUsers(UserTypes.NormalUser)
            dlg.Show(Me)
        End If

    End Sub

    ''' <summary>
    ''' Same check as the users menu, but frmUsers is opened in FunctionCards mode.
    ''' </summary>
    Private Sub tsmiFunctionCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFunctionCards.Click
        If PROSClient.gdtUsers Is Nothing Then
            MsgBox("Users table is not loaded. You need to connect to server first.")
        Else
            'Otvaranje dijaloga korisnika
            Dim dlg As frmUsers = New frmUsers(UserTypes.FunctionCards)
            dlg.Show(Me)
        End If
    End Sub


    ' Short cut menu event handlers za otvaranje vrata - dovoljno je jedan handler za releas, lock i unblock
    Private Sub tsmiDoorItemOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsmiDoorItemOpen.Click
        ' Each door command sends the door's RedBr string, stored in the node Tag by
        ' subDisplayClient, together with a numeric command code passed as it is. SelectedNode is
        ' the right-clicked node because tvSystem_NodeMouseClick selected it.
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeDoor, tvSystem.SelectedNode.Tag, 12)
    End Sub
    ''' <summary>
    ''' Same call as the open item, but with command code 13.
    ''' </summary>
    Private Sub tsmiDoorItemLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDoorItemLock.Click
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeDoor, tvSystem.SelectedNode.Tag, 13)
    End Sub
    ''' <summary>
    ''' Same call as the open item, but with command code 14.
    ''' </summary>
    Private Sub tsmiDoorItemUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDoorItemUnlock.Click
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeDoor, tvSystem.SelectedNode.Tag, 14)
    End Sub

    ' Short cut menu event handlers za User Free outut
    Private Sub tsmiFreeOutputEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFreeOutputEnable.Click
        ' Free output commands use the output's RedBr from the Tag of an "O" node, sent as an
        ' output device type with codes 16, 17 and 15.
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput, tvSystem.SelectedNode.Tag, 16)
    End Sub
    Private Sub tsmiFreeOutputDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFreeOutputDisable.Click
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput, tvSystem.SelectedNode.Tag, 17)
    End Sub
    Private Sub tsmiFreeOutputActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFreeOutputActivate.Click
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput, tvSystem.SelectedNode.Tag, 15)
    End Sub

    ' Shortcut menu event handlers za output - on
    Private Sub tsmiOutputON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOutputON.Click
        ' Sent as an output device type with code 102. Like the other commands, it acts on
        ' whichever node is selected, through its Tag.
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput, tvSystem.SelectedNode.Tag, 102)
    End Sub
    ' Shortcut menu event handlers za output - of
    Private Sub tsmiOutputOFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOutputOFF.Click
        ' The counterpart of the ON item, with code 103.
        PROSClient.SendCommand(PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput, tvSystem.SelectedNode.Tag, 103)
    End Sub

    Private Sub tvSystem_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvSystem.NodeMouseClick
        ' NodeMouseClick also fires for right clicks. Selecting the clicked node here makes the
        ' context menu handlers read the Tag of that node instead of a node selected earlier.
        tvSystem.SelectedNode = e.Node
    End Sub

#End Region

#Region "Inicijalizacija display-a klijenta"
    ''' <summary>
    ''' This rebuilds the whole tree from the client's tables as portal &gt; controller &gt; door
    ''' (with lock and alarm children), plus "Inputs" and "Outputs" group nodes under each
    ''' controller. For example, door RedBr 12 gets the keys D12, L12 and A12, input 4 gets I4 and
    ''' output 9 gets O9. All icons start in the disconnected or unknown state until status events
    ''' arrive.
    ''' </summary>
    Public Sub subDisplayClient()

        Try
            ' Without this, each reconnect would add a second copy of every node.
            Me.tvSystem.Nodes.Clear()

            For Each rowPortal As DataRow In PROSClient.gdtPortals.Rows  'Popunjavanje koncentratora

                ' Portal nodes use the bare RedBr as their key, and the lookup on the next line
                ' depends on that same key to get the node back.
                tvSystem.Nodes.Add(rowPortal("RedBr").ToString, rowPortal("Name").ToString, "PortalStateDisconnected", "PortalStateDisconnected") 'dodavanje child nodova
                Dim portal As TreeNode = tvSystem.Nodes(rowPortal("RedBr").ToString)
                Dim kontroler As TreeNode

                ' The DataTable.Select filter is built by concatenation, for example "Portal = 3",
                ' so it returns only this portal's controllers.
                For Each rowController As DataRow In PROSClient.gdtControlers.Select("Portal = " & rowPortal("RedBr").ToString)
                    ' The "C" prefix keeps controller keys apart from door, input and output keys
                    ' with the same number, because the status updater searches the whole tree by
                    ' key.
                    portal.Nodes.Add("C" & rowController("RedBr").ToString, rowController("Name").ToString, "ControlerStateDisconnected", "ControlerStateDisconnected") ' Add child

                    kontroler = portal.Nodes.Item("C" & rowController("RedBr").ToString)

                    For Each rowDoor As DataRow In PROSClient.gdtDoors.Select("Controller = " & rowController("RedBr").ToString)
                        ' The door's status columns in the shared table are reset to
                        ' NotConfigured, to match the Unknown icons given to the new nodes.
                        rowDoor("DoorStatus") = PROS_Event_Client_DLL.Constants.DoorStates.DoorStateNotConfigured
                        rowDoor("LockStatus") = PROS_Event_Client_DLL.Constants.LockStates.LockStateNotConfigured
                        rowDoor("Alarm") = PROS_Event_Client_DLL.Constants.AlarmStates.AlarmStateNotConfigured
                        kontroler.Nodes.Add("D" & rowDoor("RedBr").ToString, rowDoor("Name").ToString, "DoorStateUnknown", "DoorStateUnknown") ' Add child  Door node
                        ' Only door nodes get the door context menu, and their Tag holds the RedBr
                        ' that the door commands send.
                        kontroler.Nodes("D" & rowDoor("RedBr").ToString).ContextMenuStrip = cmsDoorItem
                        kontroler.Nodes("D" & rowDoor("RedBr").ToString).Tag = rowDoor("RedBr").ToString ' upisujem RedBr u node.tag property da bi imao field na raspolaganju za određivanje koji čvor je selektovan pri pozivu procedure short cut menu itema

                        With kontroler.Nodes("D" & rowDoor("RedBr").ToString)
                            ' Lock and alarm nodes are children of the door node, with no context
                            ' menu or Tag, and are updated by key only.
                            .Nodes.Add("L" & rowDoor("RedBr").ToString, rowDoor("Name").ToString & " Lock", "LockUnknown", "LockUnknown") 'dodavanje lock nodova
                            .Nodes.Add("A" & rowDoor("RedBr").ToString, rowDoor("Name").ToString & "Alarm", "AlarmNormal", "AlarmNormal") 'dodavanje alarm nodova
                        End With
                    Next

                    ' Dodavanje Fine inputa
                    kontroler.Nodes.Add("FI", "Inputs", "InputStateON", "InputStateON")

                    For Each rowInput As DataRow In PROSClient.gdtFI.Select("Controller = " & rowController("RedBr").ToString)
                        ' Input nodes get no context menu or Tag, so the tree offers no commands
                        ' for inputs.
                        kontroler.Nodes("FI").Nodes.Add("I" & rowInput("RedBr").ToString, rowInput("Name").ToString, "InputStateUnknown", "InputStateUnknown") ' Dodavanje seta Input nodova
                    Next

                    ' Dodavanje Fine outputa
                    kontroler.Nodes.Add("FO", "Outputs", "OutputStateON", "OutputStateON")
                    ' Outputs use the same per-controller group pattern, under the key "FO".
                    For Each rowOutput As DataRow In PROSClient.gdtFO.Select("Controller = " & rowController("RedBr").ToString)

                        kontroler.Nodes("FO").Nodes.Add("O" & rowOutput("RedBr").ToString, rowOutput("Name").ToString, "OutputStateUnknown", "OutputStateUnknown") ' Dodavanje seta Output nodova
                        ' Output nodes get the free output menu, and their Tag holds the RedBr
                        ' used by those commands.
                        kontroler.Nodes("FO").Nodes("O" & rowOutput("RedBr").ToString).ContextMenuStrip = cmsFreeOutput
                        kontroler.Nodes("FO").Nodes("O" & rowOutput("RedBr").ToString).Tag = rowOutput("RedBr").ToString ' Snimanje RedBr u Node.Tag

                    Next

                Next

            Next

            ' ExpandAll runs only after a complete build.
            tvSystem.ExpandAll()

        Catch ex As Exception
            ' An exception at any point stops the build and leaves a partial tree; the error is
            ' only written to debug output.
            Debug.Print(Now.ToString & "Error in frmMain/subDisplayClient - " & ex.Message)
        End Try


    End Sub
#End Region

#Region "Display connection state change"

    Sub ConnectionEventHandler(ByVal sender As Object, ByVal e As PROS_Event_Client_DLL.ConnectionStateArgs)
        ' Invoke is synchronous, so the thread that raised the client event waits until the grid
        ' row has been added. The lambda captures e.
        dgvEvents.Invoke(New delUpdateForm(Sub() subDisplayConnectionChange(e.ConnectionState)))
    End Sub

    Public Sub subDisplayConnectionChange(ByVal NewConnectionState As Integer)

        ' The enum member name, such as "Connected", is shown in the status strip and is also used
        ' as the grid's event text.
        tssEventsConnected.Text = System.Enum.GetName(GetType(PROS_Event_Client_DLL.Constants.ConnectionStates), NewConnectionState)

        ' Inserting at index 0 keeps the newest row on top. The values follow the grid's column
        ' order (time, portal, controller, reader, door, event, user, card, image), with the
        ' events-left column omitted.
        dgvEvents.Rows.Insert(0, Now.TimeOfDay.ToString, "PClient.dll", "", "", "", tssEventsConnected.Text, "", "", ilIkoni.Images("DLL"))

    End Sub


#End Region

#Region "Display hardware event in summary and detailed tab"

    Sub HardwareEventHandler(ByVal sender As Object, ByVal e As PROS_Event_Client_DLL.HardwareEventArgs)
        ' All eleven event fields are copied into the call, which runs on the grid's thread.
        dgvEvents.Invoke(New delUpdateForm(Sub() subDisplayEvent(e.EventTime, e.EventsLeft, e.EventID, e.Controller, e.User, e.Door, e.ID, e.Reader, e.FI, e.FO, e.Portal)))
    End Sub

    ''' <summary>
    ''' Each ID is turned into a display name, and the event ID then chooses which columns are
    ''' filled and which icon is shown in a new top row of the grid.
    ''' </summary>
    Public Sub subDisplayEvent(ByVal EventTime As Date, ByVal EventsLeft As UShort, ByVal EventID As Integer, ByVal Controller As Integer, ByVal User As Integer, ByVal Door As Integer, ByVal ID As UInteger, ByVal Reader As Integer, ByVal FI As Integer, ByVal FO As Integer, ByVal Portal As Integer)

        Try

            'Prikaz u Event summary tabu
            Dim EventName As String = [Enum].GetName(GetType(PROS_Event_Client_DLL.Constants.HardwareEvents), EventID)
            Dim EventLeftStr As String = EventsLeft.ToString
            Dim KarticaString As String = ID.ToString
            Dim EventIDString As String = EventID.ToString


            Dim PortalName As String = ""
            ' Each lookup follows the same rule: an ID of zero or less is treated as absent, and
            ' Rows.Find, which needs a primary key on the table, gives Nothing for an unknown ID.
            ' For example, Door 7 with no matching row leaves DoorName as "".
            If Portal > 0 Then
                Dim drTemp = PROSClient.gdtPortals.Rows.Find(Portal)
                If Not (drTemp Is Nothing) Then
                    PortalName = drTemp("Name").ToString
                End If
            End If
            Dim ControllerName As String = ""
            If Controller > 0 Then
                Dim drTemp = PROSClient.gdtControlers.Rows.Find(Controller)
                If Not (drTemp Is Nothing) Then
                    ControllerName = drTemp("Name").ToString
                End If
            End If
            Dim DoorName As String = ""
            If Door > 0 Then
                Dim drTemp = PROSClient.gdtDoors.Rows.Find(Door)
                If Not (drTemp Is Nothing) Then
                    DoorName = drTemp("Name").ToString
                End If
            End If
            Dim ReaderName As String = ""
            If Reader > 0 Then
                Dim drTemp = PROSClient.gdtReaders.Rows.Find(Reader)
                If Not (drTemp Is Nothing) Then
                    ReaderName = drTemp("Name").ToString
                End If
            End If
            Dim FIName As String = ""
            If FI > 0 Then
                Dim drTemp = PROSClient.gdtFI.Rows.Find(FI)
                If Not (drTemp Is Nothing) Then
                    FIName = drTemp("Name").ToString
                End If
            End If
            Dim FOName As String = ""
            If FO > 0 Then
                Dim drTemp = PROSClient.gdtFO.Rows.Find(FO)
                If Not (drTemp Is Nothing) Then
                    FOName = drTemp("Name").ToString
                End If
            End If

            Dim UserName As String = ""

            ' The generic user icon is the default, and it is replaced only when a matching user
            ' row has a non-null Foto value, converted by fnImageFromBytes.
            Dim EventImage As Image = Me.ilIkoni.Images("User")
            If User > 0 Then
                ' If gdtUsers is Nothing, this throws, and the catch block drops the whole event
                ' from the grid.
                Dim drTemp = PROSClient.gdtUsers.Rows.Find(User)
                If Not (drTemp Is Nothing) Then
                    UserName = drTemp("Name").ToString
                    If Not (IsDBNull(drTemp("Foto"))) Then
                        EventImage = fnImageFromBytes(drTemp("Foto"))
                    End If
                End If
            End If

            ' The first matching Case wins. For example, EventID 45 falls in 40 To 64 and shows
            ' the reader, user and card. 141 falls in 139 To 143 and shows the output name. 146
            ' falls in 144 To 148 and shows only the portal and controller. An ID such as 100
            ' reaches Case Else and is shown as "100".
            Select Case EventID  'Case koji određuje ikonu u grid-u

                Case 30, 40 To 64 ' Revents i function cards
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, ReaderName, DoorName, EventName, UserName, KarticaString, EventImage, EventLeftStr) 'Dodavanje evenata u summary display

                Case 128 To 133, 136 To 138, 150 To 154 'Door statuses
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, "", DoorName, EventName, "", "", Me.ilIkoni.Images("DoorStateClosed"), EventLeftStr) 'Dodavanje evenata u summary display

                ' The input name is appended to the event name with " - " as the separator.
                Case 134, 135, 180, 181, 205 ' Input,Fire statuses
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, "", "", EventName & " - " & FIName, "", "", Me.ilIkoni.Images("InputStateOFF"), EventLeftStr) 'Dodavanje evenata u summary display

                Case 139 To 143, 149 ' Output statuses
                    ' Output rows use "-" with no spaces as the separator.
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, "", "", EventName & "-" & FOName, "", "", Me.ilIkoni.Images("OutputStateOFF"), EventLeftStr) 'Dodavanje evenata u summary display

                Case 3 To 5 'Reader statuses
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, ReaderName, "", EventName, UserName, KarticaString, Me.ilIkoni.Images("Reader"), EventLeftStr) 'Dodavanje evenata u summary display

                Case _
                        182, _
                        183, _
                        201, _
                        202

                    ' Reader name and icon, but no user or card.
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, ReaderName, "", EventName, "", "", Me.ilIkoni.Images("Reader"), EventLeftStr) 'Dodavanje evenata u summary display

                Case _
                    1, 2, 158, 175 To 179, _
                    184, 185, _
                    190 To 193, 200, 203, 204, 209, 210, 144 To 148, 245 To 255

                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, "", "", EventName, "", "", Me.ilIkoni.Images("ControlerStateConnected"), EventLeftStr) 'Dodavanje evenata u summary display
                Case Else
                    ' The raw numeric ID is used here because EventName may be Nothing for IDs the
                    ' enum does not name.
                    dgvEvents.Rows.Insert(0, EventTime, PortalName, ControllerName, "", "", EventIDString, "", "", Me.ilIkoni.Images("ControlerStateConnected"), EventLeftStr) 'Dodavanje evenata u summary display
            End Select

        Catch ex As Exception
            ' Any failure, for example in a lookup or in the image conversion, drops the event
            ' without adding a grid row.
            Debug.Print(Now.TimeOfDay.ToString & "frmMain/subDisplayEvent-Error: " & ex.Message)
        End Try

    End Sub

#End Region

#Region "Display device state changes"
    Sub DeviceStateChangeHandler(ByVal sender As Object, ByVal e As PROS_Event_Client_DLL.DeviceStatusArgs)
        ' The status update runs on the tree's thread. Each change carries the device type, the
        ' device ID, the item (used only for doors) and the new status.
        tvSystem.Invoke(New delUpdateForm(Sub() subDisplayDeviceStateChange(e.DeviceType, e.DeviceID, e.Item, e.Status)))
    End Sub


    ''' <summary>
    ''' This maps a device type and status to an icon key on the matching node. A status value that
    ''' no Case lists leaves the icon unchanged.
    ''' </summary>
    Public Sub subDisplayDeviceStateChange(ByVal DeviceType As Byte, ByVal DeviceID As Integer, ByVal Item As Byte, ByVal Status As Integer)

        Select Case DeviceType
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypePortal

                ' Portal nodes are top-level nodes, so they are indexed directly on tvSystem.Nodes
                ' with no prefix. A portal added after the tree was built has no node, and the
                ' update is then skipped.
                If Not tvSystem.Nodes(DeviceID.ToString) Is Nothing Then
                    Select Case Status
                        Case PROS_Event_Client_DLL.Constants.PortalStates.PortalStateDisconnected
                            tvSystem.Nodes(DeviceID.ToString).ImageKey = "PortalStateDisconnected"
                            tvSystem.Nodes(DeviceID.ToString).SelectedImageKey = "PortalStateDisconnected"
                        Case PROS_Event_Client_DLL.Constants.PortalStates.PortalStateConnected
                            tvSystem.Nodes(DeviceID.ToString).ImageKey = "PortalStateConnected"
                            tvSystem.Nodes(DeviceID.ToString).SelectedImageKey = "PortalStateConnected"
                    End Select
                End If

            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeController

                ' Find with searchAllChildren True searches every level, and FirstOrDefault gives
                ' Nothing when no node matches. For example, DeviceID 5 looks for "C5", and the
                ' prefix keeps door "D5" from matching.
                Dim curNode As TreeNode = tvSystem.Nodes.Find("C" & DeviceID.ToString, True).FirstOrDefault
                If Not curNode Is Nothing Then

                    Select Case Status
                        Case PROS_Event_Client_DLL.Constants.ControllerStates.ControllerStateDisconnected
                            curNode.ImageKey = "ControlerStateDisconnected"
                            curNode.SelectedImageKey = "ControlerStateDisconnected"
                        Case PROS_Event_Client_DLL.Constants.ControllerStates.ControllerStateConnected
                            curNode.ImageKey = "ControlerStateConnected"
                            curNode.SelectedImageKey = "ControlerStateConnected"
                    End Select
                End If

            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeDoor

                ' For doors, Item selects which of the three nodes (D, L or A) gets the new icon.
                ' A door added after the tree was built has no nodes, and the update is then skipped.
                Select Case Item
                    Case PROS_Event_Client_DLL.Constants.ItemTypes.ItemTypeDoorStatus
                        Dim curNode As TreeNode = tvSystem.Nodes.Find("D" & DeviceID.ToString, True).FirstOrDefault
                        If Not curNode Is Nothing Then
                            Select Case Status
                                Case PROS_Event_Client_DLL.Constants.DoorStates.DoorStateClosed
                                    curNode.ImageKey = "DoorStateClosed"
                                    curNode.SelectedImageKey = "DoorStateClosed"
                                Case PROS_Event_Client_DLL.Constants.DoorStates.DoorStateOpen
                                    curNode.ImageKey = "DoorStateOpen"
                                    curNode.SelectedImageKey = "DoorStateOpen"
                                Case PROS_Event_Client_DLL.Constants.DoorStates.DoorStateNotConfigured
                                    curNode.ImageKey = "DoorStateUnknown"
                                    curNode.SelectedImageKey = "DoorStateUnknown"
                            End Select
                        End If

                    Case PROS_Event_Client_DLL.Constants.ItemTypes.ItemTypeDoorLockStatus

                        Dim curNode As TreeNode = tvSystem.Nodes.Find("L" & DeviceID.ToString, True).FirstOrDefault
                        If Not curNode Is Nothing Then
                            Select Case Status
                                Case PROS_Event_Client_DLL.Constants.LockStates.LockStateLocked
                                    curNode.ImageKey = "LockLocked"
                                    curNode.SelectedImageKey = "LockLocked"
                                Case PROS_Event_Client_DLL.Constants.LockStates.LockStateUnlocked
                                    curNode.ImageKey = "LockUnlocked"
                                    curNode.SelectedImageKey = "LockUnlocked"
                                Case PROS_Event_Client_DLL.Constants.LockStates.LockStateNotConfigured
                                    curNode.ImageKey = "LockUnknown"
                                    curNode.SelectedImageKey = "LockUnknown"
                                Case PROS_Event_Client_DLL.Constants.LockStates.LockStateBlocked
                                    curNode.ImageKey = "LockBlocked"
                                    curNode.SelectedImageKey = "LockBlocked"
                            End Select
                        End If

                    Case PROS_Event_Client_DLL.Constants.ItemTypes.ItemTypeDoorAlarmStatus

                        Dim curNode As TreeNode = tvSystem.Nodes.Find("A" & DeviceID.ToString, True).FirstOrDefault
                        If Not curNode Is Nothing Then
                            Select Case Status
                                Case PROS_Event_Client_DLL.Constants.AlarmStates.AlarmStateDoorForced
                                    curNode.ImageKey = "AlarmDoorForced"
                                    curNode.SelectedImageKey = "AlarmDoorForced"
                                Case PROS_Event_Client_DLL.Constants.AlarmStates.AlarmStateNormal
                                    curNode.ImageKey = "AlarmNormal"
                                    curNode.SelectedImageKey = "AlarmNormal"
                                Case PROS_Event_Client_DLL.Constants.AlarmStates.AlarmStateOpenDelayed
                                    curNode.ImageKey = "AlarmLeftOpen"
                                    curNode.SelectedImageKey = "AlarmLeftOpen"
                                Case PROS_Event_Client_DLL.Constants.AlarmStates.AlarmStateOpenTooLong
                                    curNode.ImageKey = "AlarmOpenTooLong"
                                    curNode.SelectedImageKey = "AlarmOpenTooLong"
                            End Select
                        End If

                End Select

            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeInput


                ' Input nodes sit under each controller's "FI" group, so only the deep search
                ' reaches them.
                Dim curNode As TreeNode = tvSystem.Nodes.Find("I" & DeviceID.ToString, True).FirstOrDefault
                If Not curNode Is Nothing Then
                    Select Case Status
                        Case PROS_Event_Client_DLL.Constants.InputStates.InputStateON
                            curNode.ImageKey = "InputStateON"
                            curNode.SelectedImageKey = "InputStateON"
                        Case PROS_Event_Client_DLL.Constants.InputStates.InputStateOFF
                            curNode.ImageKey = "InputStateOFF"
                            curNode.SelectedImageKey = "InputStateOFF"
                        Case PROS_Event_Client_DLL.Constants.InputStates.InputStateFireON
                            curNode.ImageKey = "FireON"
                            curNode.SelectedImageKey = "FireON"
                        Case PROS_Event_Client_DLL.Constants.InputStates.InputStateFireOFF
                            curNode.ImageKey = "FireOFF"
                            curNode.SelectedImageKey = "FireOFF"
                        Case PROS_Event_Client_DLL.Constants.InputStates.InputStateNotConfigured
                            curNode.ImageKey = "InputStateUnknown"
                            curNode.SelectedImageKey = "InputStateUnknown"
                    End Select
                End If

            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput

                ' Output nodes sit under the "FO" groups and are found the same way by their "O"
                ' key.
                Dim curNode As TreeNode = tvSystem.Nodes.Find("O" & DeviceID.ToString, True).FirstOrDefault
                If Not curNode Is Nothing Then
                    Select Case Status
                        Case PROS_Event_Client_DLL.Constants.OutputStates.OutputStateDisabled
                            curNode.ImageKey = "OutputStateDisabled"
                            curNode.SelectedImageKey = "OutputStateDisabled"
                        Case PROS_Event_Client_DLL.Constants.OutputStates.OutputStateOFF
                            curNode.ImageKey = "OutputStateOFF"
                            curNode.SelectedImageKey = "OutputStateOFF"
                        Case PROS_Event_Client_DLL.Constants.OutputStates.OutputStateON
                            curNode.ImageKey = "OutputStateON"
                            curNode.SelectedImageKey = "OutputStateON"
                        Case PROS_Event_Client_DLL.Constants.OutputStates.OutputStateNotConfigured
                            curNode.ImageKey = "OutputStateUnknown"
                            curNode.SelectedImageKey = "OutputStateUnknown"
                    End Select
                End If

            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeServer

                ' A server status changes only the status strip label, not the tree.
                Select Case Status
                    Case PROS_Event_Client_DLL.Constants.DriverStates.DriverStateConnected
                        tsslHardwarePulling.Text = "Server is pulling for events"
                    Case PROS_Event_Client_DLL.Constants.DriverStates.DriverStateDisconnected
                        tsslHardwarePulling.Text = "Server is NOT pulling for events"
                End Select
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeReader


        End Select


    End Sub

#End Region

#Region "Display system configuration changes"
    Sub ConfigurationChanged(ByVal sender As Object, ByVal e As PROS_Event_Client_DLL.ConfigurationChangedArgs)
        ' A configuration change is only logged to the grid; the tree is not rebuilt.
        tvSystem.Invoke(New delUpdateForm(Sub() subDisplayConfigurationChange(e.DeviceType, e.Change, e.ItemID)))
    End Sub

    ''' <summary>
    ''' This builds text such as "Door 12 Edited" from the device type, ID and kind of change. An
    ''' unlisted type leaves just the number, and an unlisted change adds no suffix.
    ''' </summary>
    Sub subDisplayConfigurationChange(ByVal DeviceType As Byte, ByVal Change As Byte, ByVal ItemID As Integer)
        Dim ModificationText As String = ""

        Select Case DeviceType
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypePortal
                ModificationText = "Portal "
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeController
                ModificationText = "Controller "
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeDoor
                ModificationText = "Door "
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeReader
                ModificationText = "Reader "
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeInput
                ModificationText = "Input "
            Case PROS_Event_Client_DLL.Constants.DeviceTypes.DeviceTypeOutput
                ModificationText = "Output "
        End Select

        ModificationText = ModificationText & ItemID.ToString

        Select Case Change
            Case PROS_Event_Client_DLL.Constants.MeasureTypes.MeasureTypeAdded
                ModificationText = ModificationText & " Added"
            Case PROS_Event_Client_DLL.Constants.MeasureTypes.MeasureTypeChanged
                ModificationText = ModificationText & " Edited"
            Case PROS_Event_Client_DLL.Constants.MeasureTypes.MeasureTypeDeleted
                ModificationText = ModificationText & " Deleted"
        End Select


        ' This row uses the full date and time (Now) rather than the time of day used by
        ' connection rows, and its last column is empty.
        dgvEvents.Rows.Insert(0, Now, "", "", "", "", ModificationText, "", "", ilIkoni.Images("Server"), "")

    End Sub


#End Region
End Class


End Namespace

Imports System.Threading
Imports System.Windows.Forms
Imports PROS_Event_Client_demo

''' <summary>
''' The demo through its own forms: frmMain as the program's main form (its default
''' instance, which frmConnect and frmUsers read), connected to the stand-in through its menu.
''' </summary>
Public Class DemoTests

    ''' <summary>
    ''' Polls the condition every 20 ms while processing Windows messages, so updates posted to the
    ''' forms get handled; the result is evaluated once more after the deadline, and Pump(Function()
    ''' False, 1) serves as a one-second pause that keeps messages flowing.
    ''' </summary>
    Private Shared Function Pump(ByVal fnUslov As Func(Of Boolean), Optional ByVal intSekundi As Integer = 10) As Boolean
        Dim dtKraj As Date = Now.AddSeconds(intSekundi)
        Do Until fnUslov() OrElse Now > dtKraj
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return fnUslov()
    End Function

    ''' <summary>
    ''' Clicks a menu item and answers the modal dialog that its handler opens.
    ''' </summary>
    Private Shared Sub ClickAndAnswer(ByVal tsmi As ToolStripItem, ByVal subOdgovor As Action(Of Form))
        ' PerformClick does not return while the handler's modal dialog is open, so a Windows
        ' Forms timer, which ticks on the UI thread inside that dialog's message loop, is what
        ' finds and answers it.
        Dim tmrDialog As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmrDialog.Tick, Sub()
                                       ' A dialog is recognised as a form that is both modal and
                                       ' visible; the timer keeps ticking until one appears.
                                       Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                       If dlg IsNot Nothing Then
                                           ' Stopping before answering keeps a later tick from
                                           ' answering the same dialog twice.
                                           tmrDialog.Stop()
                                           subOdgovor(dlg)
                                       End If
                                   End Sub
        tmrDialog.Start()
        tsmi.PerformClick()
        ' The timer is disposed only after PerformClick returns, that is, after the dialog has
        ' closed.
        tmrDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Shows the main form and clicks Connect One Shot; the connect dialog gets the stand-in's port
    ''' typed in and OK clicked.
    ''' </summary>
    Private Shared Function ConnectedMain(ByVal server As StandIn) As frmMain
        Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
        frm.Show()
        ClickAndAnswer(frm.tsmiConnectOneShot, Sub(dlg)
                                                   CType(dlg, frmConnect).txtPort.Text = server.Port.ToString
                                                   CType(dlg, frmConnect).btnOK.PerformClick()
                                               End Sub)
        Return frm
    End Function

    Private Shared Sub CloseMain()
        ' Closing and then clearing the default instances makes the next test's access create a
        ' fresh frmMain and frmConnect, so no tree, rows or typed port carry over.
        Global.My.MyProject.Forms.frmMain.Close()
        Global.My.MyProject.Forms.frmMain = Nothing
        Global.My.MyProject.Forms.frmConnect = Nothing
    End Sub

    Private Shared Sub WithConnectedMain(ByVal subTest As Action(Of StandIn, frmMain))
        Using server As New StandIn
            Try
                ' Finally closes the main form even when an assertion inside the test fails.
                subTest(server, ConnectedMain(server))
            Finally
                CloseMain()
            End Try
        End Using
    End Sub

    Private Shared Function Node(ByVal frm As frmMain, ByVal strKey As String) As TreeNode
        ' Searches the whole tree by key, and Single fails the test if the key is missing or
        ' appears more than once.
        Return frm.tvSystem.Nodes.Find(strKey, True).Single
    End Function

    <Fact>
    Sub ConnectOneShotBuildsTheTreeAndShowsTheStates()
        WithConnectedMain(Sub(server, frm)
                              Assert.Equal(server.Port, frm.PROSClient.EventPort)
                              Assert.Equal("Connected", frm.tssEventsConnected.Text)
                              Assert.Equal("Server version: 4.7.0.1", frm.tsslServerVersion.Text)
                              ' Portal nodes are keyed by the portal ID, with controllers under
                              ' them as "C" plus the ID, then doors, a free-input and a
                              ' free-output group.
                              Dim tnKontroler As TreeNode = frm.tvSystem.Nodes("1").Nodes("C1")
                              Assert.Equal({"D1", "D2", "FI", "FO"}, tnKontroler.Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                              Assert.Equal({"L1", "A1"}, tnKontroler.Nodes("D1").Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                              Assert.Equal({"I1", "I2"}, tnKontroler.Nodes("FI").Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                              Assert.Equal({"O1", "O2"}, tnKontroler.Nodes("FO").Nodes.Cast(Of TreeNode).Select(Function(n) n.Name))
                              Assert.Equal("EWS 1003", frm.tvSystem.Nodes("2").Nodes("C3").Text)
                              ' The icons are set from status events that arrive after the tree is
                              ' built, so the test pumps until the door, input and portal icons
                              ' show their states.
                              Assert.True(Pump(Function() Node(frm, "D1").ImageKey = "DoorStateClosed" AndAlso Node(frm, "I2").ImageKey = "FireOFF" AndAlso
                                                   frm.tvSystem.Nodes("1").ImageKey = "PortalStateConnected"))
                          End Sub)
    End Sub

    <Fact>
    Sub HardwareEventBecomesTheTopRowWithNamesResolved()
        WithConnectedMain(Sub(server, frm)
                              server.Command("event 5 1 0 1 1 1234567")
                              ' Rows are added at the top, so the test pumps until row 0 shows
                              ' CardEntered in column 5 and then reads columns 1 to 7.
                              Assert.True(Pump(Function() "CardEntered".Equals(frm.dgvEvents.Rows(0).Cells(5).Value)))
                              ' Column 4 holds the door name and is empty for this reader event;
                              ' the reader and user IDs are resolved to names from the tables.
                              Assert.Equal({"Portal 1", "EWS 1001", "R1 - 1001", "", "CardEntered", "Ana Petrovska", "1234567"},
                                           frm.dgvEvents.Rows(0).Cells.Cast(Of DataGridViewCell).Skip(1).Take(7).Select(Function(c) c.Value.ToString))
                          End Sub)
    End Sub

    <Fact>
    Sub MenuCommandsChangeTheIconsAndDisconnectShowsOffline()
        WithConnectedMain(Sub(server, frm)
                              ' Waits for the initial lock icon before the one-second pause, so
                              ' the command below is stamped after the connection.
                              Assert.True(Pump(Function() Node(frm, "L1").ImageKey = "LockLocked"))
                              ' Events stamped in the second of the connection are older than it and change nothing.
                              Pump(Function() False, 1)
                              frm.tvSystem.SelectedNode = Node(frm, "D1")
                              frm.tsmiDoorItemLock.PerformClick()
                              Assert.True(Pump(Function() Node(frm, "L1").ImageKey = "LockBlocked"))
                              frm.tvSystem.SelectedNode = Node(frm, "O1")
                              frm.tsmiFreeOutputDisable.PerformClick()
                              Assert.True(Pump(Function() Node(frm, "O1").ImageKey = "OutputStateDisabled"))
                              frm.DisconnectToolStripMenuItem.PerformClick()
                              ' The status text changes before PerformClick returns, so it is
                              ' checked without pumping.
                              Assert.Equal("NotConnected", frm.tssEventsConnected.Text)
                              Assert.True(Pump(Function() Node(frm, "D1").ImageKey = "DoorStateUnknown" AndAlso frm.tvSystem.Nodes("2").ImageKey = "PortalStateDisconnected"))
                          End Sub)
    End Sub

    <Fact>
    Sub ConfigurationChangesBecomeRowsAndDevicesWithoutNodesAreSkipped()
        WithConnectedMain(Sub(server, frm)
                              Assert.True(Pump(Function() Node(frm, "D1").ImageKey = "DoorStateClosed"))
                              server.Command("portal add 5 Portal 5")
                              server.Command("controller add 4 5 EWS 1004")
                              ' The controller was added second, so its row is on top and the
                              ' portal's row is below it.
                              Assert.True(Pump(Function() "Controller 4 Added".Equals(frm.dgvEvents.Rows(0).Cells(5).Value)))
                              Assert.Equal("Portal 5 Added", frm.dgvEvents.Rows(1).Cells(5).Value)
                              ' Portal 5 and the doors of controller 4 have no nodes; the snapshot goes on past them.
                              server.Command("controller offline 1")
                              ' Taking controller 1 offline turns its door's icon to Unknown,
                              ' which shows the snapshot after the added devices was still
                              ' applied.
                              Assert.True(Pump(Function() Node(frm, "D1").ImageKey = "DoorStateUnknown"))
                              server.Command("controller online 1")
                              ' Bringing the controller back and asking for a new snapshot must
                              ' restore the Closed icon.
                              frm.PROSClient.RefreshDevicesStatus()
                              Assert.True(Pump(Function() Node(frm, "D1").ImageKey = "DoorStateClosed"))
                              ' A door event without a node still becomes a row.
                              Pump(Function() False, 1)
                              ' Door 7 belongs to the added controller and has no tree node, yet
                              ' the event becomes a row with the door name resolved.
                              server.Command("event 136 4 7")
                              Assert.True(Pump(Function() "DoorBlocked".Equals(frm.dgvEvents.Rows(0).Cells(5).Value)))
                              Assert.Equal("D1 - 1004", frm.dgvEvents.Rows(0).Cells(4).Value)
                          End Sub)
    End Sub

    <Fact>
    Sub UsersDialogsNeedTheTableAndListCardholdersOrOnlyFunctionCards()
        Using server As New StandIn
            Dim frm As frmMain = Global.My.MyProject.Forms.frmMain
            frm.Show()
            Try
                ' Before connecting, Users only says that the table is not loaded.
                Dim strPoraka As String = Nothing
                ClickAndAnswer(frm.tsmiUsers, Sub(dlg)
                                                  strPoraka = dlg.GetType.Name
                                                  dlg.Close()
                                              End Sub)
                Assert.NotNull(strPoraka)
                Assert.Empty(Application.OpenForms.OfType(Of frmUsers))
                ConnectedMain(server)
                ' The argument 0 lists cardholders and shows the first one's details, photo
                ' included; the argument 2 lists only function cards, as the asserted rows show.
                Using dlgUsers As New frmUsers(0)
                    dlgUsers.Show()
                    Assert.Equal({"Ana Petrovska", "Ivana Stojanova", "Marko Nikolov"}, dlgUsers.dgvUsers.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
                    Assert.Equal({"Ana Petrovska", "1234567", "Administration", "E-001"}, {dlgUsers.txtName.Text, dlgUsers.txtID.Text, dlgUsers.lblDepartmentName.Text, dlgUsers.Detail1.Text})
                    Assert.NotNull(dlgUsers.picFoto.Image)
                End Using
                Using dlgCards As New frmUsers(2)
                    dlgCards.Show()
                    Assert.Equal({"Function card 173", "Function card 202", "Function card 234", "Function card 240"}, dlgCards.dgvUsers.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString))
                    ' The first function card, 173, is selected, so its radio button is checked.
                    Assert.True(dlgCards.rb173.Checked)
                End Using
            Finally
                CloseMain()
            End Try
        End Using
    End Sub
End Class

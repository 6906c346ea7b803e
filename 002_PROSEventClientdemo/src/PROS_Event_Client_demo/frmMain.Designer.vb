Namespace PROS_Event_Client_demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tvSystem = New System.Windows.Forms.TreeView()
        Me.ilIkoni = New System.Windows.Forms.ImageList(Me.components)
        Me.scMain = New System.Windows.Forms.SplitContainer()
        Me.dgvEvents = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Network = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Controller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Reader = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Door = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Event1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Key = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Slika = New System.Windows.Forms.DataGridViewImageColumn()
        Me.EventsLeft = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.tsmiConnectOneShot = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiConnectContinious = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUsers = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFunctionCards = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssStatus = New System.Windows.Forms.StatusStrip()
        Me.tssEventsConnected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslHardwarePulling = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsslServerVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmsDoorItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDoorItemOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDoorItemLock = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDoorItemUnlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsFreeOutput = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFreeOutputEnable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFreeOutputDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFreeOutputActivate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOutputON = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiOutputOFF = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scMain.Panel1.SuspendLayout()
        Me.scMain.Panel2.SuspendLayout()
        Me.scMain.SuspendLayout()
        CType(Me.dgvEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuMain.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.cmsDoorItem.SuspendLayout()
        Me.cmsFreeOutput.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvSystem
        '
        Me.tvSystem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tvSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvSystem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.tvSystem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.tvSystem.HideSelection = False
        Me.tvSystem.ImageIndex = 0
        Me.tvSystem.ImageList = Me.ilIkoni
        Me.tvSystem.Location = New System.Drawing.Point(0, 0)
        Me.tvSystem.Name = "tvSystem"
        Me.tvSystem.SelectedImageIndex = 0
        Me.tvSystem.ShowNodeToolTips = True
        Me.tvSystem.Size = New System.Drawing.Size(270, 494)
        Me.tvSystem.TabIndex = 0
        '
        'ilIkoni
        '
        Me.ilIkoni.ImageStream = CType(resources.GetObject("ilIkoni.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIkoni.TransparentColor = System.Drawing.Color.Transparent
        Me.ilIkoni.Images.SetKeyName(0, "ControlerStateConnected")
        Me.ilIkoni.Images.SetKeyName(1, "ControlerStateDisconnected")
        Me.ilIkoni.Images.SetKeyName(2, "DoorStateUnknown")
        Me.ilIkoni.Images.SetKeyName(3, "DoorStateClosed")
        Me.ilIkoni.Images.SetKeyName(4, "Fire.ico")
        Me.ilIkoni.Images.SetKeyName(5, "InputStateUnknown")
        Me.ilIkoni.Images.SetKeyName(6, "InputStateON")
        Me.ilIkoni.Images.SetKeyName(7, "InputStateOFF")
        Me.ilIkoni.Images.SetKeyName(8, "FireON")
        Me.ilIkoni.Images.SetKeyName(9, "FireOFF")
        Me.ilIkoni.Images.SetKeyName(10, "PortalStateConnected")
        Me.ilIkoni.Images.SetKeyName(11, "PortalStateDisconnected")
        Me.ilIkoni.Images.SetKeyName(12, "OutputStateUnknown")
        Me.ilIkoni.Images.SetKeyName(13, "OutputStateON")
        Me.ilIkoni.Images.SetKeyName(14, "OutputStateOFF")
        Me.ilIkoni.Images.SetKeyName(15, "OutputStateDisabled")
        Me.ilIkoni.Images.SetKeyName(16, "PushButton")
        Me.ilIkoni.Images.SetKeyName(17, "Portals")
        Me.ilIkoni.Images.SetKeyName(18, "Reader")
        Me.ilIkoni.Images.SetKeyName(19, "Server")
        Me.ilIkoni.Images.SetKeyName(20, "User")
        Me.ilIkoni.Images.SetKeyName(21, "DLL")
        Me.ilIkoni.Images.SetKeyName(22, "AlarmNormal")
        Me.ilIkoni.Images.SetKeyName(23, "DoorStateOpen")
        Me.ilIkoni.Images.SetKeyName(24, "LockUnlocked")
        Me.ilIkoni.Images.SetKeyName(25, "LockBlocked")
        Me.ilIkoni.Images.SetKeyName(26, "LockLocked")
        Me.ilIkoni.Images.SetKeyName(27, "LockUnknown")
        Me.ilIkoni.Images.SetKeyName(28, "AlarmDoorForced")
        Me.ilIkoni.Images.SetKeyName(29, "AlarmLeftOpen")
        Me.ilIkoni.Images.SetKeyName(30, "AlarmOpenTooLong")
        '
        'scMain
        '
        Me.scMain.BackColor = System.Drawing.SystemColors.Control
        Me.scMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scMain.Location = New System.Drawing.Point(0, 24)
        Me.scMain.Name = "scMain"
        '
        'scMain.Panel1
        '
        Me.scMain.Panel1.Controls.Add(Me.tvSystem)
        '
        'scMain.Panel2
        '
        Me.scMain.Panel2.Controls.Add(Me.dgvEvents)
        Me.scMain.Size = New System.Drawing.Size(1007, 494)
        Me.scMain.SplitterDistance = 270
        Me.scMain.SplitterWidth = 3
        Me.scMain.TabIndex = 1
        '
        'dgvEvents
        '
        Me.dgvEvents.AllowUserToAddRows = False
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvEvents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvEvents.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.dgvEvents.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEvents.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEvents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time, Me.Network, Me.Controller, Me.Reader, Me.Door, Me.Event1, Me.User, Me.Key, Me.Slika, Me.EventsLeft})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvEvents.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvEvents.Location = New System.Drawing.Point(0, 0)
        Me.dgvEvents.Name = "dgvEvents"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEvents.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvEvents.RowHeadersVisible = False
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvEvents.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvEvents.Size = New System.Drawing.Size(734, 494)
        Me.dgvEvents.TabIndex = 0
        '
        'Time
        '
        Me.Time.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Time.DefaultCellStyle = DataGridViewCellStyle6
        Me.Time.HeaderText = "Time"
        Me.Time.MinimumWidth = 100
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        '
        'Network
        '
        Me.Network.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Network.DefaultCellStyle = DataGridViewCellStyle7
        Me.Network.HeaderText = "Portal"
        Me.Network.MinimumWidth = 50
        Me.Network.Name = "Network"
        Me.Network.ReadOnly = True
        '
        'Controller
        '
        Me.Controller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Controller.DefaultCellStyle = DataGridViewCellStyle8
        Me.Controller.HeaderText = "Controller"
        Me.Controller.MinimumWidth = 50
        Me.Controller.Name = "Controller"
        Me.Controller.ReadOnly = True
        '
        'Reader
        '
        Me.Reader.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Reader.DefaultCellStyle = DataGridViewCellStyle9
        Me.Reader.HeaderText = "Reader"
        Me.Reader.MinimumWidth = 50
        Me.Reader.Name = "Reader"
        Me.Reader.ReadOnly = True
        '
        'Door
        '
        Me.Door.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Door.DefaultCellStyle = DataGridViewCellStyle10
        Me.Door.HeaderText = "Door"
        Me.Door.MinimumWidth = 50
        Me.Door.Name = "Door"
        Me.Door.ReadOnly = True
        '
        'Event1
        '
        Me.Event1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Event1.DefaultCellStyle = DataGridViewCellStyle11
        Me.Event1.HeaderText = "Event"
        Me.Event1.MinimumWidth = 150
        Me.Event1.Name = "Event1"
        Me.Event1.ReadOnly = True
        Me.Event1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'User
        '
        Me.User.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.User.DefaultCellStyle = DataGridViewCellStyle12
        Me.User.HeaderText = "User"
        Me.User.MinimumWidth = 150
        Me.User.Name = "User"
        Me.User.ReadOnly = True
        '
        'Key
        '
        Me.Key.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Key.DefaultCellStyle = DataGridViewCellStyle13
        Me.Key.HeaderText = "Key"
        Me.Key.MinimumWidth = 50
        Me.Key.Name = "Key"
        Me.Key.ReadOnly = True
        '
        'Slika
        '
        Me.Slika.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Slika.HeaderText = "Image"
        Me.Slika.MinimumWidth = 30
        Me.Slika.Name = "Slika"
        Me.Slika.ReadOnly = True
        '
        'EventsLeft
        '
        Me.EventsLeft.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EventsLeft.DefaultCellStyle = DataGridViewCellStyle14
        Me.EventsLeft.HeaderText = "Events #"
        Me.EventsLeft.MinimumWidth = 20
        Me.EventsLeft.Name = "EventsLeft"
        Me.EventsLeft.ReadOnly = True
        '
        'mnuMain
        '
        Me.mnuMain.BackColor = System.Drawing.SystemColors.Control
        Me.mnuMain.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiConnectOneShot, Me.tsmiConnectContinious, Me.DisconnectToolStripMenuItem, Me.tsmiUsers, Me.tsmiFunctionCards})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1007, 24)
        Me.mnuMain.TabIndex = 0
        Me.mnuMain.Text = "MenuStrip1"
        '
        'tsmiConnectOneShot
        '
        Me.tsmiConnectOneShot.Name = "tsmiConnectOneShot"
        Me.tsmiConnectOneShot.Size = New System.Drawing.Size(107, 20)
        Me.tsmiConnectOneShot.Text = "Connect One Shot"
        '
        'tsmiConnectContinious
        '
        Me.tsmiConnectContinious.Name = "tsmiConnectContinious"
        Me.tsmiConnectContinious.Size = New System.Drawing.Size(112, 20)
        Me.tsmiConnectContinious.Text = "Connect Continious"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Enabled = False
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.DisconnectToolStripMenuItem.Text = "Disconnect"
        '
        'tsmiUsers
        '
        Me.tsmiUsers.Name = "tsmiUsers"
        Me.tsmiUsers.Size = New System.Drawing.Size(46, 20)
        Me.tsmiUsers.Text = "Users"
        '
        'tsmiFunctionCards
        '
        Me.tsmiFunctionCards.Name = "tsmiFunctionCards"
        Me.tsmiFunctionCards.Size = New System.Drawing.Size(91, 20)
        Me.tsmiFunctionCards.Text = "Function Cards"
        '
        'ssStatus
        '
        Me.ssStatus.BackColor = System.Drawing.SystemColors.Control
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssEventsConnected, Me.tsslHardwarePulling, Me.tsslServerVersion})
        Me.ssStatus.Location = New System.Drawing.Point(0, 518)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(1007, 22)
        Me.ssStatus.TabIndex = 4
        Me.ssStatus.Tag = "XC"
        '
        'tssEventsConnected
        '
        Me.tssEventsConnected.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tssEventsConnected.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tssEventsConnected.Name = "tssEventsConnected"
        Me.tssEventsConnected.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.tssEventsConnected.Size = New System.Drawing.Size(44, 17)
        '
        'tsslHardwarePulling
        '
        Me.tsslHardwarePulling.Name = "tsslHardwarePulling"
        Me.tsslHardwarePulling.Size = New System.Drawing.Size(12, 17)
        Me.tsslHardwarePulling.Text = "-"
        '
        'tsslServerVersion
        '
        Me.tsslServerVersion.Name = "tsslServerVersion"
        Me.tsslServerVersion.Size = New System.Drawing.Size(77, 17)
        Me.tsslServerVersion.Text = "ServerVersion"
        '
        'cmsDoorItem
        '
        Me.cmsDoorItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDoorItemOpen, Me.tsmiDoorItemLock, Me.tsmiDoorItemUnlock})
        Me.cmsDoorItem.Name = "cmsDoorItem"
        Me.cmsDoorItem.Size = New System.Drawing.Size(119, 70)
        '
        'tsmiDoorItemOpen
        '
        Me.tsmiDoorItemOpen.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiDoorItemOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiDoorItemOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiDoorItemOpen.Name = "tsmiDoorItemOpen"
        Me.tsmiDoorItemOpen.Size = New System.Drawing.Size(118, 22)
        Me.tsmiDoorItemOpen.Text = "Release"
        '
        'tsmiDoorItemLock
        '
        Me.tsmiDoorItemLock.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiDoorItemLock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiDoorItemLock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiDoorItemLock.Name = "tsmiDoorItemLock"
        Me.tsmiDoorItemLock.Size = New System.Drawing.Size(118, 22)
        Me.tsmiDoorItemLock.Text = "Block"
        '
        'tsmiDoorItemUnlock
        '
        Me.tsmiDoorItemUnlock.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiDoorItemUnlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiDoorItemUnlock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiDoorItemUnlock.Name = "tsmiDoorItemUnlock"
        Me.tsmiDoorItemUnlock.Size = New System.Drawing.Size(118, 22)
        Me.tsmiDoorItemUnlock.Text = "Unblock"
        '
        'cmsFreeOutput
        '
        Me.cmsFreeOutput.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFreeOutputEnable, Me.tsmiFreeOutputDisable, Me.tsmiFreeOutputActivate, Me.tsmiOutputON, Me.tsmiOutputOFF})
        Me.cmsFreeOutput.Name = "cmsFreeOutput"
        Me.cmsFreeOutput.Size = New System.Drawing.Size(153, 136)
        '
        'tsmiFreeOutputEnable
        '
        Me.tsmiFreeOutputEnable.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiFreeOutputEnable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiFreeOutputEnable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiFreeOutputEnable.Name = "tsmiFreeOutputEnable"
        Me.tsmiFreeOutputEnable.Size = New System.Drawing.Size(152, 22)
        Me.tsmiFreeOutputEnable.Text = "Enable"
        '
        'tsmiFreeOutputDisable
        '
        Me.tsmiFreeOutputDisable.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiFreeOutputDisable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiFreeOutputDisable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiFreeOutputDisable.Name = "tsmiFreeOutputDisable"
        Me.tsmiFreeOutputDisable.Size = New System.Drawing.Size(152, 22)
        Me.tsmiFreeOutputDisable.Text = "Disable"
        '
        'tsmiFreeOutputActivate
        '
        Me.tsmiFreeOutputActivate.BackColor = System.Drawing.SystemColors.Control
        Me.tsmiFreeOutputActivate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsmiFreeOutputActivate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsmiFreeOutputActivate.Name = "tsmiFreeOutputActivate"
        Me.tsmiFreeOutputActivate.Size = New System.Drawing.Size(152, 22)
        Me.tsmiFreeOutputActivate.Text = "Activate"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(32, 19)
        '
        'tsmiOutputON
        '
        Me.tsmiOutputON.Name = "tsmiOutputON"
        Me.tsmiOutputON.Size = New System.Drawing.Size(152, 22)
        Me.tsmiOutputON.Text = "Turn ON"
        '
        'tsmiOutputOFF
        '
        Me.tsmiOutputOFF.Name = "tsmiOutputOFF"
        Me.tsmiOutputOFF.Size = New System.Drawing.Size(152, 22)
        Me.tsmiOutputOFF.Text = "Turn OFF"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1007, 540)
        Me.Controls.Add(Me.scMain)
        Me.Controls.Add(Me.mnuMain)
        Me.Controls.Add(Me.ssStatus)
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Tag = ""
        Me.Text = "   PROS Event Client demo SDK 1.1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.scMain.Panel1.ResumeLayout(False)
        Me.scMain.Panel2.ResumeLayout(False)
        CType(Me.scMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scMain.ResumeLayout(False)
        CType(Me.dgvEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.cmsDoorItem.ResumeLayout(False)
        Me.cmsFreeOutput.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents scMain As System.Windows.Forms.SplitContainer
    Friend WithEvents ilIkoni As System.Windows.Forms.ImageList
    Friend WithEvents dgvEvents As System.Windows.Forms.DataGridView
    Friend WithEvents Portal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents cmsDoorItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiDoorItemOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDoorItemLock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiDoorItemUnlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsFreeOutput As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiFreeOutputEnable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFreeOutputDisable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFreeOutputActivate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tvSystem As System.Windows.Forms.TreeView
    Friend WithEvents tssEventsConnected As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiConnectOneShot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiUsers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFunctionCards As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Network As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Controller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Reader As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Door As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Event1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents User As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Key As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Slika As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents EventsLeft As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsslHardwarePulling As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmiConnectContinious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsslServerVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsmiOutputON As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOutputOFF As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace

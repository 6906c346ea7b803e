/*
 * Main window of a demo client that watches door, reader, input and output hardware through a
 * PROSEventClient and lets the user command it. Load creates the shared client and subscribes four
 * handlers, and closing undoes this in the reverse order before disconnecting and disposing. A
 * successful connect builds a tree of portals, controllers, doors, inputs and outputs from the
 * client's tables, keyed by a letter prefix plus the row's RedBr, and stores the RedBr in the Tag
 * of each clickable node. Client events are marshalled onto the UI thread with Invoke, then either
 * change a tree node's icon or insert a row at the top of the events grid. Door and output context
 * menus read the selected node's Tag and send it back to the client as a command target.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using PROS_Event_Client_DLL;

namespace PROS_Event_Client_Demo
{
    /// <summary>
    /// Menu handlers, tree building and event display all share the static PROSClient and the two
    /// controls tvSystem and dgvEvents; the tree's node keys are the link between incoming status
    /// events and the nodes they update.
    /// </summary>
    public class frmMain : Form
    {
        /// <summary>
        /// Internal and static, so it is reached by type name rather than through the form
        /// instance. It is null until Load runs and set back to null on closing, so every handler
        /// that dereferences it relies on the form being loaded and not yet closed.
        /// </summary>
        internal static PROSEventClient PROSClient;  // deklarisem PROSClient klasu
        
        #region START/STOP	
        public frmMain()
        {
            InitializeComponent();
        }
		
		private void frmMain_Load(object sender, EventArgs e)
        {
            // The client has to exist before any menu item can be clicked, because every menu
            // handler dereferences PROSClient without a null check.
            PROSClient = new PROSEventClient();
            
            // Zacetek - linki na subscribed evente
            PROSClient.ConnectingStateChange += new PROSEventClient.ConnectingStateChangeEventHandler(ConnectionEventHandler);
            // Hardware events become rows in the events grid through subDisplayEvent.
            PROSClient.HardwareEvent += new PROSEventClient.HardwareEventEventHandler(HardwareEventHandler);
            // Status changes for portals, controllers, doors, inputs, outputs and the server
            // update tree icons or status labels through subDisplayDeviceStateChange.
            PROSClient.ChangedDeviceStatus += new PROSEventClient.ChangedDeviceStatusEventHandler(DeviceStateChangeHandler);
            // Configuration changes only add a text row to the grid; the tree itself is left as it
            // is.
            PROSClient.ConfigurationChanged += new PROSEventClient.ConfigurationChangedEventHandler(ConfigurationChanged);
            // Konec - linki na subscribed evente
        }

        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            // brisem handlere od dll dogodkov, saj obvezno, da ne bi med disposingom drami eventi in zaradi tega program crkne
            PROSClient.ConnectingStateChange -= ConnectionEventHandler;
            PROSClient.HardwareEvent -= HardwareEventHandler;
            PROSClient.ChangedDeviceStatus -= DeviceStateChangeHandler;
            PROSClient.ConfigurationChanged -= ConfigurationChanged;
            
            // Unsubscribing first means a connection-state change raised by Disconnect reaches no
            // handler on this closing form.
            PROSClient.Disconnect();
            PROSClient.Dispose();           // pocistim klaso za seboj
            // Clearing the static reference makes any later use of the disposed client fail at
            // once as a null reference.
            PROSClient = null;
        }
#endregion
		
#region Meni klik
        /// <summary>
        /// Connects in the mode selected by passing true to Connect, after the connection dialog is
        /// confirmed with OK.
        /// </summary>
        private void tsmiConnectOneShot_Click(object sender, EventArgs e)
        {
            // A second connect while already connected is refused with a message box, and the
            // dialog is never shown.
            if (PROSClient.ConnectionState == Constants.ConnectionStates.Connected)
            {
                MessageBox.Show("Already connected!");
                return;
            }
            Form frmConnect = new frmConnect();
            // A dialog shown with ShowDialog is not disposed when it closes, so Dispose is called
            // explicitly below on every path after the check.
            if (frmConnect.ShowDialog(this) == DialogResult.OK)
            {
                // Disconnect is enabled as soon as the dialog returns OK, before the result of
                // Connect is known.
                DisconnectToolStripMenuItem.Enabled = true;
                // Only a return value of 0 leads to building the tree, requesting device states
                // and showing the server version; any other value leaves the tree as it was.
                if (PROSClient.Connect(true) == 0)
                {
                    // The tree has to be built before RefreshDevicesStatus, because the status
                    // replies it triggers look up nodes by key and skip any node that does not
                    // exist yet.
                    subDisplayClient();
                    PROSClient.RefreshDevicesStatus();          // dobimo trenutno stanje portalov, kontrolerjev, vrat in branilcev
                    tsslServerVersion.Text = "Server version: " + PROSClient.ServerVersion.ToString();
                }
            }
            frmConnect.Dispose();
        }

        /// <summary>
        /// Same sequence as the one-shot connect; the only difference is that Connect receives
        /// false.
        /// </summary>
        private void tsmiConnectContinious_Click(object sender, EventArgs e)
        {
            if (PROSClient.ConnectionState == Constants.ConnectionStates.Connected)
            {
                MessageBox.Show("Already connected!");
                return;
            }
            Form frmConnect = new frmConnect();
            if (frmConnect.ShowDialog(this) == DialogResult.OK)
            {
                DisconnectToolStripMenuItem.Enabled = true;
                if (PROSClient.Connect(false) == 0)
                {
                    subDisplayClient();
                    PROSClient.RefreshDevicesStatus();          // dobimo trenutno stanje portalov, kontrolerjev, vrat in branilcev
                    tsslServerVersion.Text = "Server version: " + PROSClient.ServerVersion.ToString();
                }
            }
            frmConnect.Dispose();
        }

        /// <summary>
        /// Only disconnects; the tree and the grid keep their contents, and the resulting state
        /// change is logged through ConnectionEventHandler.
        /// </summary>
        private void DisconnectToolStripMenuItem_Click(object sender, EventArgs e)
        {
            PROSClient.Disconnect();
        }

        private void tsmiUsers_Click(object sender, EventArgs e)
        {
            // gdtUsers being null is treated as not connected, and the users window is not opened.
            if (PROSClient.gdtUsers == null)
            {
                MessageBox.Show("Users table is not loaded. You need to connect to server first.");
                return;
            }
            // 0=Uporabniki
            Form FormUsers = new frmUsers(0);
            // Shown modeless with this form as owner, so several user windows can be open at the
            // same time.
            FormUsers.Show(this);
        }

        /// <summary>
        /// Same check as tsmiUsers_Click, then opens the same window with argument 2 instead of 0.
        /// </summary>
        private void tsmiFunctionCards_Click(object sender, EventArgs e)
        {
            if (PROSClient.gdtUsers == null)
            {
                MessageBox.Show("Users table is not loaded. You need to connect to server first.");
                return;
            }
            // 2=Funkcijske kartice
            Form FormUsers = new frmUsers(2);
            FormUsers.Show(this);
        }

        #region Context meni vrat
        /// <summary>
        /// The target is the RedBr string stored in the door node's Tag by subDisplayClient,
        /// converted back to an integer. The menu is attached only to door nodes, so SelectedNode
        /// is a door here because tvSystem_NodeMouseClick selects the node that was clicked.
        /// </summary>
        private void tsmiDoorItemOpen_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.Door, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandDoor.ReleaseDoor);
        }

        /// <summary>
        /// Same door target as Release, with the BlockDoor command byte.
        /// </summary>
        private void tsmiDoorItemLock_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.Door, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandDoor.BlockDoor); 
        }

        /// <summary>
        /// Same door target as Release, with the UnblockDoor command byte.
        /// </summary>
        private void tsmiDoorItemUnlock_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.Door, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandDoor.UnblockDoor);
        }
        #endregion

        #region Context meni - prost izhod
        /// <summary>
        /// The output context menu is attached only to "O" nodes, whose Tag holds the output's
        /// RedBr, so the selected node's Tag names the output that receives the command.
        /// </summary>
        private void tsmiFreeOutputEnable_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.FreeOutput, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandFreeOutput.EnableFO); 
        }

        /// <summary>
        /// Same output target as Enable, with the DisableFO command byte.
        /// </summary>
        private void tsmiFreeOutputDisable_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.FreeOutput, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandFreeOutput.DisableFO); 
        }

        /// <summary>
        /// Same output target as Enable, with the ActivateFO command byte.
        /// </summary>
        private void tsmiFreeOutputActivate_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.FreeOutput, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandFreeOutput.ActivateFO); 
        }

        /// <summary>
        /// Same output target as Enable, with the TurnFreeOutOn command byte.
        /// </summary>
        private void tsmiOutputON_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.FreeOutput, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandFreeOutput.TurnFreeOutOn); 
        }

        /// <summary>
        /// Same output target as Enable, with the TurnFreeOutOff command byte.
        /// </summary>
        private void tsmiOutputOFF_Click(object sender, EventArgs e)
        {
            PROSClient.SendCommand(Constants.CommandDevice.FreeOutput, Convert.ToInt32(tvSystem.SelectedNode.Tag),
                (byte)Constants.CommandFreeOutput.TurnFreeOutOff);
        }
        #endregion

#endregion

#region Ostalo 
        /// <summary>
        /// A TreeView does not change its selection on a right-click, so without this the context
        /// menu commands would act on whichever node was selected earlier instead of the node that
        /// was clicked.
        /// </summary>
        private void tvSystem_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // Any mouse button selects the node, so the Tag read by the context menu handlers
            // always belongs to the node under the cursor.
            tvSystem.SelectedNode = e.Node;
        }
        #endregion

#region Client DLL

#region Client GUI
        public void subDisplayClient()
        {
            try
            {
                // Clearing first means a reconnect rebuilds the tree instead of adding a second
                // copy of every node.
                tvSystem.Nodes.Clear();

                // obhod vseh portalov
               foreach (DataRow rPortalRow in PROSClient.gdtPortals.Rows)
               {
                    // Portals are top-level nodes with their plain RedBr as key, which is why the
                    // portal status update can index tvSystem.Nodes directly without a recursive
                    // Find.
                    tvSystem.Nodes.Add(rPortalRow["RedBr"].ToString(), rPortalRow["Name"].ToString(),
                        "PortalStateDisconnected", "PortalStateDisconnected");
                    // nastavim default sliko
                    TreeNode trnPortal = this.tvSystem.Nodes[rPortalRow["RedBr"].ToString()];
                    // rTempNode holds the current door node so its lock and alarm children can be
                    // added under it.
                    TreeNode rTempNode = null;
                    // obhod vseh kontrolerjev za dani portal
                    
                    foreach (DataRow rControlerRow in PROSClient.gdtControlers.Select("Portal = " + rPortalRow["RedBr"].ToString()))
                    {
                        // The controller filter is a DataTable.Select expression built from the
                        // portal's RedBr; for portal 3 it reads "Portal = 3" and returns only the
                        // controllers whose Portal column equals 3.
                        trnPortal.Nodes.Add("C" + rControlerRow["RedBr"].ToString(),
                                          rControlerRow["Name"].ToString(), "ControlerStateDisconnected", "ControlerStateDisconnected");
                        TreeNode trnControler = trnPortal.Nodes["C" + rControlerRow["RedBr"].ToString()];
                        // obhod vseh vrat za dani kontroler
                        foreach (DataRow rDoorRow in PROSClient.gdtDoors.Select("Controller = " +
                            rControlerRow["RedBr"].ToString()))
                        {
                            #region Reset stare statuse od prej, zacetne vrednosti
                            // These status columns are written back into the client's own gdtDoors
                            // rows, so earlier status values stored in the table are reset to the
                            // no-status values on every rebuild.
                            rDoorRow["DoorStatus"] = Constants.DoorStatus.DoorNoStatus;
                            rDoorRow["LockStatus"] = Constants.LockStatus.LockNoStatus;
                            rDoorRow["Alarm"] = Constants.AlarmStatus.AlarmNoStatus;
                            #endregion
                          
                            // Every door starts with the unknown icon until a status event for it
                            // arrives.
                            trnControler.Nodes.Add("D" + rDoorRow["RedBr"].ToString(),
                                                   rDoorRow["Name"].ToString(), "DoorStateUnknown", "DoorStateUnknown");
                            // povemo da je contextmenustrip ki je na vratih
                            trnControler.Nodes["D" + rDoorRow["RedBr"].ToString()].ContextMenuStrip = this.cmsDoorItem;
                            // Tag z ID vrat za potrebe na delegatu
                            trnControler.Nodes["D" + rDoorRow["RedBr"].ToString()].Tag = rDoorRow["RedBr"].ToString();

                            // Lock and alarm nodes are children of the door node, so Find with
                            // searchAllChildren is needed to reach them later.
                            rTempNode = trnControler.Nodes["D" + rDoorRow["RedBr"].ToString()];
                            // The lock node's text has " Lock" appended with a leading space,
                            // while the alarm node's text has "Alarm" appended with none.
                            rTempNode.Nodes.Add("L" + rDoorRow["RedBr"].ToString(), rDoorRow["Name"].ToString() + " Lock",
                                "LockUnknown", "LockUnknown");
                            // Alarm nodes start with the normal icon, unlike the door and lock
                            // nodes, which start as unknown.
                            rTempNode.Nodes.Add("A" + rDoorRow["RedBr"].ToString(), rDoorRow["Name"].ToString() + "Alarm",
                                "AlarmNormal", "AlarmNormal");
                        }
                        // obhod vseh branilcev
                        trnControler.Nodes.Add("FI", "Inputs", "InputStateON", "InputStateON");
                        // Each controller gets its own "FI" group node, so Nodes["FI"] on
                        // trnControler reaches only this controller's inputs group, even though
                        // every controller uses the same key.
                        foreach (DataRow rFreeInputRow in PROSClient.gdtFI.Select("Controller = " +
                            rControlerRow["RedBr"].ToString()))
                        {
                            // Input nodes get no Tag and no context menu, so they only show
                            // status.
                            trnControler.Nodes["FI"].Nodes.Add("I" + rFreeInputRow["RedBr"].ToString(),
                                rFreeInputRow["Name"].ToString(), "InputStateUnknown", "InputStateUnknown");
                        }
                        // izhodi
                        trnControler.Nodes.Add("FO", "Outputs", "OutputStateON", "OutputStateON");
                        // Outputs are filtered by controller RedBr in the same way as doors and
                        // inputs.
                        foreach (DataRow rFreeOutputRow in PROSClient.gdtFO.Select("Controller = " +
                            rControlerRow["RedBr"].ToString()))
                        {
                            // Output nodes get both the cmsFreeOutput menu and a Tag holding
                            // RedBr, which the output menu handlers convert back to an integer.
                            trnControler.Nodes["FO"].Nodes.Add("O" + rFreeOutputRow["RedBr"].ToString(),
                                rFreeOutputRow["Name"].ToString(), "OutputStateUnknown", "OutputStateUnknown");
                            // povemo da je contextmenustrip ki je na izhodu
                            trnControler.Nodes["FO"].Nodes["O" + rFreeOutputRow["RedBr"].ToString()].ContextMenuStrip
                                = this.cmsFreeOutput;
                            // Tag z ID izhoda za potrebe na delegatu
                            trnControler.Nodes["FO"].Nodes["O" + rFreeOutputRow["RedBr"].ToString()].Tag
                                = rFreeOutputRow["RedBr"].ToString();

                        }
                    }
               }
               // Expanding is done once, after every node has been added.
               tvSystem.ExpandAll();
            }
            catch (Exception ex)
            {
                // Any exception stops the rebuild part-way and is only written to debug output, so
                // the tree may be left partly filled with no message to the user.
                Debug.Print(DateTime.Now.ToString() + "Error in frmMain/subDisplayClient - " + ex.Message);
            }
        
        }
        #endregion

        #region PROSClient Handlers
        // Display spremembe statusa na povezavi
        public void ConnectionEventHandler(object sender, ConnectionStateArgs e)
        {
            // Invoke runs the update synchronously on the thread that owns the grid, which is the
            // form's UI thread, so the raising thread waits until the row has been added.
            this.dgvEvents.Invoke(new Action(delegate()
                    {
                        // e.ConnectionState is captured by the delegate and passed on unchanged.
                        subDisplayConnectionChange(e.ConnectionState);
                    }));
        }       
        // Display spremembe statusa na povezavi
        public void subDisplayConnectionChange(int NewConnectionState)
        {
            //Status povezave v infolabel
            this.tssEventsConnected.Text = Enum.GetName(typeof(Constants.ConnectionStates), NewConnectionState);
            // ter vpiem v events grid
            this.dgvEvents.Rows.Insert(0, DateTime.Now.TimeOfDay.ToString(), "PClient.dll", "", "", "", this.tssEventsConnected.Text, "",
                "", this.ilIkoni.Images["DLL"]);
        }

        // Display novih eventov
        public void HardwareEventHandler(object sender, HardwareEventArgs e)
        {
            // Marshals all of the event's fields onto the UI thread, where subDisplayEvent
            // resolves the IDs to names and adds the row.
            this.dgvEvents.Invoke(new Action(delegate()
                   {
                        subDisplayEvent(e.EventTime, e.EventsLeft, e.EventID, e.Controller, e.User, e.Door, e.ID, e.Reader, e.FI, e.FO, e.Portal);
                   }));
        }

        /// <summary>
        /// Turns a hardware event into one grid row. Each non-zero ID is resolved to a name by its
        /// table's primary key, and EventID then picks which columns and icon are filled. The
        /// ranges below do not overlap, so exactly one branch applies. Example: EventID 141 falls
        /// in 139..143 and gives an output row whose Event cell reads the event name, "-", then the
        /// output name.
        /// </summary>
        public void subDisplayEvent(DateTime EventTime, ushort EventsLeft, int EventID, int Controller, int User, int Door,
            UInt32 ID, int Reader, int FI, int FO, int Portal)
        {
            try
            {
                // The name is null when EventID is not defined in HardwareEvents; the final else
                // branch shows the raw number instead.
                string TempEvent = Enum.GetName(typeof(Constants.HardwareEvents), EventID);
                string TempEventsLeft = EventsLeft.ToString();
                // The ID value is shown in the Key column, but only by the branches that fill that
                // column.
                string TempKey = ID.ToString();
                string TempKeyDec = EventID.ToString();
                
                // Every name starts as an empty string, so an ID of 0 or less, or one with no
                // matching row, leaves its cell blank.
                string Portal_Name = "";
                if (Portal > 0) 
                { 
                    // Rows.Find looks up the primary key value of gdtPortals; the lookups below do
                    // the same on their own tables.
                    DataRow PortalRow = PROSClient.gdtPortals.Rows.Find(Portal);
                    if (PortalRow != null)
                        Portal_Name = PortalRow["Name"].ToString();
                }

                string Controler_Name = "";
                if (Controller > 0)
                {
                    DataRow rContRow = PROSClient.gdtControlers.Rows.Find(Controller);
                    if (rContRow != null) Controler_Name = rContRow["Name"].ToString();
                }

                string Door_Name = "";
                if (Door > 0) 
                {
                    DataRow rContRow = PROSClient.gdtDoors.Rows.Find(Door);
                    if (rContRow != null) Door_Name = rContRow["Name"].ToString();
                }

                string Reader_Name = "";
                if (Reader > 0) {
                    DataRow rContRow = PROSClient.gdtReaders.Rows.Find(Reader);
                    if (rContRow != null) Reader_Name = rContRow["Name"].ToString();
                }

                string FreeInput_Name = "";
                if (FI > 0)
                {
                    DataRow rContRow = PROSClient.gdtFI.Rows.Find(FI);
                    if (rContRow != null) FreeInput_Name = rContRow["Name"].ToString();
                }

                string FreeOutput_Name = "";
                if (FO > 0)
                {
                    DataRow rContRow = PROSClient.gdtFO.Rows.Find(FO);
                    if (rContRow != null)
                        FreeOutput_Name = rContRow["Name"].ToString();
                }

                // User
                string User_Name = "";
                // The generic User icon is the default picture; it is replaced only when the user
                // row exists and its Foto column holds data.
                System.Drawing.Image imgTemp;
                imgTemp = this.ilIkoni.Images["User"];

                if (User > 0)
                {
                    DataRow rContRow = PROSClient.gdtUsers.Rows.Find(User);
                    if (rContRow != null)
                    {
                        User_Name = rContRow["Name"].ToString();
                        // DBNull is checked before casting to byte[], because casting DBNull to
                        // byte[] would throw and the catch block would drop the whole row.
                        if (!(rContRow["Foto"] == DBNull.Value))
                        {
                            // modFunctions.fnImageFromBytes turns the stored bytes into the image
                            // shown in the grid's image column.
                            imgTemp = modFunctions.fnImageFromBytes((byte[])rContRow["Foto"]);
                        }
                    }
                }

                // EventID 30 or 40..64 fills reader, door, user and key, with the user's photo as
                // the icon; for example, EventID 45 takes this branch.
                if ((EventID == 30) ||
                    ((EventID >= 40) && (EventID <= 64)))
                {
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        Reader_Name, Door_Name, TempEvent, User_Name, TempKey, imgTemp, TempEventsLeft);
                }
                else if (((EventID >= 128) && (EventID <= 133)) ||
                    ((EventID >= 136) && (EventID <= 138)) ||
                    ((EventID >= 150) && (EventID <= 154)))
                {
                    // Door events fill only portal, controller and door, with the closed-door
                    // icon.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        "", Door_Name, TempEvent, "", "", this.ilIkoni.Images["DoorStateClosed"], TempEventsLeft);
                }
                else if (((EventID >= 134) && (EventID <= 135)) ||
                    ((EventID >= 180) && (EventID <= 181)) || (EventID == 205))
                {
                    // Input events append " - " and the input name to the event text and use the
                    // input-off icon.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        "", "", TempEvent + " - " + FreeInput_Name, "", "", this.ilIkoni.Images["InputStateOFF"], TempEventsLeft);
                }
                else if (((EventID >= 139) && (EventID <= 143)) || (EventID == 149))
                {
                    // Output events append "-" without spaces and the output name, and use the
                    // output-off icon.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        "", "", TempEvent + "-" + FreeOutput_Name, "", "", this.ilIkoni.Images["OutputStateOFF"], TempEventsLeft);
                }
                else if (EventID >= 3 && EventID <= 5)
                {
                    // EventID 3..5 fills the reader, user and key, with the Reader icon.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        Reader_Name, "", TempEvent, User_Name, TempKey, this.ilIkoni.Images["Reader"], TempEventsLeft);
                }
                else if (((EventID >= 182) && (EventID <= 183)) ||
                    ((EventID >= 201) && (EventID <= 202)))
                {
                    // These IDs show the reader but no user or key.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                        Reader_Name, "", TempEvent, "", "", this.ilIkoni.Images["Reader"], TempEventsLeft);
                }
                else if (EventID == 1 ||
                            EventID == 2 ||
                            (EventID >= 144 && EventID <= 148) ||
                            EventID == 158 ||
                            (EventID >= 175 && EventID <= 179) ||
                            EventID == 184 ||
                            EventID == 185 ||
                            (EventID >= 190 && EventID <= 193) ||
                            EventID == 200 ||
                            EventID == 203 ||
                            EventID == 204 ||
                            EventID == 209 ||
                            EventID == 210 ||
                            (EventID >= 245 && EventID <= 255))
                {
                    // The listed IDs show only portal, controller and the event name, with the
                    // controller-connected icon.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                      "", "", TempEvent, "", "", this.ilIkoni.Images["ControlerStateConnected"], TempEventsLeft);
                }
                else
                {
                    // Any EventID in none of the ranges shows its decimal number as the event
                    // text, since its enum name might not exist.
                    this.dgvEvents.Rows.Insert(0, EventTime, Portal_Name, Controler_Name,
                       "", "", TempKeyDec, "", "", this.ilIkoni.Images["ControlerStateConnected"], TempEventsLeft);
                }
                               
            }
            catch (Exception ex)
            {
                // Failures are only printed to debug output, so a failed event produces no row.
                Debug.Print(DateTime.Now.TimeOfDay.ToString() + "frmMain/subDisplayEvent-Error: " + ex.Message);
            }
        }

        // Display spremembe v statusu branilcev, vrat, ...
        public void DeviceStateChangeHandler(object sender, DeviceStatusArgs e)
        {
            // Marshals the status change onto the UI thread before any tree node or status label
            // is changed.
            this.dgvEvents.Invoke(new Action(delegate()
                   {
                        subDisplayDeviceStateChange(e.DeviceType, e.DeviceID, e.Item, e.Status);
                   }));
        }
        // Display spremembe v statusu branilcev, vrat, ...
        public void subDisplayDeviceStateChange(byte DeviceType, int DeviceID, byte Item, Int32 Status)
        {
            // Each device type looks up its node by the key scheme from subDisplayClient and sets
            // both ImageKey and SelectedImageKey, so the icon is the same whether or not the node
            // is selected. A Status value that matches no case leaves the node's icon unchanged.
            switch (DeviceType)
            {
                // portal
                case Constants.DeviceTypes.Portal:
                    // A portal added after the tree was built has no node, and the update is
                    // then skipped.
                    if (tvSystem.Nodes[DeviceID.ToString()] != null)
                    {
                        switch (Status)
                        {
                            // The portal's node is read by key again for each assignment; only the
                            // disconnected and connected states change it.
                            case Constants.PortalStatus.Disconnected:
                                this.tvSystem.Nodes[DeviceID.ToString()].ImageKey = "PortalStateDisconnected";
                                tvSystem.Nodes[DeviceID.ToString()].SelectedImageKey = "PortalStateDisconnected";
                                break;
                            case Constants.PortalStatus.Connected:
                                this.tvSystem.Nodes[DeviceID.ToString()].ImageKey = "PortalStateConnected";
                                tvSystem.Nodes[DeviceID.ToString()].SelectedImageKey = "PortalStateConnected";
                                break;
                        }
                    }
                    break;
                // kontroler
                case Constants.DeviceTypes.Controler:
                    // Controller nodes sit under portals, so Find has to search all children; the
                    // first match is used.
                    TreeNode[] TreeNodeList = tvSystem.Nodes.Find("C" + DeviceID.ToString(), true);
                    TreeNode controler_node = TreeNodeList.FirstOrDefault();
                    if (controler_node != null)
                    {
                        switch (Status)
                        {
                            case Constants.ControlerStatus.Disconected:
                                controler_node.ImageKey = "ControlerStateDisconnected";
                                controler_node.SelectedImageKey = "ControlerStateDisconnected";
                                break;
                            case Constants.ControlerStatus.Connected:
                                controler_node.ImageKey = "ControlerStateConnected";
                                controler_node.SelectedImageKey = "ControlerStateConnected";
                                break;
                        }
                    }
                    break;
                // vrata
                case Constants.DeviceTypes.Door:
                    // Door status has three separate items, each with its own node: the door node
                    // "D", the lock node "L" and the alarm node "A", all keyed by the same door
                    // ID.
                    switch ((byte)Item)
                    {
                        // vrata
                        case Constants.DeviceDoorItems.Door:
                            // A door with no node, for example one added after the tree was built,
                            // is skipped.
                            TreeNode door_node = tvSystem.Nodes.Find("D" + DeviceID.ToString(), true).FirstOrDefault();
                            if (door_node != null)
                            {
                                switch (Status)
                                {
                                    case Constants.DeviceDoorStatus.DoorClosed:
                                        door_node.ImageKey = "DoorStateClosed";
                                        door_node.SelectedImageKey = "DoorStateClosed";
                                        break;
                                    case Constants.DeviceDoorStatus.DoorOpened:
                                        door_node.ImageKey = "DoorStateOpen";
                                        door_node.SelectedImageKey = "DoorStateOpen";
                                        break;
                                    case Constants.DeviceDoorStatus.DoorUnknown:
                                        door_node.ImageKey = "DoorStateUnknown";
                                        door_node.SelectedImageKey = "DoorStateUnknown";
                                        break;
                                }
                            }
                            break;
                        // lock vrat
                        case Constants.DeviceDoorItems.Lock:
                            // The lock node is found by "L" plus the door ID, not by a separate
                            // lock ID.
                            TreeNode lock_node = tvSystem.Nodes.Find("L" + DeviceID.ToString(), true).FirstOrDefault();
                            if (lock_node != null)
                            {
                                switch (Status)
                                {
                                    case Constants.DeviceDoorLockStatus.LockLocked:
                                        lock_node.ImageKey = "LockLocked";
                                        lock_node.SelectedImageKey = "LockLocked";
                                        break;
                                    case Constants.DeviceDoorLockStatus.LockUnlocked:
                                        lock_node.ImageKey = "LockUnlocked";
                                        lock_node.SelectedImageKey = "LockUnlocked";
                                        break;
                                    case Constants.DeviceDoorLockStatus.LockUnknown:
                                        lock_node.ImageKey = "LockUnknown";
                                        lock_node.SelectedImageKey = "LockUnknown";
                                        break;
                                    case Constants.DeviceDoorLockStatus.LockBlocked:
                                        lock_node.ImageKey = "LockBlocked";
                                        lock_node.SelectedImageKey = "LockBlocked";
                                        break;
                                }
                            }

                            break;
                        // alarm vrat
                        case Constants.DeviceDoorItems.Alarm:
                            // The alarm node is found by "A" plus the door ID, in the same way as
                            // the lock node.
                            TreeNode alarm_node = tvSystem.Nodes.Find("A" + DeviceID.ToString(), true).FirstOrDefault();
                            if (alarm_node != null)
                            {
                                switch (Status)
                                {
                                    case Constants.DeviceDoorAlarmStatus.AlarmDoorForced:
                                        alarm_node.ImageKey = "AlarmDoorForced";
                                        alarm_node.SelectedImageKey = "AlarmDoorForced";
                                        break;
                                    case Constants.DeviceDoorAlarmStatus.AlarmNormal:
                                        alarm_node.ImageKey = "AlarmNormal";
                                        alarm_node.SelectedImageKey = "AlarmNormal";
                                        break;
                                    case Constants.DeviceDoorAlarmStatus.AlarmLeftOpen:
                                        alarm_node.ImageKey = "AlarmLeftOpen";
                                        alarm_node.SelectedImageKey = "AlarmLeftOpen";
                                        break;
                                    case Constants.DeviceDoorAlarmStatus.AlarmOpenTooLong:
                                        alarm_node.ImageKey = "AlarmOpenTooLong";
                                        alarm_node.SelectedImageKey = "AlarmOpenTooLong";
                                        break;
                                }
                            }
                            break;
                    }
                    break;
                // branilci
                case Constants.DeviceTypes.FreeInput:
                    // Input nodes sit inside the controller's "FI" group, so a recursive Find is
                    // used.
                    TreeNode[] FreeInputTreeNodeList = tvSystem.Nodes.Find("I" + DeviceID.ToString(), true);
                    TreeNode fi_node = FreeInputTreeNodeList.FirstOrDefault();
                    if (fi_node != null)
                    {
                        switch (Status)
                        {
                            // Fire alarm states replace the normal input icon with the FireON or
                            // FireOFF icon on the same node.
                            case Constants.DeviceFreeInputStatus.Active:
                                fi_node.ImageKey = "InputStateON";
                                fi_node.SelectedImageKey = "InputStateON";
                                break;
                            case Constants.DeviceFreeInputStatus.Inactive:
                                fi_node.ImageKey = "InputStateOFF";
                                fi_node.SelectedImageKey = "InputStateOFF";
                                break;
                            case Constants.DeviceFreeInputStatus.FireAlarmActive:
                                fi_node.ImageKey = "FireON";
                                fi_node.SelectedImageKey = "FireON";
                                break;
                            case Constants.DeviceFreeInputStatus.FireAlarmInactive:
                                fi_node.ImageKey = "FireOFF";
                                fi_node.SelectedImageKey = "FireOFF";
                                break;
                            case Constants.DeviceFreeInputStatus.Unknown:
                                fi_node.ImageKey = "InputStateUnknown";
                                fi_node.SelectedImageKey = "InputStateUnknown";
                                break;
                        }
                    }
                    break;
                case Constants.DeviceTypes.FreeOutput:
                    // Output nodes sit inside the controller's "FO" group and are found the same
                    // way as input nodes.
                    TreeNode[] FreeOutputTreeNodeList = tvSystem.Nodes.Find("O" + DeviceID.ToString(), true);
                    TreeNode fo_node = FreeOutputTreeNodeList.FirstOrDefault();
                    if (fo_node != null)
                    {
                        switch (Status)
                        {
                            case Constants.DeviceFreeOutputStatus.FreeOutputDisabled:
                                fo_node.ImageKey = "OutputStateDisabled";
                                fo_node.SelectedImageKey = "OutputStateDisabled";
                                break;
                            case Constants.DeviceFreeOutputStatus.OutputOff:
                                fo_node.ImageKey = "OutputStateOFF";
                                fo_node.SelectedImageKey = "OutputStateOFF";
                                break;
                            case Constants.DeviceFreeOutputStatus.OutputON:
                                fo_node.ImageKey = "OutputStateON";
                                fo_node.SelectedImageKey = "OutputStateON";
                                break;
                            case Constants.DeviceFreeOutputStatus.Unknown:
                                fo_node.ImageKey = "OutputStateUnknown";
                                fo_node.SelectedImageKey = "OutputStateUnknown";
                                break;
                        }
                    }
                    break;
                // For the server there is no node; status values 85 and 86 set the polling label
                // text, and any other value leaves it unchanged.
                case Constants.DeviceTypes.Server:
                    switch (Status)
                    {
                        case 85:
                            tsslHardwarePulling.Text = "Server is pulling for events";
                            break;
                        case 86:
                            tsslHardwarePulling.Text = "Server is NOT pulling for events";
                            break;
                    }
                    break;
                // The tree has no reader nodes, so there is nothing to update here.
                case Constants.DeviceTypes.Reader:
                    //nič, saj branilce improviziramo 
                    break;
            }

        }

        // Display spremembe v konfiguGUIraciji sistema
        public void ConfigurationChanged(object sender, ConfigurationChangedArgs e)
        {
            // Marshals onto the UI thread through tvSystem; this is the same thread that owns
            // dgvEvents, which the called method writes to.
            this.tvSystem.Invoke(new Action(() => subDisplayConfigurationChange(e.DeviceType, e.Change, e.ItemID)));
        }
        // Display spremembe v konfiguGUIraciji sistema
        public void subDisplayConfigurationChange(byte DeviceType, byte Change, Int32 ItemID)
        {
            // Izpiše opozorilo o spremembi - POMEMBNO -> potrebno je ponovo osvežiti
            // REFRESH (odstranitev vseh eventov + spet prikaz vseh vrat, ...)
            string temp = "";
            // naredi temp string glede na to kaj se je zgodilo
            switch (DeviceType)
            {
                // The device type becomes a word prefix; a type not listed here leaves the prefix
                // empty, so only the ID and change follow.
                case Constants.DeviceTypes.Portal:
                    temp = "Portal ";
                    break;
                case Constants.DeviceTypes.Controler:
                    temp = "Controller ";
                    break;
                case Constants.DeviceTypes.Door:
                    temp = "Door ";
                    break;
                case Constants.DeviceTypes.Reader:
                    temp = "Reader ";
                    break;
                case Constants.DeviceTypes.FreeInput:
                    temp = "Input ";
                    break;
                case Constants.DeviceTypes.FreeOutput:
                    temp = "Output ";
                    break;
            }
            // Example: DeviceType Door, ItemID 12 and Change Delete build "Door 12 Deleted".
            temp += ItemID.ToString();
            // A Change value that matches no case leaves the text without a verb.
            switch (Change)
            {
                case Constants.ConfigurationChangedChange.Add:
                    temp += " Added";
                    break;
                case Constants.ConfigurationChangedChange.Edit:
                    temp += " Edited";
                    break;
                case Constants.ConfigurationChangedChange.Delete:
                    temp += " Deleted";
                    break;
            }

            // The row has the Server icon and an empty events-left cell; unlike the other
            // handlers, the time column gets the full DateTime.
            this.dgvEvents.Rows.Insert(0, DateTime.Now, "", "", "", "", temp, "", "", this.ilIkoni.Images["Server"], "");
        }
#endregion
#endregion

#region Dispose

        /// <summary>
        /// Disposes the components container, which owns the ImageList and both context menus
        /// created with it; base.Dispose handles the child controls.
        /// </summary>
        protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null)) 
            {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
#endregion
		
		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle8 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle9 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle10 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle11 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle12 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle13 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle14 = new System.Windows.Forms.DataGridViewCellStyle();
            this.mnuMain = new System.Windows.Forms.MenuStrip();
            this.tsmiConnectOneShot = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiConnectContinious = new System.Windows.Forms.ToolStripMenuItem();
            this.DisconnectToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiUsers = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiFunctionCards = new System.Windows.Forms.ToolStripMenuItem();
            this.ssStatus = new System.Windows.Forms.StatusStrip();
            this.tssEventsConnected = new System.Windows.Forms.ToolStripStatusLabel();
            this.tsslHardwarePulling = new System.Windows.Forms.ToolStripStatusLabel();
            this.tsslServerVersion = new System.Windows.Forms.ToolStripStatusLabel();
            this.ilIkoni = new System.Windows.Forms.ImageList(this.components);
            this.cmsDoorItem = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmiDoorItemOpen = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiDoorItemLock = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiDoorItemUnlock = new System.Windows.Forms.ToolStripMenuItem();
            this.cmsFreeOutput = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmiFreeOutputEnable = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiFreeOutputDisable = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiFreeOutputActivate = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiOutputON = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiOutputOFF = new System.Windows.Forms.ToolStripMenuItem();
            this.splitContainer1 = new System.Windows.Forms.SplitContainer();
            this.tvSystem = new System.Windows.Forms.TreeView();
            this.dgvEvents = new System.Windows.Forms.DataGridView();
            this.Time = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Network = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Controller = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Reader = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Door = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Event1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.User = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Key = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.Slika = new System.Windows.Forms.DataGridViewImageColumn();
            this.EventsLeft = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.mnuMain.SuspendLayout();
            this.ssStatus.SuspendLayout();
            this.cmsDoorItem.SuspendLayout();
            this.cmsFreeOutput.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).BeginInit();
            this.splitContainer1.Panel1.SuspendLayout();
            this.splitContainer1.Panel2.SuspendLayout();
            this.splitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvEvents)).BeginInit();
            this.SuspendLayout();
            // 
            // mnuMain
            // 
            this.mnuMain.BackColor = System.Drawing.SystemColors.Control;
            this.mnuMain.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.mnuMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiConnectOneShot,
            this.tsmiConnectContinious,
            this.DisconnectToolStripMenuItem,
            this.tsmiUsers,
            this.tsmiFunctionCards});
            this.mnuMain.Location = new System.Drawing.Point(0, 0);
            this.mnuMain.Name = "mnuMain";
            this.mnuMain.Size = new System.Drawing.Size(785, 24);
            this.mnuMain.TabIndex = 1;
            this.mnuMain.Text = "MenuStrip1";
            // 
            // tsmiConnectOneShot
            // 
            this.tsmiConnectOneShot.Name = "tsmiConnectOneShot";
            this.tsmiConnectOneShot.Size = new System.Drawing.Size(107, 20);
            this.tsmiConnectOneShot.Text = "Connect One Shot";
            this.tsmiConnectOneShot.Click += new System.EventHandler(this.tsmiConnectOneShot_Click);
            // 
            // tsmiConnectContinious
            // 
            this.tsmiConnectContinious.Name = "tsmiConnectContinious";
            this.tsmiConnectContinious.Size = new System.Drawing.Size(112, 20);
            this.tsmiConnectContinious.Text = "Connect Continious";
            this.tsmiConnectContinious.Click += new System.EventHandler(this.tsmiConnectContinious_Click);
            // 
            // DisconnectToolStripMenuItem
            // 
            this.DisconnectToolStripMenuItem.Enabled = false;
            this.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem";
            this.DisconnectToolStripMenuItem.Size = new System.Drawing.Size(71, 20);
            this.DisconnectToolStripMenuItem.Text = "Disconnect";
            this.DisconnectToolStripMenuItem.Click += new System.EventHandler(this.DisconnectToolStripMenuItem_Click);
            // 
            // tsmiUsers
            // 
            this.tsmiUsers.Name = "tsmiUsers";
            this.tsmiUsers.Size = new System.Drawing.Size(46, 20);
            this.tsmiUsers.Text = "Users";
            this.tsmiUsers.Click += new System.EventHandler(this.tsmiUsers_Click);
            // 
            // tsmiFunctionCards
            // 
            this.tsmiFunctionCards.Name = "tsmiFunctionCards";
            this.tsmiFunctionCards.Size = new System.Drawing.Size(91, 20);
            this.tsmiFunctionCards.Text = "Function Cards";
            this.tsmiFunctionCards.Click += new System.EventHandler(this.tsmiFunctionCards_Click);
            // 
            // ssStatus
            // 
            this.ssStatus.BackColor = System.Drawing.SystemColors.Control;
            this.ssStatus.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tssEventsConnected,
            this.tsslHardwarePulling,
            this.tsslServerVersion});
            this.ssStatus.Location = new System.Drawing.Point(0, 487);
            this.ssStatus.Name = "ssStatus";
            this.ssStatus.Size = new System.Drawing.Size(785, 22);
            this.ssStatus.TabIndex = 5;
            this.ssStatus.Tag = "XC";
            // 
            // tssEventsConnected
            // 
            this.tssEventsConnected.BorderSides = ((System.Windows.Forms.ToolStripStatusLabelBorderSides)((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left | System.Windows.Forms.ToolStripStatusLabelBorderSides.Right)));
            this.tssEventsConnected.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.tssEventsConnected.Name = "tssEventsConnected";
            this.tssEventsConnected.Padding = new System.Windows.Forms.Padding(20, 0, 20, 0);
            this.tssEventsConnected.Size = new System.Drawing.Size(44, 17);
            // 
            // tsslHardwarePulling
            // 
            this.tsslHardwarePulling.Name = "tsslHardwarePulling";
            this.tsslHardwarePulling.Size = new System.Drawing.Size(12, 17);
            this.tsslHardwarePulling.Text = "-";
            // 
            // tsslServerVersion
            // 
            this.tsslServerVersion.Name = "tsslServerVersion";
            this.tsslServerVersion.Size = new System.Drawing.Size(77, 17);
            this.tsslServerVersion.Text = "ServerVersion";
            // 
            // ilIkoni
            // 
            this.ilIkoni.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("ilIkoni.ImageStream")));
            this.ilIkoni.TransparentColor = System.Drawing.Color.Transparent;
            this.ilIkoni.Images.SetKeyName(0, "ControlerStateConnected");
            this.ilIkoni.Images.SetKeyName(1, "ControlerStateDisconnected");
            this.ilIkoni.Images.SetKeyName(2, "DoorStateUnknown");
            this.ilIkoni.Images.SetKeyName(3, "DoorStateClosed");
            this.ilIkoni.Images.SetKeyName(4, "Fire.ico");
            this.ilIkoni.Images.SetKeyName(5, "InputStateUnknown");
            this.ilIkoni.Images.SetKeyName(6, "InputStateON");
            this.ilIkoni.Images.SetKeyName(7, "InputStateOFF");
            this.ilIkoni.Images.SetKeyName(8, "FireON");
            this.ilIkoni.Images.SetKeyName(9, "FireOFF");
            this.ilIkoni.Images.SetKeyName(10, "PortalStateConnected");
            this.ilIkoni.Images.SetKeyName(11, "PortalStateDisconnected");
            this.ilIkoni.Images.SetKeyName(12, "OutputStateUnknown");
            this.ilIkoni.Images.SetKeyName(13, "OutputStateON");
            this.ilIkoni.Images.SetKeyName(14, "OutputStateOFF");
            this.ilIkoni.Images.SetKeyName(15, "OutputStateDisabled");
            this.ilIkoni.Images.SetKeyName(16, "PushButton");
            this.ilIkoni.Images.SetKeyName(17, "Portals");
            this.ilIkoni.Images.SetKeyName(18, "Reader");
            this.ilIkoni.Images.SetKeyName(19, "Server");
            this.ilIkoni.Images.SetKeyName(20, "User");
            this.ilIkoni.Images.SetKeyName(21, "DLL");
            this.ilIkoni.Images.SetKeyName(22, "AlarmNormal");
            this.ilIkoni.Images.SetKeyName(23, "DoorStateOpen");
            this.ilIkoni.Images.SetKeyName(24, "LockUnlocked");
            this.ilIkoni.Images.SetKeyName(25, "LockBlocked");
            this.ilIkoni.Images.SetKeyName(26, "LockLocked");
            this.ilIkoni.Images.SetKeyName(27, "LockUnknown");
            this.ilIkoni.Images.SetKeyName(28, "AlarmDoorForced");
            this.ilIkoni.Images.SetKeyName(29, "AlarmLeftOpen");
            this.ilIkoni.Images.SetKeyName(30, "AlarmOpenTooLong");
            // 
            // cmsDoorItem
            // 
            this.cmsDoorItem.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiDoorItemOpen,
            this.tsmiDoorItemLock,
            this.tsmiDoorItemUnlock});
            this.cmsDoorItem.Name = "cmsDoorItem";
            this.cmsDoorItem.Size = new System.Drawing.Size(119, 70);
            // 
            // tsmiDoorItemOpen
            // 
            this.tsmiDoorItemOpen.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiDoorItemOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiDoorItemOpen.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiDoorItemOpen.Name = "tsmiDoorItemOpen";
            this.tsmiDoorItemOpen.Size = new System.Drawing.Size(118, 22);
            this.tsmiDoorItemOpen.Text = "Release";
            this.tsmiDoorItemOpen.Click += new System.EventHandler(this.tsmiDoorItemOpen_Click);
            // 
            // tsmiDoorItemLock
            // 
            this.tsmiDoorItemLock.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiDoorItemLock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiDoorItemLock.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiDoorItemLock.Name = "tsmiDoorItemLock";
            this.tsmiDoorItemLock.Size = new System.Drawing.Size(118, 22);
            this.tsmiDoorItemLock.Text = "Block";
            this.tsmiDoorItemLock.Click += new System.EventHandler(this.tsmiDoorItemLock_Click);
            // 
            // tsmiDoorItemUnlock
            // 
            this.tsmiDoorItemUnlock.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiDoorItemUnlock.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiDoorItemUnlock.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiDoorItemUnlock.Name = "tsmiDoorItemUnlock";
            this.tsmiDoorItemUnlock.Size = new System.Drawing.Size(118, 22);
            this.tsmiDoorItemUnlock.Text = "Unblock";
            this.tsmiDoorItemUnlock.Click += new System.EventHandler(this.tsmiDoorItemUnlock_Click);
            // 
            // cmsFreeOutput
            // 
            this.cmsFreeOutput.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiFreeOutputEnable,
            this.tsmiFreeOutputDisable,
            this.tsmiFreeOutputActivate,
            this.tsmiOutputON,
            this.tsmiOutputOFF});
            this.cmsFreeOutput.Name = "cmsFreeOutput";
            this.cmsFreeOutput.Size = new System.Drawing.Size(124, 114);
            // 
            // tsmiFreeOutputEnable
            // 
            this.tsmiFreeOutputEnable.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiFreeOutputEnable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiFreeOutputEnable.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiFreeOutputEnable.Name = "tsmiFreeOutputEnable";
            this.tsmiFreeOutputEnable.Size = new System.Drawing.Size(123, 22);
            this.tsmiFreeOutputEnable.Text = "Enable";
            this.tsmiFreeOutputEnable.Click += new System.EventHandler(this.tsmiFreeOutputEnable_Click);
            // 
            // tsmiFreeOutputDisable
            // 
            this.tsmiFreeOutputDisable.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiFreeOutputDisable.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiFreeOutputDisable.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiFreeOutputDisable.Name = "tsmiFreeOutputDisable";
            this.tsmiFreeOutputDisable.Size = new System.Drawing.Size(123, 22);
            this.tsmiFreeOutputDisable.Text = "Disable";
            this.tsmiFreeOutputDisable.Click += new System.EventHandler(this.tsmiFreeOutputDisable_Click);
            // 
            // tsmiFreeOutputActivate
            // 
            this.tsmiFreeOutputActivate.BackColor = System.Drawing.SystemColors.Control;
            this.tsmiFreeOutputActivate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text;
            this.tsmiFreeOutputActivate.ForeColor = System.Drawing.SystemColors.ControlText;
            this.tsmiFreeOutputActivate.Name = "tsmiFreeOutputActivate";
            this.tsmiFreeOutputActivate.Size = new System.Drawing.Size(123, 22);
            this.tsmiFreeOutputActivate.Text = "Activate";
            this.tsmiFreeOutputActivate.Click += new System.EventHandler(this.tsmiFreeOutputActivate_Click);
            // 
            // tsmiOutputON
            // 
            this.tsmiOutputON.Name = "tsmiOutputON";
            this.tsmiOutputON.Size = new System.Drawing.Size(123, 22);
            this.tsmiOutputON.Text = "Turn ON";
            this.tsmiOutputON.Click += new System.EventHandler(this.tsmiOutputON_Click);
            // 
            // tsmiOutputOFF
            // 
            this.tsmiOutputOFF.Name = "tsmiOutputOFF";
            this.tsmiOutputOFF.Size = new System.Drawing.Size(123, 22);
            this.tsmiOutputOFF.Text = "Turn OFF";
            this.tsmiOutputOFF.Click += new System.EventHandler(this.tsmiOutputOFF_Click);
            // 
            // splitContainer1
            // 
            this.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer1.Location = new System.Drawing.Point(0, 24);
            this.splitContainer1.Name = "splitContainer1";
            // 
            // splitContainer1.Panel1
            // 
            this.splitContainer1.Panel1.Controls.Add(this.tvSystem);
            // 
            // splitContainer1.Panel2
            // 
            this.splitContainer1.Panel2.Controls.Add(this.dgvEvents);
            this.splitContainer1.Size = new System.Drawing.Size(785, 463);
            this.splitContainer1.SplitterDistance = 261;
            this.splitContainer1.TabIndex = 8;
            // 
            // tvSystem
            // 
            this.tvSystem.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(255)))), ((int)(((byte)(255)))), ((int)(((byte)(255)))));
            this.tvSystem.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tvSystem.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold);
            this.tvSystem.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(32)))), ((int)(((byte)(32)))), ((int)(((byte)(32)))));
            this.tvSystem.HideSelection = false;
            this.tvSystem.ImageIndex = 0;
            this.tvSystem.ImageList = this.ilIkoni;
            this.tvSystem.Location = new System.Drawing.Point(0, 0);
            this.tvSystem.Name = "tvSystem";
            this.tvSystem.SelectedImageIndex = 0;
            this.tvSystem.ShowNodeToolTips = true;
            this.tvSystem.Size = new System.Drawing.Size(261, 463);
            this.tvSystem.TabIndex = 1;
            this.tvSystem.NodeMouseClick += new System.Windows.Forms.TreeNodeMouseClickEventHandler(this.tvSystem_NodeMouseClick);
            // 
            // dgvEvents
            // 
            this.dgvEvents.AllowUserToAddRows = false;
            dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black;
            this.dgvEvents.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvEvents.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.dgvEvents.BackgroundColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvEvents.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle2;
            this.dgvEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvEvents.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.Time,
            this.Network,
            this.Controller,
            this.Reader,
            this.Door,
            this.Event1,
            this.User,
            this.Key,
            this.Slika,
            this.EventsLeft});
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvEvents.DefaultCellStyle = dataGridViewCellStyle3;
            this.dgvEvents.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvEvents.Location = new System.Drawing.Point(0, 0);
            this.dgvEvents.Name = "dgvEvents";
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            dataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvEvents.RowHeadersDefaultCellStyle = dataGridViewCellStyle4;
            this.dgvEvents.RowHeadersVisible = false;
            dataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black;
            dataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvEvents.RowsDefaultCellStyle = dataGridViewCellStyle5;
            this.dgvEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect;
            this.dgvEvents.Size = new System.Drawing.Size(520, 463);
            this.dgvEvents.TabIndex = 1;
            // 
            // Time
            // 
            this.Time.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Time.DefaultCellStyle = dataGridViewCellStyle6;
            this.Time.HeaderText = "Time";
            this.Time.MinimumWidth = 100;
            this.Time.Name = "Time";
            this.Time.ReadOnly = true;
            // 
            // Network
            // 
            this.Network.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Network.DefaultCellStyle = dataGridViewCellStyle7;
            this.Network.HeaderText = "Portal";
            this.Network.MinimumWidth = 50;
            this.Network.Name = "Network";
            this.Network.ReadOnly = true;
            // 
            // Controller
            // 
            this.Controller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Controller.DefaultCellStyle = dataGridViewCellStyle8;
            this.Controller.HeaderText = "Controller";
            this.Controller.MinimumWidth = 50;
            this.Controller.Name = "Controller";
            this.Controller.ReadOnly = true;
            // 
            // Reader
            // 
            this.Reader.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Reader.DefaultCellStyle = dataGridViewCellStyle9;
            this.Reader.HeaderText = "Reader";
            this.Reader.MinimumWidth = 50;
            this.Reader.Name = "Reader";
            this.Reader.ReadOnly = true;
            // 
            // Door
            // 
            this.Door.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Door.DefaultCellStyle = dataGridViewCellStyle10;
            this.Door.HeaderText = "Door";
            this.Door.MinimumWidth = 50;
            this.Door.Name = "Door";
            this.Door.ReadOnly = true;
            // 
            // Event1
            // 
            this.Event1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Event1.DefaultCellStyle = dataGridViewCellStyle11;
            this.Event1.HeaderText = "Event";
            this.Event1.MinimumWidth = 150;
            this.Event1.Name = "Event1";
            this.Event1.ReadOnly = true;
            this.Event1.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            // 
            // User
            // 
            this.User.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.User.DefaultCellStyle = dataGridViewCellStyle12;
            this.User.HeaderText = "User";
            this.User.MinimumWidth = 150;
            this.User.Name = "User";
            this.User.ReadOnly = true;
            // 
            // Key
            // 
            this.Key.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.Key.DefaultCellStyle = dataGridViewCellStyle13;
            this.Key.HeaderText = "Key";
            this.Key.MinimumWidth = 50;
            this.Key.Name = "Key";
            this.Key.ReadOnly = true;
            // 
            // Slika
            // 
            this.Slika.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            this.Slika.HeaderText = "Image";
            this.Slika.MinimumWidth = 30;
            this.Slika.Name = "Slika";
            this.Slika.ReadOnly = true;
            // 
            // EventsLeft
            // 
            this.EventsLeft.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
            dataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.EventsLeft.DefaultCellStyle = dataGridViewCellStyle14;
            this.EventsLeft.HeaderText = "Events #";
            this.EventsLeft.MinimumWidth = 20;
            this.EventsLeft.Name = "EventsLeft";
            this.EventsLeft.ReadOnly = true;
            // 
            // frmMain
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(785, 509);
            this.Controls.Add(this.splitContainer1);
            this.Controls.Add(this.ssStatus);
            this.Controls.Add(this.mnuMain);
            this.Name = "frmMain";
            this.Text = "PROS Client Demo C# 1.1";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmMain_FormClosing);
            this.Load += new System.EventHandler(this.frmMain_Load);
            this.mnuMain.ResumeLayout(false);
            this.mnuMain.PerformLayout();
            this.ssStatus.ResumeLayout(false);
            this.ssStatus.PerformLayout();
            this.cmsDoorItem.ResumeLayout(false);
            this.cmsFreeOutput.ResumeLayout(false);
            this.splitContainer1.Panel1.ResumeLayout(false);
            this.splitContainer1.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer1)).EndInit();
            this.splitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvEvents)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }
		#endregion
        /// <summary>
        /// Holds the connect, disconnect, users and function cards items, in that order.
        /// </summary>
        internal System.Windows.Forms.MenuStrip mnuMain;
        internal System.Windows.Forms.ToolStripMenuItem tsmiConnectOneShot;
        internal System.Windows.Forms.ToolStripMenuItem tsmiConnectContinious;
        /// <summary>
        /// Disabled at startup and enabled only after a connection dialog is confirmed.
        /// </summary>
        internal System.Windows.Forms.ToolStripMenuItem DisconnectToolStripMenuItem;
        internal System.Windows.Forms.ToolStripMenuItem tsmiUsers;
        internal System.Windows.Forms.ToolStripMenuItem tsmiFunctionCards;
        internal System.Windows.Forms.StatusStrip ssStatus;
        /// <summary>
        /// Shows the name of the connection state last reported by ConnectionEventHandler.
        /// </summary>
        internal System.Windows.Forms.ToolStripStatusLabel tssEventsConnected;
        /// <summary>
        /// Written only by server status values 85 and 86.
        /// </summary>
        internal System.Windows.Forms.ToolStripStatusLabel tsslHardwarePulling;
        internal System.Windows.Forms.ToolStripStatusLabel tsslServerVersion;
        /// <summary>
        /// Every ImageKey and Images[...] string used in this form must match a key set on this
        /// list; an unknown key gives a null image in the grid and shows no icon on a tree node.
        /// </summary>
        internal System.Windows.Forms.ImageList ilIkoni;
        /// <summary>
        /// Attached by subDisplayClient to each door node.
        /// </summary>
        internal System.Windows.Forms.ContextMenuStrip cmsDoorItem;
        internal System.Windows.Forms.ToolStripMenuItem tsmiDoorItemOpen;
        internal System.Windows.Forms.ToolStripMenuItem tsmiDoorItemLock;
        internal System.Windows.Forms.ToolStripMenuItem tsmiDoorItemUnlock;
        /// <summary>
        /// Attached by subDisplayClient to each output node.
        /// </summary>
        internal System.Windows.Forms.ContextMenuStrip cmsFreeOutput;
        internal System.Windows.Forms.ToolStripMenuItem tsmiFreeOutputEnable;
        internal System.Windows.Forms.ToolStripMenuItem tsmiFreeOutputDisable;
        internal System.Windows.Forms.ToolStripMenuItem tsmiFreeOutputActivate;
        private System.Windows.Forms.SplitContainer splitContainer1;
        /// <summary>
        /// Node keys follow the prefix scheme from subDisplayClient, and the status updates rely on
        /// it.
        /// </summary>
        internal System.Windows.Forms.TreeView tvSystem;
        /// <summary>
        /// Rows are always inserted at index 0, so the newest entry is at the top; the column order
        /// below is the order of the values passed to every Rows.Insert call.
        /// </summary>
        internal System.Windows.Forms.DataGridView dgvEvents;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Time;
        /// <summary>
        /// Despite its name, this column's header is "Portal" and it receives the portal name.
        /// </summary>
        internal System.Windows.Forms.DataGridViewTextBoxColumn Network;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Controller;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Reader;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Door;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Event1;
        internal System.Windows.Forms.DataGridViewTextBoxColumn User;
        internal System.Windows.Forms.DataGridViewTextBoxColumn Key;
        /// <summary>
        /// The image column; it receives a user photo or a status icon from ilIkoni.
        /// </summary>
        internal System.Windows.Forms.DataGridViewImageColumn Slika;
        /// <summary>
        /// Receives the EventsLeft count carried by each hardware event.
        /// </summary>
        internal System.Windows.Forms.DataGridViewTextBoxColumn EventsLeft;
        internal System.Windows.Forms.ToolStripMenuItem tsmiOutputON;
        internal System.Windows.Forms.ToolStripMenuItem tsmiOutputOFF;
        /// <summary>
        /// Created at the start of InitializeComponent and disposed in Dispose along with every
        /// component added to it.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
    }
}

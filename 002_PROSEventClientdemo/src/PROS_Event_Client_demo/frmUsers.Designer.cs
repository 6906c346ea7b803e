using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Data;
using System.Windows.Forms;

namespace PROS_Event_Client_Demo
{
    /// <summary>PROS Client sample project</summary>
    public class frmUsers : Form
    {
        internal DataRow rowUserSelected;

        /// <summary>Defines that the Users form has been loaded into memory</summary>
        bool blnFormLoaded;

        /// <summary>Defines the kind of object the Users form is loaded with: 0 = Cardholders, 2 = system functions</summary>
        private int _intUserType;

        private System.ComponentModel.IContainer components = null;

        internal DataGridView dgvUsers;
        internal DataGridViewTextBoxColumn Ime;
        internal GroupBox gbParameters;
        internal Label lblUserName;
        internal TextBox txtName;
        internal Label lblID2;
        internal Label lblID3;
        internal Label lblID1;
        internal TextBox txtID1;
        internal TextBox txtID3;
        internal TextBox txtID2;
        internal Label lblID;
        internal TextBox txtID;
        internal PictureBox picFoto;
        internal TabControl tabUsers;
        internal TabPage tabBasic;
        internal GroupBox gbTabBasic;
        internal Label lblDateTo;
        internal Label lblDateFrom;
        internal Label lblDepartmentName;
        internal GroupBox gbFunction;
        internal RadioButton rb202;
        internal RadioButton rb240;
        internal RadioButton rb173;
        internal RadioButton rb234;
        internal Label lblDepartment;
        internal Label lblValFrom;
        internal Label lblValTo;
        internal TabPage tabDetails1;
        internal GroupBox gbTabDetails;
        internal Label lblEmployeeID;
        internal Label lblWorkemail;
        internal TextBox Detail8;
        internal Label lblWorkMobile;
        internal TextBox Detail7;
        internal Label lblWorkPhone;
        internal TextBox Detail6;
        internal Label lblWorkAddress;
        internal TextBox Detail5;
        internal Label lblJobTitle;
        internal TextBox Detail4;
        internal Label lblWorkFax;
        internal TextBox Detail3;
        internal Label lblBlood;
        internal TextBox Detail2;
        internal TextBox Detail1;
        internal TabPage tabDetails2;
        internal GroupBox gbTabDetails2;
        internal Label lblDetail5;
        internal Label lblDetail4;
        internal Label lblDetail3;
        internal Label lblDetail2;
        internal Label lblDetail1;
        internal TextBox Detail17;
        internal TextBox Detail16;
        internal TextBox Detail15;
        internal TextBox Detail14;
        internal TextBox Detail13;
        internal Label lblPersonalEmail;
        internal Label lblHomeAddress;
        internal Label lblPrivateMobile;
        internal Label lblHomePhone;
        internal TextBox Detail12;
        internal TextBox Detail9;
        internal TextBox Detail11;
        internal TextBox Detail10;

        /// <summary>Form class constructor (accepting the argument that defines the object type)</summary>
        /// <param name="intUserType">Parameter that indicates whether the form shows cardholders or functions</param>
        public frmUsers(int intUserType)
        {
            InitializeComponent();
            _intUserType = intUserType;
        }

        /// <summary>Form load Routine</summary>
        private void frmUsers_Load(object sender, EventArgs e)
        {
            //If cardholders are the object, the function radio buttons are hidden
            if (_intUserType == 0)
                gbFunction.Visible = false;

            Cursor = System.Windows.Forms.Cursors.Default;

            subLoadUsers();
        }

        /// <summary>Loading of all users</summary>
        private void subLoadUsers()
        {
            try
            {
                string strFilter = "";
                blnFormLoaded = false;
                dgvUsers.Rows.Clear();

                //Filter loading for a specific function
                switch (_intUserType)
                {
                    case 0:
                        strFilter = "(FCard IN (0, 86))";
                        break;
                    case 2:
                        strFilter = "(FCard IN (173, 202, 234, 240))";
                        break;
                }

                //Use filtered values of the gdtUsers table (filter in variable)
                foreach (var row in frmMain.PROSClient.gdtUsers.Select(strFilter))
                {
                    //Add item and access unique key in the object's "Tag" property
                    dgvUsers.Rows.Add(row["Name"].ToString());
                    dgvUsers.Rows[dgvUsers.Rows.Count - 1].Tag = row["RedBr"].ToString();
                }

                //sort the list by name
                dgvUsers.Sort(this.dgvUsers.Columns[0], System.ComponentModel.ListSortDirection.Ascending);

                blnFormLoaded = true;

                //set the cursor on the first item of the list
                dgvUsers_CellEnter(null, null);
            }
            catch (Exception ex)
            {
                System.Diagnostics.Debug.Print(System.DateTime.Now.TimeOfDay.ToString() + " Error in frmUsers/subLoadUsers: " + ex.Message);
                MessageBox.Show("Error in frmUsers/subLoadUsers: " + ex.Message);
            }
        }


        /// <summary>Displaying data per user</summary>
        private void dgvUsers_CellEnter(object sender, DataGridViewCellEventArgs e)
        {
            if (!blnFormLoaded)
                return;

            if (dgvUsers.Rows.Count == 0)
            {
                switch (_intUserType)
                {
                    case 0:
                        lblDepartmentName.Text = "";
                        picFoto.Image = null;
                        break;
                }
                txtName.Clear();
            }
            else
            {
                rowUserSelected = frmMain.PROSClient.gdtUsers.Rows.Find(Convert.ToInt32(dgvUsers.CurrentRow.Tag));

                txtName.Text = rowUserSelected["Name"].ToString();
                txtID.Text = rowUserSelected["ID"].ToString();
                if (txtID.Text.Length == 0) txtID.Text = "0";

                txtID1.Text = rowUserSelected["ID1"].ToString();
                if (txtID1.Text.Length == 0) txtID1.Text = "0";

                txtID2.Text = rowUserSelected["ID2"].ToString();
                if (txtID2.Text.Length == 0) txtID2.Text = "0";

                txtID3.Text = rowUserSelected["ID3"].ToString();
                if (txtID3.Text.Length == 0) txtID3.Text = "0";

                lblDateFrom.Text = Convert.ToDateTime(rowUserSelected["Start"]).ToString();
                lblDateTo.Text = Convert.ToDateTime(rowUserSelected["Stop"]).ToString();

                switch (_intUserType)
                {
                    case 0:
                        //find department
                        DataRow rowDepartmentSelected = frmMain.PROSClient.gdtDepartments.Rows.Find(Convert.ToInt32(rowUserSelected["Department"]));
                        if (rowDepartmentSelected == null)
                            lblDepartmentName.Text = "";
                        else
                            lblDepartmentName.Text = rowDepartmentSelected["Name"].ToString();

                        //Import photo and put it into the form; the previous photo is released once replaced
                        Image imgOld = picFoto.Image;
                        if (rowUserSelected["Foto"].Equals(DBNull.Value))
                        {
                            picFoto.Image = null;
                        }
                        else
                        {
                            picFoto.Image = modFunctions.fnImageFromBytes(((byte[])rowUserSelected["Foto"]));
                        }
                        if (imgOld != null) imgOld.Dispose();

                        //sync the detail tab1 and tab2
                        //tab1
                        var TextBoxesTab1 = gbTabDetails.Controls.OfType<TextBox>();

                        foreach (var item in TextBoxesTab1)
                        {
                            item.Text = rowUserSelected[item.Name].ToString();
                        }

                        //tab2
                        var TextBoxesTab2 = gbTabDetails2.Controls.OfType<TextBox>();

                        foreach (var item in TextBoxesTab2)
                        {
                            item.Text = rowUserSelected[item.Name].ToString();
                        }
                        break;
                    case 2:
                        var Buttons = gbFunction.Controls.OfType<RadioButton>();

                        foreach (var item in Buttons)
                        {
                            if (Convert.ToInt32(item.Tag) == Convert.ToInt32(rowUserSelected["FCard"]))
                            {
                                item.Checked = true;
                                break;
                            }
                        }
                        break;
                }
            }
        }
        /// <summary>Clean up any resources being used</summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
            private void InitializeComponent()
        {
            dgvUsers = new DataGridView();
            Ime = new DataGridViewTextBoxColumn();
            gbParameters = new GroupBox();
            lblUserName = new Label();
            txtName = new TextBox();
            lblID2 = new Label();
            lblID3 = new Label();
            lblID1 = new Label();
            txtID1 = new TextBox();
            txtID3 = new TextBox();
            txtID2 = new TextBox();
            lblID = new Label();
            txtID = new TextBox();
            picFoto = new PictureBox();
            tabUsers = new TabControl();
            tabBasic = new TabPage();
            gbTabBasic = new GroupBox();
            lblDateTo = new Label();
            lblDateFrom = new Label();
            lblDepartmentName = new Label();
            gbFunction = new GroupBox();
            rb202 = new RadioButton();
            rb240 = new RadioButton();
            rb173 = new RadioButton();
            rb234 = new RadioButton();
            lblDepartment = new Label();
            lblValFrom = new Label();
            lblValTo = new Label();
            tabDetails1 = new TabPage();
            gbTabDetails = new GroupBox();
            lblEmployeeID = new Label();
            lblWorkemail = new Label();
            Detail8 = new TextBox();
            lblWorkMobile = new Label();
            Detail7 = new TextBox();
            lblWorkPhone = new Label();
            Detail6 = new TextBox();
            lblWorkAddress = new Label();
            Detail5 = new TextBox();
            lblJobTitle = new Label();
            Detail4 = new TextBox();
            lblWorkFax = new Label();
            Detail3 = new TextBox();
            lblBlood = new Label();
            Detail2 = new TextBox();
            Detail1 = new TextBox();
            tabDetails2 = new TabPage();
            gbTabDetails2 = new GroupBox();
            lblDetail5 = new Label();
            lblDetail4 = new Label();
            lblDetail3 = new Label();
            lblDetail2 = new Label();
            lblDetail1 = new Label();
            Detail17 = new TextBox();
            Detail16 = new TextBox();
            Detail15 = new TextBox();
            Detail14 = new TextBox();
            Detail13 = new TextBox();
            lblPersonalEmail = new Label();
            lblHomeAddress = new Label();
            lblPrivateMobile = new Label();
            lblHomePhone = new Label();
            Detail12 = new TextBox();
            Detail9 = new TextBox();
            Detail11 = new TextBox();
            Detail10 = new TextBox();
            ((System.ComponentModel.ISupportInitialize)dgvUsers).BeginInit();
            gbParameters.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)picFoto).BeginInit();
            tabUsers.SuspendLayout();
            tabBasic.SuspendLayout();
            gbTabBasic.SuspendLayout();
            gbFunction.SuspendLayout();
            tabDetails1.SuspendLayout();
            gbTabDetails.SuspendLayout();
            tabDetails2.SuspendLayout();
            gbTabDetails2.SuspendLayout();
            SuspendLayout();
            // 
            // dgvUsers
            // 
            dgvUsers.AllowUserToAddRows = false;
            dgvUsers.AllowUserToDeleteRows = false;
            dgvUsers.AllowUserToResizeRows = false;
            dgvUsers.BorderStyle = BorderStyle.None;
            dgvUsers.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            dgvUsers.Columns.AddRange(new DataGridViewColumn[] { Ime });
            dgvUsers.Location = new Point(12, 12);
            dgvUsers.MultiSelect = false;
            dgvUsers.Name = "dgvUsers";
            dgvUsers.RowHeadersVisible = false;
            dgvUsers.SelectionMode = DataGridViewSelectionMode.CellSelect;
            dgvUsers.Size = new Size(286, 537);
            dgvUsers.TabIndex = 1;
            dgvUsers.CellEnter += dgvUsers_CellEnter;
            // 
            // Ime
            // 
            Ime.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
            Ime.HeaderText = "Name";
            Ime.Name = "Ime";
            Ime.ReadOnly = true;
            // 
            // gbParameters
            // 
            gbParameters.Controls.Add(lblUserName);
            gbParameters.Controls.Add(txtName);
            gbParameters.Controls.Add(lblID2);
            gbParameters.Controls.Add(lblID3);
            gbParameters.Controls.Add(lblID1);
            gbParameters.Controls.Add(txtID1);
            gbParameters.Controls.Add(txtID3);
            gbParameters.Controls.Add(txtID2);
            gbParameters.Controls.Add(lblID);
            gbParameters.Controls.Add(txtID);
            gbParameters.Location = new Point(304, 12);
            gbParameters.Name = "gbParameters";
            gbParameters.Size = new Size(430, 157);
            gbParameters.TabIndex = 39;
            gbParameters.TabStop = false;
            // 
            // lblUserName
            // 
            lblUserName.AutoSize = true;
            lblUserName.BackColor = SystemColors.Control;
            lblUserName.Font = new Font("Microsoft Sans Serif", 9.75F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
            lblUserName.ForeColor = SystemColors.ControlText;
            lblUserName.Location = new Point(10, 15);
            lblUserName.Margin = new Padding(4, 0, 4, 0);
            lblUserName.Name = "lblUserName";
            lblUserName.Size = new Size(74, 16);
            lblUserName.TabIndex = 2;
            lblUserName.Text = "User name";
            // 
            // txtName
            // 
            txtName.Location = new Point(92, 12);
            txtName.Margin = new Padding(4);
            txtName.MaxLength = 40;
            txtName.Name = "txtName";
            txtName.Size = new Size(289, 20);
            txtName.TabIndex = 2;
            // 
            // lblID2
            // 
            lblID2.AutoSize = true;
            lblID2.BackColor = SystemColors.Control;
            lblID2.ForeColor = SystemColors.ControlText;
            lblID2.Location = new Point(10, 100);
            lblID2.Margin = new Padding(4, 0, 4, 0);
            lblID2.Name = "lblID2";
            lblID2.Size = new Size(27, 13);
            lblID2.TabIndex = 23;
            lblID2.Text = "ID 2";
            // 
            // lblID3
            // 
            lblID3.AutoSize = true;
            lblID3.BackColor = SystemColors.Control;
            lblID3.ForeColor = SystemColors.ControlText;
            lblID3.Location = new Point(10, 128);
            lblID3.Margin = new Padding(4, 0, 4, 0);
            lblID3.Name = "lblID3";
            lblID3.Size = new Size(27, 13);
            lblID3.TabIndex = 23;
            lblID3.Text = "ID 3";
            // 
            // lblID1
            // 
            lblID1.AutoSize = true;
            lblID1.BackColor = SystemColors.Control;
            lblID1.ForeColor = SystemColors.ControlText;
            lblID1.Location = new Point(10, 72);
            lblID1.Margin = new Padding(4, 0, 4, 0);
            lblID1.Name = "lblID1";
            lblID1.Size = new Size(27, 13);
            lblID1.TabIndex = 23;
            lblID1.Text = "ID 1";
            // 
            // txtID1
            // 
            txtID1.HideSelection = false;
            txtID1.Location = new Point(225, 69);
            txtID1.MaxLength = 10;
            txtID1.Name = "txtID1";
            txtID1.Size = new Size(90, 20);
            txtID1.TabIndex = 3;
            txtID1.Tag = "1";
            txtID1.Text = "0";
            txtID1.TextAlign = HorizontalAlignment.Right;
            // 
            // txtID3
            // 
            txtID3.HideSelection = false;
            txtID3.Location = new Point(225, 125);
            txtID3.MaxLength = 10;
            txtID3.Name = "txtID3";
            txtID3.Size = new Size(90, 20);
            txtID3.TabIndex = 3;
            txtID3.Tag = "3";
            txtID3.Text = "0";
            txtID3.TextAlign = HorizontalAlignment.Right;
            // 
            // txtID2
            // 
            txtID2.HideSelection = false;
            txtID2.Location = new Point(225, 97);
            txtID2.MaxLength = 10;
            txtID2.Name = "txtID2";
            txtID2.Size = new Size(90, 20);
            txtID2.TabIndex = 3;
            txtID2.Tag = "2";
            txtID2.Text = "0";
            txtID2.TextAlign = HorizontalAlignment.Right;
            // 
            // lblID
            // 
            lblID.AutoSize = true;
            lblID.BackColor = SystemColors.Control;
            lblID.ForeColor = SystemColors.HotTrack;
            lblID.Location = new Point(9, 44);
            lblID.Margin = new Padding(4, 0, 4, 0);
            lblID.Name = "lblID";
            lblID.Size = new Size(89, 13);
            lblID.TabIndex = 23;
            lblID.Text = "ID (Card Number)";
            // 
            // txtID
            // 
            txtID.HideSelection = false;
            txtID.Location = new Point(225, 41);
            txtID.MaxLength = 10;
            txtID.Name = "txtID";
            txtID.Size = new Size(90, 20);
            txtID.TabIndex = 3;
            txtID.Tag = "0";
            txtID.Text = "0";
            txtID.TextAlign = HorizontalAlignment.Right;
            // 
            // picFoto
            // 
            picFoto.BackColor = SystemColors.Control;
            picFoto.BackgroundImageLayout = ImageLayout.None;
            picFoto.BorderStyle = BorderStyle.FixedSingle;
            picFoto.Location = new Point(750, 12);
            picFoto.Name = "picFoto";
            picFoto.Size = new Size(124, 148);
            picFoto.SizeMode = PictureBoxSizeMode.CenterImage;
            picFoto.TabIndex = 40;
            picFoto.TabStop = false;
            // 
            // tabUsers
            // 
            tabUsers.Appearance = TabAppearance.Buttons;
            tabUsers.Controls.Add(tabBasic);
            tabUsers.Controls.Add(tabDetails1);
            tabUsers.Controls.Add(tabDetails2);
            tabUsers.Location = new Point(304, 175);
            tabUsers.Multiline = true;
            tabUsers.Name = "tabUsers";
            tabUsers.SelectedIndex = 0;
            tabUsers.Size = new Size(576, 381);
            tabUsers.TabIndex = 41;
            // 
            // tabBasic
            // 
            tabBasic.BackColor = SystemColors.Control;
            tabBasic.Controls.Add(gbTabBasic);
            tabBasic.ForeColor = SystemColors.ControlText;
            tabBasic.Location = new Point(4, 25);
            tabBasic.Name = "tabBasic";
            tabBasic.Padding = new Padding(3);
            tabBasic.Size = new Size(568, 352);
            tabBasic.TabIndex = 0;
            tabBasic.Text = "Basic";
            tabBasic.UseVisualStyleBackColor = true;
            // 
            // gbTabBasic
            // 
            gbTabBasic.Controls.Add(lblDateTo);
            gbTabBasic.Controls.Add(lblDateFrom);
            gbTabBasic.Controls.Add(lblDepartmentName);
            gbTabBasic.Controls.Add(gbFunction);
            gbTabBasic.Controls.Add(lblDepartment);
            gbTabBasic.Controls.Add(lblValFrom);
            gbTabBasic.Controls.Add(lblValTo);
            gbTabBasic.Dock = DockStyle.Fill;
            gbTabBasic.Location = new Point(3, 3);
            gbTabBasic.Name = "gbTabBasic";
            gbTabBasic.Size = new Size(562, 346);
            gbTabBasic.TabIndex = 40;
            gbTabBasic.TabStop = false;
            // 
            // lblDateTo
            // 
            lblDateTo.AutoSize = true;
            lblDateTo.BackColor = SystemColors.Control;
            lblDateTo.ForeColor = SystemColors.ControlText;
            lblDateTo.Location = new Point(209, 81);
            lblDateTo.Margin = new Padding(4, 0, 4, 0);
            lblDateTo.Name = "lblDateTo";
            lblDateTo.Size = new Size(20, 13);
            lblDateTo.TabIndex = 43;
            lblDateTo.Text = "To";
            // 
            // lblDateFrom
            // 
            lblDateFrom.AutoSize = true;
            lblDateFrom.BackColor = SystemColors.Control;
            lblDateFrom.ForeColor = SystemColors.ControlText;
            lblDateFrom.Location = new Point(209, 51);
            lblDateFrom.Margin = new Padding(4, 0, 4, 0);
            lblDateFrom.Name = "lblDateFrom";
            lblDateFrom.Size = new Size(30, 13);
            lblDateFrom.TabIndex = 42;
            lblDateFrom.Text = "From";
            // 
            // lblDepartmentName
            // 
            lblDepartmentName.AutoSize = true;
            lblDepartmentName.BackColor = SystemColors.Control;
            lblDepartmentName.ForeColor = SystemColors.ControlText;
            lblDepartmentName.Location = new Point(209, 22);
            lblDepartmentName.Margin = new Padding(4, 0, 4, 0);
            lblDepartmentName.Name = "lblDepartmentName";
            lblDepartmentName.Size = new Size(62, 13);
            lblDepartmentName.TabIndex = 41;
            lblDepartmentName.Text = "Department";
            // 
            // gbFunction
            // 
            gbFunction.Controls.Add(rb202);
            gbFunction.Controls.Add(rb240);
            gbFunction.Controls.Add(rb173);
            gbFunction.Controls.Add(rb234);
            gbFunction.Enabled = false;
            gbFunction.Location = new Point(10, 157);
            gbFunction.Name = "gbFunction";
            gbFunction.Size = new Size(212, 137);
            gbFunction.TabIndex = 28;
            gbFunction.TabStop = false;
            // 
            // rb202
            // 
            rb202.AutoSize = true;
            rb202.ImeMode = ImeMode.NoControl;
            rb202.Location = new Point(22, 104);
            rb202.Name = "rb202";
            rb202.Size = new Size(139, 17);
            rb202.TabIndex = 30;
            rb202.Tag = "202";
            rb202.Text = "Reset User  APB loction";
            rb202.UseVisualStyleBackColor = true;
            // 
            // rb240
            // 
            rb240.AutoSize = true;
            rb240.ImeMode = ImeMode.NoControl;
            rb240.Location = new Point(22, 78);
            rb240.Name = "rb240";
            rb240.Size = new Size(99, 17);
            rb240.TabIndex = 29;
            rb240.Tag = "240";
            rb240.Text = "Activate Output";
            rb240.UseVisualStyleBackColor = true;
            // 
            // rb173
            // 
            rb173.AutoSize = true;
            rb173.ImeMode = ImeMode.NoControl;
            rb173.Location = new Point(22, 52);
            rb173.Name = "rb173";
            rb173.Size = new Size(105, 17);
            rb173.TabIndex = 27;
            rb173.Tag = "173";
            rb173.Text = "Reset door alarm";
            rb173.UseVisualStyleBackColor = true;
            // 
            // rb234
            // 
            rb234.AutoSize = true;
            rb234.Checked = true;
            rb234.ImeMode = ImeMode.NoControl;
            rb234.Location = new Point(22, 26);
            rb234.Name = "rb234";
            rb234.Size = new Size(77, 17);
            rb234.TabIndex = 26;
            rb234.TabStop = true;
            rb234.Tag = "234";
            rb234.Text = "APB Reset";
            rb234.UseVisualStyleBackColor = true;
            // 
            // lblDepartment
            // 
            lblDepartment.AutoSize = true;
            lblDepartment.BackColor = SystemColors.Control;
            lblDepartment.ForeColor = SystemColors.ControlText;
            lblDepartment.Location = new Point(7, 22);
            lblDepartment.Margin = new Padding(4, 0, 4, 0);
            lblDepartment.Name = "lblDepartment";
            lblDepartment.Size = new Size(62, 13);
            lblDepartment.TabIndex = 22;
            lblDepartment.Text = "Department";
            // 
            // lblValFrom
            // 
            lblValFrom.AutoSize = true;
            lblValFrom.BackColor = SystemColors.Control;
            lblValFrom.ForeColor = SystemColors.ControlText;
            lblValFrom.Location = new Point(7, 51);
            lblValFrom.Margin = new Padding(4, 0, 4, 0);
            lblValFrom.Name = "lblValFrom";
            lblValFrom.Size = new Size(53, 13);
            lblValFrom.TabIndex = 6;
            lblValFrom.Text = "Valid from";
            // 
            // lblValTo
            // 
            lblValTo.AutoSize = true;
            lblValTo.BackColor = SystemColors.Control;
            lblValTo.ForeColor = SystemColors.ControlText;
            lblValTo.Location = new Point(7, 81);
            lblValTo.Margin = new Padding(4, 0, 4, 0);
            lblValTo.Name = "lblValTo";
            lblValTo.Size = new Size(52, 13);
            lblValTo.TabIndex = 8;
            lblValTo.Text = "Valid until";
            // 
            // tabDetails1
            // 
            tabDetails1.Controls.Add(gbTabDetails);
            tabDetails1.Location = new Point(4, 25);
            tabDetails1.Name = "tabDetails1";
            tabDetails1.Padding = new Padding(3);
            tabDetails1.Size = new Size(568, 352);
            tabDetails1.TabIndex = 3;
            tabDetails1.Text = "Personal details";
            tabDetails1.UseVisualStyleBackColor = true;
            // 
            // gbTabDetails
            // 
            gbTabDetails.Controls.Add(lblEmployeeID);
            gbTabDetails.Controls.Add(lblWorkemail);
            gbTabDetails.Controls.Add(Detail8);
            gbTabDetails.Controls.Add(lblWorkMobile);
            gbTabDetails.Controls.Add(Detail7);
            gbTabDetails.Controls.Add(lblWorkPhone);
            gbTabDetails.Controls.Add(Detail6);
            gbTabDetails.Controls.Add(lblWorkAddress);
            gbTabDetails.Controls.Add(Detail5);
            gbTabDetails.Controls.Add(lblJobTitle);
            gbTabDetails.Controls.Add(Detail4);
            gbTabDetails.Controls.Add(lblWorkFax);
            gbTabDetails.Controls.Add(Detail3);
            gbTabDetails.Controls.Add(lblBlood);
            gbTabDetails.Controls.Add(Detail2);
            gbTabDetails.Controls.Add(Detail1);
            gbTabDetails.Dock = DockStyle.Fill;
            gbTabDetails.Location = new Point(3, 3);
            gbTabDetails.Name = "gbTabDetails";
            gbTabDetails.Size = new Size(562, 346);
            gbTabDetails.TabIndex = 40;
            gbTabDetails.TabStop = false;
            // 
            // lblEmployeeID
            // 
            lblEmployeeID.AutoSize = true;
            lblEmployeeID.ImeMode = ImeMode.NoControl;
            lblEmployeeID.Location = new Point(17, 19);
            lblEmployeeID.Name = "lblEmployeeID";
            lblEmployeeID.Size = new Size(67, 13);
            lblEmployeeID.TabIndex = 0;
            lblEmployeeID.Text = "Employee ID";
            // 
            // lblWorkemail
            // 
            lblWorkemail.AutoSize = true;
            lblWorkemail.ImeMode = ImeMode.NoControl;
            lblWorkemail.Location = new Point(17, 77);
            lblWorkemail.Name = "lblWorkemail";
            lblWorkemail.Size = new Size(60, 13);
            lblWorkemail.TabIndex = 1;
            lblWorkemail.Text = "Work email";
            // 
            // Detail8
            // 
            Detail8.Location = new Point(168, 274);
            Detail8.MaxLength = 10;
            Detail8.Name = "Detail8";
            Detail8.Size = new Size(383, 20);
            Detail8.TabIndex = 23;
            // 
            // lblWorkMobile
            // 
            lblWorkMobile.AutoSize = true;
            lblWorkMobile.ImeMode = ImeMode.NoControl;
            lblWorkMobile.Location = new Point(17, 135);
            lblWorkMobile.Name = "lblWorkMobile";
            lblWorkMobile.Size = new Size(66, 13);
            lblWorkMobile.TabIndex = 6;
            lblWorkMobile.Text = "Work mobile";
            // 
            // Detail7
            // 
            Detail7.Location = new Point(168, 187);
            Detail7.MaxLength = 250;
            Detail7.Multiline = true;
            Detail7.Name = "Detail7";
            Detail7.Size = new Size(383, 80);
            Detail7.TabIndex = 22;
            // 
            // lblWorkPhone
            // 
            lblWorkPhone.AutoSize = true;
            lblWorkPhone.ImeMode = ImeMode.NoControl;
            lblWorkPhone.Location = new Point(17, 106);
            lblWorkPhone.Name = "lblWorkPhone";
            lblWorkPhone.Size = new Size(66, 13);
            lblWorkPhone.TabIndex = 7;
            lblWorkPhone.Text = "Work phone";
            // 
            // Detail6
            // 
            Detail6.Location = new Point(168, 158);
            Detail6.MaxLength = 30;
            Detail6.Name = "Detail6";
            Detail6.Size = new Size(383, 20);
            Detail6.TabIndex = 21;
            // 
            // lblWorkAddress
            // 
            lblWorkAddress.AutoSize = true;
            lblWorkAddress.ImeMode = ImeMode.NoControl;
            lblWorkAddress.Location = new Point(17, 219);
            lblWorkAddress.Name = "lblWorkAddress";
            lblWorkAddress.Size = new Size(73, 13);
            lblWorkAddress.TabIndex = 8;
            lblWorkAddress.Text = "Work address";
            // 
            // Detail5
            // 
            Detail5.Location = new Point(168, 129);
            Detail5.MaxLength = 30;
            Detail5.Name = "Detail5";
            Detail5.Size = new Size(383, 20);
            Detail5.TabIndex = 20;
            // 
            // lblJobTitle
            // 
            lblJobTitle.AutoSize = true;
            lblJobTitle.ImeMode = ImeMode.NoControl;
            lblJobTitle.Location = new Point(17, 48);
            lblJobTitle.Name = "lblJobTitle";
            lblJobTitle.Size = new Size(43, 13);
            lblJobTitle.TabIndex = 9;
            lblJobTitle.Text = "Job title";
            // 
            // Detail4
            // 
            Detail4.Location = new Point(168, 100);
            Detail4.MaxLength = 30;
            Detail4.Name = "Detail4";
            Detail4.Size = new Size(383, 20);
            Detail4.TabIndex = 19;
            // 
            // lblWorkFax
            // 
            lblWorkFax.AutoSize = true;
            lblWorkFax.ImeMode = ImeMode.NoControl;
            lblWorkFax.Location = new Point(17, 164);
            lblWorkFax.Name = "lblWorkFax";
            lblWorkFax.Size = new Size(56, 13);
            lblWorkFax.TabIndex = 10;
            lblWorkFax.Text = " Work Fax";
            // 
            // Detail3
            // 
            Detail3.Location = new Point(168, 71);
            Detail3.MaxLength = 50;
            Detail3.Name = "Detail3";
            Detail3.Size = new Size(383, 20);
            Detail3.TabIndex = 18;
            // 
            // lblBlood
            // 
            lblBlood.AutoSize = true;
            lblBlood.Location = new Point(17, 280);
            lblBlood.Name = "lblBlood";
            lblBlood.Size = new Size(66, 13);
            lblBlood.TabIndex = 12;
            lblBlood.Text = "Blood Group";
            // 
            // Detail2
            // 
            Detail2.Location = new Point(168, 42);
            Detail2.MaxLength = 30;
            Detail2.Name = "Detail2";
            Detail2.Size = new Size(383, 20);
            Detail2.TabIndex = 17;
            // 
            // Detail1
            // 
            Detail1.Location = new Point(168, 13);
            Detail1.MaxLength = 30;
            Detail1.Name = "Detail1";
            Detail1.Size = new Size(383, 20);
            Detail1.TabIndex = 16;
            // 
            // tabDetails2
            // 
            tabDetails2.Controls.Add(gbTabDetails2);
            tabDetails2.Location = new Point(4, 25);
            tabDetails2.Name = "tabDetails2";
            tabDetails2.Size = new Size(568, 352);
            tabDetails2.TabIndex = 4;
            tabDetails2.Text = "Personal details 2";
            tabDetails2.UseVisualStyleBackColor = true;
            // 
            // gbTabDetails2
            // 
            gbTabDetails2.Controls.Add(lblDetail5);
            gbTabDetails2.Controls.Add(lblDetail4);
            gbTabDetails2.Controls.Add(lblDetail3);
            gbTabDetails2.Controls.Add(lblDetail2);
            gbTabDetails2.Controls.Add(lblDetail1);
            gbTabDetails2.Controls.Add(Detail17);
            gbTabDetails2.Controls.Add(Detail16);
            gbTabDetails2.Controls.Add(Detail15);
            gbTabDetails2.Controls.Add(Detail14);
            gbTabDetails2.Controls.Add(Detail13);
            gbTabDetails2.Controls.Add(lblPersonalEmail);
            gbTabDetails2.Controls.Add(lblHomeAddress);
            gbTabDetails2.Controls.Add(lblPrivateMobile);
            gbTabDetails2.Controls.Add(lblHomePhone);
            gbTabDetails2.Controls.Add(Detail12);
            gbTabDetails2.Controls.Add(Detail9);
            gbTabDetails2.Controls.Add(Detail11);
            gbTabDetails2.Controls.Add(Detail10);
            gbTabDetails2.Dock = DockStyle.Fill;
            gbTabDetails2.Location = new Point(0, 0);
            gbTabDetails2.Name = "gbTabDetails2";
            gbTabDetails2.Size = new Size(568, 352);
            gbTabDetails2.TabIndex = 40;
            gbTabDetails2.TabStop = false;
            // 
            // lblDetail5
            // 
            lblDetail5.AutoSize = true;
            lblDetail5.ImeMode = ImeMode.NoControl;
            lblDetail5.Location = new Point(25, 301);
            lblDetail5.Name = "lblDetail5";
            lblDetail5.Size = new Size(43, 13);
            lblDetail5.TabIndex = 48;
            lblDetail5.Text = "Detail 5";
            // 
            // lblDetail4
            // 
            lblDetail4.AutoSize = true;
            lblDetail4.ImeMode = ImeMode.NoControl;
            lblDetail4.Location = new Point(25, 273);
            lblDetail4.Name = "lblDetail4";
            lblDetail4.Size = new Size(43, 13);
            lblDetail4.TabIndex = 47;
            lblDetail4.Text = "Detail 4";
            // 
            // lblDetail3
            // 
            lblDetail3.AutoSize = true;
            lblDetail3.ImeMode = ImeMode.NoControl;
            lblDetail3.Location = new Point(25, 245);
            lblDetail3.Name = "lblDetail3";
            lblDetail3.Size = new Size(43, 13);
            lblDetail3.TabIndex = 46;
            lblDetail3.Text = "Detail 3";
            // 
            // lblDetail2
            // 
            lblDetail2.AutoSize = true;
            lblDetail2.ImeMode = ImeMode.NoControl;
            lblDetail2.Location = new Point(25, 217);
            lblDetail2.Name = "lblDetail2";
            lblDetail2.Size = new Size(43, 13);
            lblDetail2.TabIndex = 45;
            lblDetail2.Text = "Detail 2";
            // 
            // lblDetail1
            // 
            lblDetail1.AutoSize = true;
            lblDetail1.ImeMode = ImeMode.NoControl;
            lblDetail1.Location = new Point(25, 189);
            lblDetail1.Name = "lblDetail1";
            lblDetail1.Size = new Size(43, 13);
            lblDetail1.TabIndex = 44;
            lblDetail1.Text = "Detail 1";
            // 
            // Detail17
            // 
            Detail17.Location = new Point(155, 298);
            Detail17.MaxLength = 50;
            Detail17.Name = "Detail17";
            Detail17.Size = new Size(406, 20);
            Detail17.TabIndex = 37;
            // 
            // Detail16
            // 
            Detail16.Location = new Point(155, 270);
            Detail16.MaxLength = 50;
            Detail16.Name = "Detail16";
            Detail16.Size = new Size(406, 20);
            Detail16.TabIndex = 36;
            // 
            // Detail15
            // 
            Detail15.Location = new Point(155, 242);
            Detail15.MaxLength = 50;
            Detail15.Name = "Detail15";
            Detail15.Size = new Size(406, 20);
            Detail15.TabIndex = 35;
            // 
            // Detail14
            // 
            Detail14.Location = new Point(155, 214);
            Detail14.MaxLength = 50;
            Detail14.Name = "Detail14";
            Detail14.Size = new Size(406, 20);
            Detail14.TabIndex = 34;
            // 
            // Detail13
            // 
            Detail13.Location = new Point(155, 186);
            Detail13.MaxLength = 50;
            Detail13.Name = "Detail13";
            Detail13.Size = new Size(406, 20);
            Detail13.TabIndex = 33;
            // 
            // lblPersonalEmail
            // 
            lblPersonalEmail.AutoSize = true;
            lblPersonalEmail.ImeMode = ImeMode.NoControl;
            lblPersonalEmail.Location = new Point(25, 22);
            lblPersonalEmail.Name = "lblPersonalEmail";
            lblPersonalEmail.Size = new Size(75, 13);
            lblPersonalEmail.TabIndex = 19;
            lblPersonalEmail.Text = "Personal email";
            // 
            // lblHomeAddress
            // 
            lblHomeAddress.AutoSize = true;
            lblHomeAddress.ImeMode = ImeMode.NoControl;
            lblHomeAddress.Location = new Point(25, 138);
            lblHomeAddress.Name = "lblHomeAddress";
            lblHomeAddress.Size = new Size(75, 13);
            lblHomeAddress.TabIndex = 16;
            lblHomeAddress.Text = "Home address";
            // 
            // lblPrivateMobile
            // 
            lblPrivateMobile.AutoSize = true;
            lblPrivateMobile.ImeMode = ImeMode.NoControl;
            lblPrivateMobile.Location = new Point(25, 75);
            lblPrivateMobile.Name = "lblPrivateMobile";
            lblPrivateMobile.Size = new Size(73, 13);
            lblPrivateMobile.TabIndex = 17;
            lblPrivateMobile.Text = "Private mobile";
            // 
            // lblHomePhone
            // 
            lblHomePhone.AutoSize = true;
            lblHomePhone.ImeMode = ImeMode.NoControl;
            lblHomePhone.Location = new Point(25, 47);
            lblHomePhone.Name = "lblHomePhone";
            lblHomePhone.Size = new Size(68, 13);
            lblHomePhone.TabIndex = 18;
            lblHomePhone.Text = "Home phone";
            // 
            // Detail12
            // 
            Detail12.Location = new Point(155, 100);
            Detail12.MaxLength = 250;
            Detail12.Multiline = true;
            Detail12.Name = "Detail12";
            Detail12.Size = new Size(406, 80);
            Detail12.TabIndex = 30;
            // 
            // Detail9
            // 
            Detail9.Location = new Point(155, 16);
            Detail9.MaxLength = 50;
            Detail9.Name = "Detail9";
            Detail9.Size = new Size(406, 20);
            Detail9.TabIndex = 24;
            // 
            // Detail11
            // 
            Detail11.Location = new Point(155, 72);
            Detail11.MaxLength = 30;
            Detail11.Name = "Detail11";
            Detail11.Size = new Size(406, 20);
            Detail11.TabIndex = 26;
            // 
            // Detail10
            // 
            Detail10.Location = new Point(155, 44);
            Detail10.MaxLength = 30;
            Detail10.Name = "Detail10";
            Detail10.Size = new Size(406, 20);
            Detail10.TabIndex = 25;
            // 
            // frmUsers
            // 
            AutoScaleDimensions = new SizeF(6F, 13F);
            AutoScaleMode = AutoScaleMode.Font;
            ClientSize = new Size(890, 563);
            Controls.Add(tabUsers);
            Controls.Add(picFoto);
            Controls.Add(gbParameters);
            Controls.Add(dgvUsers);
            Name = "frmUsers";
            Text = "Users";
            Load += frmUsers_Load;
            ((System.ComponentModel.ISupportInitialize)dgvUsers).EndInit();
            gbParameters.ResumeLayout(false);
            gbParameters.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)picFoto).EndInit();
            tabUsers.ResumeLayout(false);
            tabBasic.ResumeLayout(false);
            gbTabBasic.ResumeLayout(false);
            gbTabBasic.PerformLayout();
            gbFunction.ResumeLayout(false);
            gbFunction.PerformLayout();
            tabDetails1.ResumeLayout(false);
            gbTabDetails.ResumeLayout(false);
            gbTabDetails.PerformLayout();
            tabDetails2.ResumeLayout(false);
            gbTabDetails2.ResumeLayout(false);
            gbTabDetails2.PerformLayout();
            ResumeLayout(false);
        }
    }
}

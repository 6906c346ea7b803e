Namespace PROS_Event_Client_demo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsers))
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblValFrom = New System.Windows.Forms.Label()
        Me.lblValTo = New System.Windows.Forms.Label()
        Me.picFoto = New System.Windows.Forms.PictureBox()
        Me.tabUsers = New System.Windows.Forms.TabControl()
        Me.tabBasic = New System.Windows.Forms.TabPage()
        Me.gbTabBasic = New System.Windows.Forms.GroupBox()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.lblDateFrom = New System.Windows.Forms.Label()
        Me.lblDepartmentName = New System.Windows.Forms.Label()
        Me.gbFunction = New System.Windows.Forms.GroupBox()
        Me.rb202 = New System.Windows.Forms.RadioButton()
        Me.rb240 = New System.Windows.Forms.RadioButton()
        Me.rb173 = New System.Windows.Forms.RadioButton()
        Me.rb234 = New System.Windows.Forms.RadioButton()
        Me.lblDepartment = New System.Windows.Forms.Label()
        Me.tabDetails1 = New System.Windows.Forms.TabPage()
        Me.gbTabDetails = New System.Windows.Forms.GroupBox()
        Me.lblEmployeeID = New System.Windows.Forms.Label()
        Me.lblWorkemail = New System.Windows.Forms.Label()
        Me.Detail8 = New System.Windows.Forms.TextBox()
        Me.lblWorkMobile = New System.Windows.Forms.Label()
        Me.Detail7 = New System.Windows.Forms.TextBox()
        Me.lblWorkPhone = New System.Windows.Forms.Label()
        Me.Detail6 = New System.Windows.Forms.TextBox()
        Me.lblWorkAddress = New System.Windows.Forms.Label()
        Me.Detail5 = New System.Windows.Forms.TextBox()
        Me.lblJobTitle = New System.Windows.Forms.Label()
        Me.Detail4 = New System.Windows.Forms.TextBox()
        Me.lblWorkFax = New System.Windows.Forms.Label()
        Me.Detail3 = New System.Windows.Forms.TextBox()
        Me.lblBlood = New System.Windows.Forms.Label()
        Me.Detail2 = New System.Windows.Forms.TextBox()
        Me.Detail1 = New System.Windows.Forms.TextBox()
        Me.tabDetails2 = New System.Windows.Forms.TabPage()
        Me.gbTabDetails2 = New System.Windows.Forms.GroupBox()
        Me.lblDetail5 = New System.Windows.Forms.Label()
        Me.lblDetail4 = New System.Windows.Forms.Label()
        Me.lblDetail3 = New System.Windows.Forms.Label()
        Me.lblDetail2 = New System.Windows.Forms.Label()
        Me.lblDetail1 = New System.Windows.Forms.Label()
        Me.Detail17 = New System.Windows.Forms.TextBox()
        Me.Detail16 = New System.Windows.Forms.TextBox()
        Me.Detail15 = New System.Windows.Forms.TextBox()
        Me.Detail14 = New System.Windows.Forms.TextBox()
        Me.Detail13 = New System.Windows.Forms.TextBox()
        Me.lblPersonalEmail = New System.Windows.Forms.Label()
        Me.lblHomeAddress = New System.Windows.Forms.Label()
        Me.lblPrivateMobile = New System.Windows.Forms.Label()
        Me.lblHomePhone = New System.Windows.Forms.Label()
        Me.Detail12 = New System.Windows.Forms.TextBox()
        Me.Detail9 = New System.Windows.Forms.TextBox()
        Me.Detail11 = New System.Windows.Forms.TextBox()
        Me.Detail10 = New System.Windows.Forms.TextBox()
        Me.lblID3 = New System.Windows.Forms.Label()
        Me.txtID3 = New System.Windows.Forms.TextBox()
        Me.lblID2 = New System.Windows.Forms.Label()
        Me.txtID2 = New System.Windows.Forms.TextBox()
        Me.lblID1 = New System.Windows.Forms.Label()
        Me.txtID1 = New System.Windows.Forms.TextBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.dgvUsers = New System.Windows.Forms.DataGridView()
        Me.Ime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbParameters = New System.Windows.Forms.GroupBox()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsers.SuspendLayout()
        Me.tabBasic.SuspendLayout()
        Me.gbTabBasic.SuspendLayout()
        Me.gbFunction.SuspendLayout()
        Me.tabDetails1.SuspendLayout()
        Me.gbTabDetails.SuspendLayout()
        Me.tabDetails2.SuspendLayout()
        Me.gbTabDetails2.SuspendLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbParameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserName.Location = New System.Drawing.Point(10, 15)
        Me.lblUserName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(74, 16)
        Me.lblUserName.TabIndex = 2
        Me.lblUserName.Text = "User name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(92, 12)
        Me.txtName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtName.MaxLength = 40
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(289, 22)
        Me.txtName.TabIndex = 2
        '
        'lblValFrom
        '
        Me.lblValFrom.AutoSize = True
        Me.lblValFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblValFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValFrom.Location = New System.Drawing.Point(7, 51)
        Me.lblValFrom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValFrom.Name = "lblValFrom"
        Me.lblValFrom.Size = New System.Drawing.Size(68, 16)
        Me.lblValFrom.TabIndex = 6
        Me.lblValFrom.Text = "Valid from"
        '
        'lblValTo
        '
        Me.lblValTo.AutoSize = True
        Me.lblValTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblValTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValTo.Location = New System.Drawing.Point(7, 81)
        Me.lblValTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValTo.Name = "lblValTo"
        Me.lblValTo.Size = New System.Drawing.Size(65, 16)
        Me.lblValTo.TabIndex = 8
        Me.lblValTo.Text = "Valid until"
        '
        'picFoto
        '
        Me.picFoto.BackColor = System.Drawing.SystemColors.Control
        Me.picFoto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picFoto.Location = New System.Drawing.Point(748, 6)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(124, 148)
        Me.picFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFoto.TabIndex = 18
        Me.picFoto.TabStop = False
        '
        'tabUsers
        '
        Me.tabUsers.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tabUsers.Controls.Add(Me.tabBasic)
        Me.tabUsers.Controls.Add(Me.tabDetails1)
        Me.tabUsers.Controls.Add(Me.tabDetails2)
        Me.tabUsers.Location = New System.Drawing.Point(296, 166)
        Me.tabUsers.Multiline = True
        Me.tabUsers.Name = "tabUsers"
        Me.tabUsers.SelectedIndex = 0
        Me.tabUsers.Size = New System.Drawing.Size(576, 381)
        Me.tabUsers.TabIndex = 7
        '
        'tabBasic
        '
        Me.tabBasic.BackColor = System.Drawing.SystemColors.Control
        Me.tabBasic.Controls.Add(Me.gbTabBasic)
        Me.tabBasic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabBasic.Location = New System.Drawing.Point(4, 36)
        Me.tabBasic.Name = "tabBasic"
        Me.tabBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBasic.Size = New System.Drawing.Size(568, 341)
        Me.tabBasic.TabIndex = 0
        Me.tabBasic.Text = "Basic"
        Me.tabBasic.UseVisualStyleBackColor = True
        '
        'gbTabBasic
        '
        Me.gbTabBasic.Controls.Add(Me.lblDateTo)
        Me.gbTabBasic.Controls.Add(Me.lblDateFrom)
        Me.gbTabBasic.Controls.Add(Me.lblDepartmentName)
        Me.gbTabBasic.Controls.Add(Me.gbFunction)
        Me.gbTabBasic.Controls.Add(Me.lblDepartment)
        Me.gbTabBasic.Controls.Add(Me.lblValFrom)
        Me.gbTabBasic.Controls.Add(Me.lblValTo)
        Me.gbTabBasic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTabBasic.Location = New System.Drawing.Point(3, 3)
        Me.gbTabBasic.Name = "gbTabBasic"
        Me.gbTabBasic.Size = New System.Drawing.Size(562, 335)
        Me.gbTabBasic.TabIndex = 40
        Me.gbTabBasic.TabStop = False
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblDateTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateTo.Location = New System.Drawing.Point(209, 81)
        Me.lblDateTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(25, 16)
        Me.lblDateTo.TabIndex = 43
        Me.lblDateTo.Text = "To"
        '
        'lblDateFrom
        '
        Me.lblDateFrom.AutoSize = True
        Me.lblDateFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblDateFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDateFrom.Location = New System.Drawing.Point(209, 51)
        Me.lblDateFrom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(39, 16)
        Me.lblDateFrom.TabIndex = 42
        Me.lblDateFrom.Text = "From"
        '
        'lblDepartmentName
        '
        Me.lblDepartmentName.AutoSize = True
        Me.lblDepartmentName.BackColor = System.Drawing.SystemColors.Control
        Me.lblDepartmentName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDepartmentName.Location = New System.Drawing.Point(209, 22)
        Me.lblDepartmentName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDepartmentName.Name = "lblDepartmentName"
        Me.lblDepartmentName.Size = New System.Drawing.Size(78, 16)
        Me.lblDepartmentName.TabIndex = 41
        Me.lblDepartmentName.Text = "Department"
        '
        'gbFunction
        '
        Me.gbFunction.Controls.Add(Me.rb202)
        Me.gbFunction.Controls.Add(Me.rb240)
        Me.gbFunction.Controls.Add(Me.rb173)
        Me.gbFunction.Controls.Add(Me.rb234)
        Me.gbFunction.Enabled = False
        Me.gbFunction.Location = New System.Drawing.Point(10, 157)
        Me.gbFunction.Name = "gbFunction"
        Me.gbFunction.Size = New System.Drawing.Size(212, 137)
        Me.gbFunction.TabIndex = 28
        Me.gbFunction.TabStop = False
        '
        'rb202
        '
        Me.rb202.AutoSize = True
        Me.rb202.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rb202.Location = New System.Drawing.Point(22, 104)
        Me.rb202.Name = "rb202"
        Me.rb202.Size = New System.Drawing.Size(169, 20)
        Me.rb202.TabIndex = 30
        Me.rb202.Tag = "202"
        Me.rb202.Text = "Reset User  APB loction"
        Me.rb202.UseVisualStyleBackColor = True
        '
        'rb240
        '
        Me.rb240.AutoSize = True
        Me.rb240.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rb240.Location = New System.Drawing.Point(22, 78)
        Me.rb240.Name = "rb240"
        Me.rb240.Size = New System.Drawing.Size(115, 20)
        Me.rb240.TabIndex = 29
        Me.rb240.Tag = "240"
        Me.rb240.Text = "Activate Output"
        Me.rb240.UseVisualStyleBackColor = True
        '
        'rb173
        '
        Me.rb173.AutoSize = True
        Me.rb173.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rb173.Location = New System.Drawing.Point(22, 52)
        Me.rb173.Name = "rb173"
        Me.rb173.Size = New System.Drawing.Size(130, 20)
        Me.rb173.TabIndex = 27
        Me.rb173.Tag = "173"
        Me.rb173.Text = "Reset door alarm"
        Me.rb173.UseVisualStyleBackColor = True
        '
        'rb234
        '
        Me.rb234.AutoSize = True
        Me.rb234.Checked = True
        Me.rb234.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.rb234.Location = New System.Drawing.Point(22, 26)
        Me.rb234.Name = "rb234"
        Me.rb234.Size = New System.Drawing.Size(92, 20)
        Me.rb234.TabIndex = 26
        Me.rb234.TabStop = True
        Me.rb234.Tag = "234"
        Me.rb234.Text = "APB Reset"
        Me.rb234.UseVisualStyleBackColor = True
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.BackColor = System.Drawing.SystemColors.Control
        Me.lblDepartment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDepartment.Location = New System.Drawing.Point(7, 22)
        Me.lblDepartment.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(78, 16)
        Me.lblDepartment.TabIndex = 22
        Me.lblDepartment.Text = "Department"
        '
        'tabDetails1
        '
        Me.tabDetails1.Controls.Add(Me.gbTabDetails)
        Me.tabDetails1.Location = New System.Drawing.Point(4, 36)
        Me.tabDetails1.Name = "tabDetails1"
        Me.tabDetails1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails1.Size = New System.Drawing.Size(568, 341)
        Me.tabDetails1.TabIndex = 3
        Me.tabDetails1.Text = "Personal details"
        Me.tabDetails1.UseVisualStyleBackColor = True
        '
        'gbTabDetails
        '
        Me.gbTabDetails.Controls.Add(Me.lblEmployeeID)
        Me.gbTabDetails.Controls.Add(Me.lblWorkemail)
        Me.gbTabDetails.Controls.Add(Me.Detail8)
        Me.gbTabDetails.Controls.Add(Me.lblWorkMobile)
        Me.gbTabDetails.Controls.Add(Me.Detail7)
        Me.gbTabDetails.Controls.Add(Me.lblWorkPhone)
        Me.gbTabDetails.Controls.Add(Me.Detail6)
        Me.gbTabDetails.Controls.Add(Me.lblWorkAddress)
        Me.gbTabDetails.Controls.Add(Me.Detail5)
        Me.gbTabDetails.Controls.Add(Me.lblJobTitle)
        Me.gbTabDetails.Controls.Add(Me.Detail4)
        Me.gbTabDetails.Controls.Add(Me.lblWorkFax)
        Me.gbTabDetails.Controls.Add(Me.Detail3)
        Me.gbTabDetails.Controls.Add(Me.lblBlood)
        Me.gbTabDetails.Controls.Add(Me.Detail2)
        Me.gbTabDetails.Controls.Add(Me.Detail1)
        Me.gbTabDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTabDetails.Location = New System.Drawing.Point(3, 3)
        Me.gbTabDetails.Name = "gbTabDetails"
        Me.gbTabDetails.Size = New System.Drawing.Size(562, 335)
        Me.gbTabDetails.TabIndex = 40
        Me.gbTabDetails.TabStop = False
        '
        'lblEmployeeID
        '
        Me.lblEmployeeID.AutoSize = True
        Me.lblEmployeeID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblEmployeeID.Location = New System.Drawing.Point(17, 19)
        Me.lblEmployeeID.Name = "lblEmployeeID"
        Me.lblEmployeeID.Size = New System.Drawing.Size(86, 16)
        Me.lblEmployeeID.TabIndex = 0
        Me.lblEmployeeID.Text = "Employee ID"
        '
        'lblWorkemail
        '
        Me.lblWorkemail.AutoSize = True
        Me.lblWorkemail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWorkemail.Location = New System.Drawing.Point(17, 77)
        Me.lblWorkemail.Name = "lblWorkemail"
        Me.lblWorkemail.Size = New System.Drawing.Size(76, 16)
        Me.lblWorkemail.TabIndex = 1
        Me.lblWorkemail.Text = "Work email"
        '
        'Detail8
        '
        Me.Detail8.Location = New System.Drawing.Point(168, 274)
        Me.Detail8.MaxLength = 10
        Me.Detail8.Name = "Detail8"
        Me.Detail8.Size = New System.Drawing.Size(383, 22)
        Me.Detail8.TabIndex = 23
        '
        'lblWorkMobile
        '
        Me.lblWorkMobile.AutoSize = True
        Me.lblWorkMobile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWorkMobile.Location = New System.Drawing.Point(17, 135)
        Me.lblWorkMobile.Name = "lblWorkMobile"
        Me.lblWorkMobile.Size = New System.Drawing.Size(84, 16)
        Me.lblWorkMobile.TabIndex = 6
        Me.lblWorkMobile.Text = "Work mobile"
        '
        'Detail7
        '
        Me.Detail7.Location = New System.Drawing.Point(168, 187)
        Me.Detail7.MaxLength = 250
        Me.Detail7.Multiline = True
        Me.Detail7.Name = "Detail7"
        Me.Detail7.Size = New System.Drawing.Size(383, 80)
        Me.Detail7.TabIndex = 22
        '
        'lblWorkPhone
        '
        Me.lblWorkPhone.AutoSize = True
        Me.lblWorkPhone.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWorkPhone.Location = New System.Drawing.Point(17, 106)
        Me.lblWorkPhone.Name = "lblWorkPhone"
        Me.lblWorkPhone.Size = New System.Drawing.Size(81, 16)
        Me.lblWorkPhone.TabIndex = 7
        Me.lblWorkPhone.Text = "Work phone"
        '
        'Detail6
        '
        Me.Detail6.Location = New System.Drawing.Point(168, 158)
        Me.Detail6.MaxLength = 30
        Me.Detail6.Name = "Detail6"
        Me.Detail6.Size = New System.Drawing.Size(383, 22)
        Me.Detail6.TabIndex = 21
        '
        'lblWorkAddress
        '
        Me.lblWorkAddress.AutoSize = True
        Me.lblWorkAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWorkAddress.Location = New System.Drawing.Point(17, 219)
        Me.lblWorkAddress.Name = "lblWorkAddress"
        Me.lblWorkAddress.Size = New System.Drawing.Size(93, 16)
        Me.lblWorkAddress.TabIndex = 8
        Me.lblWorkAddress.Text = "Work address"
        '
        'Detail5
        '
        Me.Detail5.Location = New System.Drawing.Point(168, 129)
        Me.Detail5.MaxLength = 30
        Me.Detail5.Name = "Detail5"
        Me.Detail5.Size = New System.Drawing.Size(383, 22)
        Me.Detail5.TabIndex = 20
        '
        'lblJobTitle
        '
        Me.lblJobTitle.AutoSize = True
        Me.lblJobTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblJobTitle.Location = New System.Drawing.Point(17, 48)
        Me.lblJobTitle.Name = "lblJobTitle"
        Me.lblJobTitle.Size = New System.Drawing.Size(54, 16)
        Me.lblJobTitle.TabIndex = 9
        Me.lblJobTitle.Text = "Job title"
        '
        'Detail4
        '
        Me.Detail4.Location = New System.Drawing.Point(168, 100)
        Me.Detail4.MaxLength = 30
        Me.Detail4.Name = "Detail4"
        Me.Detail4.Size = New System.Drawing.Size(383, 22)
        Me.Detail4.TabIndex = 19
        '
        'lblWorkFax
        '
        Me.lblWorkFax.AutoSize = True
        Me.lblWorkFax.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblWorkFax.Location = New System.Drawing.Point(17, 164)
        Me.lblWorkFax.Name = "lblWorkFax"
        Me.lblWorkFax.Size = New System.Drawing.Size(68, 16)
        Me.lblWorkFax.TabIndex = 10
        Me.lblWorkFax.Text = " Work Fax"
        '
        'Detail3
        '
        Me.Detail3.Location = New System.Drawing.Point(168, 71)
        Me.Detail3.MaxLength = 50
        Me.Detail3.Name = "Detail3"
        Me.Detail3.Size = New System.Drawing.Size(383, 22)
        Me.Detail3.TabIndex = 18
        '
        'lblBlood
        '
        Me.lblBlood.AutoSize = True
        Me.lblBlood.Location = New System.Drawing.Point(17, 280)
        Me.lblBlood.Name = "lblBlood"
        Me.lblBlood.Size = New System.Drawing.Size(84, 16)
        Me.lblBlood.TabIndex = 12
        Me.lblBlood.Text = "Blood Group"
        '
        'Detail2
        '
        Me.Detail2.Location = New System.Drawing.Point(168, 42)
        Me.Detail2.MaxLength = 30
        Me.Detail2.Name = "Detail2"
        Me.Detail2.Size = New System.Drawing.Size(383, 22)
        Me.Detail2.TabIndex = 17
        '
        'Detail1
        '
        Me.Detail1.Location = New System.Drawing.Point(168, 13)
        Me.Detail1.MaxLength = 30
        Me.Detail1.Name = "Detail1"
        Me.Detail1.Size = New System.Drawing.Size(383, 22)
        Me.Detail1.TabIndex = 16
        '
        'tabDetails2
        '
        Me.tabDetails2.Controls.Add(Me.gbTabDetails2)
        Me.tabDetails2.Location = New System.Drawing.Point(4, 36)
        Me.tabDetails2.Name = "tabDetails2"
        Me.tabDetails2.Size = New System.Drawing.Size(568, 341)
        Me.tabDetails2.TabIndex = 4
        Me.tabDetails2.Text = "Personal details 2"
        Me.tabDetails2.UseVisualStyleBackColor = True
        '
        'gbTabDetails2
        '
        Me.gbTabDetails2.Controls.Add(Me.lblDetail5)
        Me.gbTabDetails2.Controls.Add(Me.lblDetail4)
        Me.gbTabDetails2.Controls.Add(Me.lblDetail3)
        Me.gbTabDetails2.Controls.Add(Me.lblDetail2)
        Me.gbTabDetails2.Controls.Add(Me.lblDetail1)
        Me.gbTabDetails2.Controls.Add(Me.Detail17)
        Me.gbTabDetails2.Controls.Add(Me.Detail16)
        Me.gbTabDetails2.Controls.Add(Me.Detail15)
        Me.gbTabDetails2.Controls.Add(Me.Detail14)
        Me.gbTabDetails2.Controls.Add(Me.Detail13)
        Me.gbTabDetails2.Controls.Add(Me.lblPersonalEmail)
        Me.gbTabDetails2.Controls.Add(Me.lblHomeAddress)
        Me.gbTabDetails2.Controls.Add(Me.lblPrivateMobile)
        Me.gbTabDetails2.Controls.Add(Me.lblHomePhone)
        Me.gbTabDetails2.Controls.Add(Me.Detail12)
        Me.gbTabDetails2.Controls.Add(Me.Detail9)
        Me.gbTabDetails2.Controls.Add(Me.Detail11)
        Me.gbTabDetails2.Controls.Add(Me.Detail10)
        Me.gbTabDetails2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTabDetails2.Location = New System.Drawing.Point(0, 0)
        Me.gbTabDetails2.Name = "gbTabDetails2"
        Me.gbTabDetails2.Size = New System.Drawing.Size(568, 341)
        Me.gbTabDetails2.TabIndex = 40
        Me.gbTabDetails2.TabStop = False
        '
        'lblDetail5
        '
        Me.lblDetail5.AutoSize = True
        Me.lblDetail5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDetail5.Location = New System.Drawing.Point(25, 301)
        Me.lblDetail5.Name = "lblDetail5"
        Me.lblDetail5.Size = New System.Drawing.Size(53, 16)
        Me.lblDetail5.TabIndex = 48
        Me.lblDetail5.Text = "Detail 5"
        '
        'lblDetail4
        '
        Me.lblDetail4.AutoSize = True
        Me.lblDetail4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDetail4.Location = New System.Drawing.Point(25, 273)
        Me.lblDetail4.Name = "lblDetail4"
        Me.lblDetail4.Size = New System.Drawing.Size(53, 16)
        Me.lblDetail4.TabIndex = 47
        Me.lblDetail4.Text = "Detail 4"
        '
        'lblDetail3
        '
        Me.lblDetail3.AutoSize = True
        Me.lblDetail3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDetail3.Location = New System.Drawing.Point(25, 245)
        Me.lblDetail3.Name = "lblDetail3"
        Me.lblDetail3.Size = New System.Drawing.Size(53, 16)
        Me.lblDetail3.TabIndex = 46
        Me.lblDetail3.Text = "Detail 3"
        '
        'lblDetail2
        '
        Me.lblDetail2.AutoSize = True
        Me.lblDetail2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDetail2.Location = New System.Drawing.Point(25, 217)
        Me.lblDetail2.Name = "lblDetail2"
        Me.lblDetail2.Size = New System.Drawing.Size(53, 16)
        Me.lblDetail2.TabIndex = 45
        Me.lblDetail2.Text = "Detail 2"
        '
        'lblDetail1
        '
        Me.lblDetail1.AutoSize = True
        Me.lblDetail1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDetail1.Location = New System.Drawing.Point(25, 189)
        Me.lblDetail1.Name = "lblDetail1"
        Me.lblDetail1.Size = New System.Drawing.Size(53, 16)
        Me.lblDetail1.TabIndex = 44
        Me.lblDetail1.Text = "Detail 1"
        '
        'Detail17
        '
        Me.Detail17.Location = New System.Drawing.Point(155, 298)
        Me.Detail17.MaxLength = 50
        Me.Detail17.Name = "Detail17"
        Me.Detail17.Size = New System.Drawing.Size(406, 22)
        Me.Detail17.TabIndex = 37
        '
        'Detail16
        '
        Me.Detail16.Location = New System.Drawing.Point(155, 270)
        Me.Detail16.MaxLength = 50
        Me.Detail16.Name = "Detail16"
        Me.Detail16.Size = New System.Drawing.Size(406, 22)
        Me.Detail16.TabIndex = 36
        '
        'Detail15
        '
        Me.Detail15.Location = New System.Drawing.Point(155, 242)
        Me.Detail15.MaxLength = 50
        Me.Detail15.Name = "Detail15"
        Me.Detail15.Size = New System.Drawing.Size(406, 22)
        Me.Detail15.TabIndex = 35
        '
        'Detail14
        '
        Me.Detail14.Location = New System.Drawing.Point(155, 214)
        Me.Detail14.MaxLength = 50
        Me.Detail14.Name = "Detail14"
        Me.Detail14.Size = New System.Drawing.Size(406, 22)
        Me.Detail14.TabIndex = 34
        '
        'Detail13
        '
        Me.Detail13.Location = New System.Drawing.Point(155, 186)
        Me.Detail13.MaxLength = 50
        Me.Detail13.Name = "Detail13"
        Me.Detail13.Size = New System.Drawing.Size(406, 22)
        Me.Detail13.TabIndex = 33
        '
        'lblPersonalEmail
        '
        Me.lblPersonalEmail.AutoSize = True
        Me.lblPersonalEmail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPersonalEmail.Location = New System.Drawing.Point(25, 22)
        Me.lblPersonalEmail.Name = "lblPersonalEmail"
        Me.lblPersonalEmail.Size = New System.Drawing.Size(98, 16)
        Me.lblPersonalEmail.TabIndex = 19
        Me.lblPersonalEmail.Text = "Personal email"
        '
        'lblHomeAddress
        '
        Me.lblHomeAddress.AutoSize = True
        Me.lblHomeAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHomeAddress.Location = New System.Drawing.Point(25, 138)
        Me.lblHomeAddress.Name = "lblHomeAddress"
        Me.lblHomeAddress.Size = New System.Drawing.Size(98, 16)
        Me.lblHomeAddress.TabIndex = 16
        Me.lblHomeAddress.Text = "Home address"
        '
        'lblPrivateMobile
        '
        Me.lblPrivateMobile.AutoSize = True
        Me.lblPrivateMobile.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblPrivateMobile.Location = New System.Drawing.Point(25, 75)
        Me.lblPrivateMobile.Name = "lblPrivateMobile"
        Me.lblPrivateMobile.Size = New System.Drawing.Size(94, 16)
        Me.lblPrivateMobile.TabIndex = 17
        Me.lblPrivateMobile.Text = "Private mobile"
        '
        'lblHomePhone
        '
        Me.lblHomePhone.AutoSize = True
        Me.lblHomePhone.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblHomePhone.Location = New System.Drawing.Point(25, 47)
        Me.lblHomePhone.Name = "lblHomePhone"
        Me.lblHomePhone.Size = New System.Drawing.Size(86, 16)
        Me.lblHomePhone.TabIndex = 18
        Me.lblHomePhone.Text = "Home phone"
        '
        'Detail12
        '
        Me.Detail12.Location = New System.Drawing.Point(155, 100)
        Me.Detail12.MaxLength = 250
        Me.Detail12.Multiline = True
        Me.Detail12.Name = "Detail12"
        Me.Detail12.Size = New System.Drawing.Size(406, 80)
        Me.Detail12.TabIndex = 30
        '
        'Detail9
        '
        Me.Detail9.Location = New System.Drawing.Point(155, 16)
        Me.Detail9.MaxLength = 50
        Me.Detail9.Name = "Detail9"
        Me.Detail9.Size = New System.Drawing.Size(406, 22)
        Me.Detail9.TabIndex = 24
        '
        'Detail11
        '
        Me.Detail11.Location = New System.Drawing.Point(155, 72)
        Me.Detail11.MaxLength = 30
        Me.Detail11.Name = "Detail11"
        Me.Detail11.Size = New System.Drawing.Size(406, 22)
        Me.Detail11.TabIndex = 26
        '
        'Detail10
        '
        Me.Detail10.Location = New System.Drawing.Point(155, 44)
        Me.Detail10.MaxLength = 30
        Me.Detail10.Name = "Detail10"
        Me.Detail10.Size = New System.Drawing.Size(406, 22)
        Me.Detail10.TabIndex = 25
        '
        'lblID3
        '
        Me.lblID3.AutoSize = True
        Me.lblID3.BackColor = System.Drawing.SystemColors.Control
        Me.lblID3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblID3.Location = New System.Drawing.Point(10, 128)
        Me.lblID3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID3.Name = "lblID3"
        Me.lblID3.Size = New System.Drawing.Size(31, 16)
        Me.lblID3.TabIndex = 23
        Me.lblID3.Text = "ID 3"
        '
        'txtID3
        '
        Me.txtID3.HideSelection = False
        Me.txtID3.Location = New System.Drawing.Point(225, 125)
        Me.txtID3.MaxLength = 10
        Me.txtID3.Name = "txtID3"
        Me.txtID3.Size = New System.Drawing.Size(90, 22)
        Me.txtID3.TabIndex = 3
        Me.txtID3.Tag = "3"
        Me.txtID3.Text = "0"
        Me.txtID3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblID2
        '
        Me.lblID2.AutoSize = True
        Me.lblID2.BackColor = System.Drawing.SystemColors.Control
        Me.lblID2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblID2.Location = New System.Drawing.Point(10, 100)
        Me.lblID2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID2.Name = "lblID2"
        Me.lblID2.Size = New System.Drawing.Size(31, 16)
        Me.lblID2.TabIndex = 23
        Me.lblID2.Text = "ID 2"
        '
        'txtID2
        '
        Me.txtID2.HideSelection = False
        Me.txtID2.Location = New System.Drawing.Point(225, 97)
        Me.txtID2.MaxLength = 10
        Me.txtID2.Name = "txtID2"
        Me.txtID2.Size = New System.Drawing.Size(90, 22)
        Me.txtID2.TabIndex = 3
        Me.txtID2.Tag = "2"
        Me.txtID2.Text = "0"
        Me.txtID2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblID1
        '
        Me.lblID1.AutoSize = True
        Me.lblID1.BackColor = System.Drawing.SystemColors.Control
        Me.lblID1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblID1.Location = New System.Drawing.Point(10, 72)
        Me.lblID1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID1.Name = "lblID1"
        Me.lblID1.Size = New System.Drawing.Size(31, 16)
        Me.lblID1.TabIndex = 23
        Me.lblID1.Text = "ID 1"
        '
        'txtID1
        '
        Me.txtID1.HideSelection = False
        Me.txtID1.Location = New System.Drawing.Point(225, 69)
        Me.txtID1.MaxLength = 10
        Me.txtID1.Name = "txtID1"
        Me.txtID1.Size = New System.Drawing.Size(90, 22)
        Me.txtID1.TabIndex = 3
        Me.txtID1.Tag = "1"
        Me.txtID1.Text = "0"
        Me.txtID1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.BackColor = System.Drawing.SystemColors.Control
        Me.lblID.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblID.Location = New System.Drawing.Point(9, 44)
        Me.lblID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(112, 16)
        Me.lblID.TabIndex = 23
        Me.lblID.Text = "ID (Card Number)"
        '
        'txtID
        '
        Me.txtID.HideSelection = False
        Me.txtID.Location = New System.Drawing.Point(225, 41)
        Me.txtID.MaxLength = 10
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(90, 22)
        Me.txtID.TabIndex = 3
        Me.txtID.Tag = "0"
        Me.txtID.Text = "0"
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Ime})
        Me.dgvUsers.Location = New System.Drawing.Point(4, 12)
        Me.dgvUsers.MultiSelect = False
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.RowHeadersVisible = False
        Me.dgvUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvUsers.Size = New System.Drawing.Size(286, 528)
        Me.dgvUsers.TabIndex = 0
        '
        'Ime
        '
        Me.Ime.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Ime.HeaderText = "Name"
        Me.Ime.Name = "Ime"
        Me.Ime.ReadOnly = True
        '
        'gbParameters
        '
        Me.gbParameters.Controls.Add(Me.lblUserName)
        Me.gbParameters.Controls.Add(Me.txtName)
        Me.gbParameters.Controls.Add(Me.lblID2)
        Me.gbParameters.Controls.Add(Me.lblID3)
        Me.gbParameters.Controls.Add(Me.lblID1)
        Me.gbParameters.Controls.Add(Me.txtID1)
        Me.gbParameters.Controls.Add(Me.txtID3)
        Me.gbParameters.Controls.Add(Me.txtID2)
        Me.gbParameters.Controls.Add(Me.lblID)
        Me.gbParameters.Controls.Add(Me.txtID)
        Me.gbParameters.Location = New System.Drawing.Point(300, -3)
        Me.gbParameters.Name = "gbParameters"
        Me.gbParameters.Size = New System.Drawing.Size(430, 157)
        Me.gbParameters.TabIndex = 38
        Me.gbParameters.TabStop = False
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(878, 547)
        Me.Controls.Add(Me.tabUsers)
        Me.Controls.Add(Me.gbParameters)
        Me.Controls.Add(Me.dgvUsers)
        Me.Controls.Add(Me.picFoto)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUsers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Users"
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsers.ResumeLayout(False)
        Me.tabBasic.ResumeLayout(False)
        Me.gbTabBasic.ResumeLayout(False)
        Me.gbTabBasic.PerformLayout()
        Me.gbFunction.ResumeLayout(False)
        Me.gbFunction.PerformLayout()
        Me.tabDetails1.ResumeLayout(False)
        Me.gbTabDetails.ResumeLayout(False)
        Me.gbTabDetails.PerformLayout()
        Me.tabDetails2.ResumeLayout(False)
        Me.gbTabDetails2.ResumeLayout(False)
        Me.gbTabDetails2.PerformLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbParameters.ResumeLayout(False)
        Me.gbParameters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblValFrom As System.Windows.Forms.Label
    Friend WithEvents lblValTo As System.Windows.Forms.Label
    Friend WithEvents picFoto As System.Windows.Forms.PictureBox
    Friend WithEvents tabUsers As System.Windows.Forms.TabControl
    Friend WithEvents tabBasic As System.Windows.Forms.TabPage
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Name1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblDepartment As System.Windows.Forms.Label
    Friend WithEvents tabDetails1 As System.Windows.Forms.TabPage
    Friend WithEvents lblWorkemail As System.Windows.Forms.Label
    Friend WithEvents lblEmployeeID As System.Windows.Forms.Label
    Friend WithEvents lblWorkPhone As System.Windows.Forms.Label
    Friend WithEvents lblWorkMobile As System.Windows.Forms.Label
    Friend WithEvents lblWorkFax As System.Windows.Forms.Label
    Friend WithEvents lblJobTitle As System.Windows.Forms.Label
    Friend WithEvents lblWorkAddress As System.Windows.Forms.Label
    Friend WithEvents lblBlood As System.Windows.Forms.Label
    Friend WithEvents Detail3 As System.Windows.Forms.TextBox
    Friend WithEvents Detail2 As System.Windows.Forms.TextBox
    Friend WithEvents Detail1 As System.Windows.Forms.TextBox
    Friend WithEvents Detail6 As System.Windows.Forms.TextBox
    Friend WithEvents Detail5 As System.Windows.Forms.TextBox
    Friend WithEvents Detail4 As System.Windows.Forms.TextBox
    Friend WithEvents Detail7 As System.Windows.Forms.TextBox
    Friend WithEvents Detail8 As System.Windows.Forms.TextBox
    Friend WithEvents tabDetails2 As System.Windows.Forms.TabPage
    Friend WithEvents lblPersonalEmail As System.Windows.Forms.Label
    Friend WithEvents lblHomePhone As System.Windows.Forms.Label
    Friend WithEvents lblPrivateMobile As System.Windows.Forms.Label
    Friend WithEvents lblHomeAddress As System.Windows.Forms.Label
    Friend WithEvents Detail12 As System.Windows.Forms.TextBox
    Friend WithEvents Detail11 As System.Windows.Forms.TextBox
    Friend WithEvents Detail10 As System.Windows.Forms.TextBox
    Friend WithEvents Detail17 As System.Windows.Forms.TextBox
    Friend WithEvents Detail16 As System.Windows.Forms.TextBox
    Friend WithEvents Detail15 As System.Windows.Forms.TextBox
    Friend WithEvents Detail14 As System.Windows.Forms.TextBox
    Friend WithEvents Detail13 As System.Windows.Forms.TextBox
    Friend WithEvents Detail9 As System.Windows.Forms.TextBox
    Friend WithEvents gbFunction As System.Windows.Forms.GroupBox
    Friend WithEvents rb234 As System.Windows.Forms.RadioButton
    Friend WithEvents rb173 As System.Windows.Forms.RadioButton
    Friend WithEvents rb240 As System.Windows.Forms.RadioButton
    Friend WithEvents Ime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gbParameters As System.Windows.Forms.GroupBox
    Friend WithEvents gbTabBasic As System.Windows.Forms.GroupBox
    Friend WithEvents gbTabDetails As System.Windows.Forms.GroupBox
    Friend WithEvents gbTabDetails2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblID3 As System.Windows.Forms.Label
    Friend WithEvents txtID3 As System.Windows.Forms.TextBox
    Friend WithEvents lblID2 As System.Windows.Forms.Label
    Friend WithEvents txtID2 As System.Windows.Forms.TextBox
    Friend WithEvents lblID1 As System.Windows.Forms.Label
    Friend WithEvents txtID1 As System.Windows.Forms.TextBox
    Friend WithEvents lblDetail1 As System.Windows.Forms.Label
    Friend WithEvents lblDetail5 As System.Windows.Forms.Label
    Friend WithEvents lblDetail4 As System.Windows.Forms.Label
    Friend WithEvents lblDetail3 As System.Windows.Forms.Label
    Friend WithEvents lblDetail2 As System.Windows.Forms.Label
    Friend WithEvents rb202 As System.Windows.Forms.RadioButton
    Friend WithEvents lblDateTo As System.Windows.Forms.Label
    Friend WithEvents lblDateFrom As System.Windows.Forms.Label
    Friend WithEvents lblDepartmentName As System.Windows.Forms.Label
End Class
End Namespace

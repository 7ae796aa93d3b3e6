Imports System.Data.SqlClient
Imports DalreNor.MRESdbio
Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTroubleShoot))
        Me.TabControlExt1 = New Syncfusion.Windows.Forms.Tools.TabControlAdv
        Me.tpgErrorFinder = New Syncfusion.Windows.Forms.Tools.TabPageAdv
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpCallSheet = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoEMP = New System.Windows.Forms.RadioButton
        Me.rdoCallSheet = New System.Windows.Forms.RadioButton
        Me.rdoAppt = New System.Windows.Forms.RadioButton
        Me.TabPageExt1 = New Syncfusion.Windows.Forms.Tools.TabPageAdv
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblCount1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnFix1 = New System.Windows.Forms.Button
        Me.txtd = New System.Windows.Forms.TextBox
        Me.txtP = New System.Windows.Forms.TextBox
        Me.txtPu = New System.Windows.Forms.TextBox
        Me.txtdest = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPatientID1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.txtFirstName1 = New System.Windows.Forms.TextBox
        Me.txtLastName1 = New System.Windows.Forms.TextBox
        Me.btnPatientInfo1 = New System.Windows.Forms.Button
        Me.btnGetPatient = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lstPatient1 = New System.Windows.Forms.ListBox
        Me.TabPageExt2 = New Syncfusion.Windows.Forms.Tools.TabPageAdv
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.txtEDate = New System.Windows.Forms.TextBox
        Me.txtBDate = New System.Windows.Forms.TextBox
        Me.txtETime = New System.Windows.Forms.TextBox
        Me.txtBtime = New System.Windows.Forms.TextBox
        Me.btnGetEmpData = New System.Windows.Forms.Button
        Me.grdEmpTime = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.dtEndDate = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.dtBeginDate = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.chkAll = New System.Windows.Forms.RadioButton
        Me.chkInactive = New System.Windows.Forms.RadioButton
        Me.chkFetchActive = New System.Windows.Forms.RadioButton
        Me.lstEmp = New System.Windows.Forms.ListBox
        Me.btnSaveEmpTime = New System.Windows.Forms.Button
        Me.TabPageExt3 = New Syncfusion.Windows.Forms.Tools.TabPageAdv
        Me.chkDate = New System.Windows.Forms.CheckBox
        Me.chkDelete = New System.Windows.Forms.CheckBox
        Me.lbldelete = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.chkRunID = New System.Windows.Forms.CheckBox
        Me.dtSDate = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.dtEDate = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.txtERun = New System.Windows.Forms.TextBox
        Me.txtSRun = New System.Windows.Forms.TextBox
        Me.chkApp = New System.Windows.Forms.CheckBox
        Me.chkCallSheet = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.grdHistory = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.btnHistory = New System.Windows.Forms.Button
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.TabPageExt6 = New Syncfusion.Windows.Forms.Tools.TabPageAdv
        Me.txtCallDate = New System.Windows.Forms.TextBox
        Me.txtCallTime = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.chkRefused = New System.Windows.Forms.CheckBox
        Me.chkCancel = New System.Windows.Forms.CheckBox
        Me.btnFillTime = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtDPDate = New System.Windows.Forms.TextBox
        Me.txtDPTime = New System.Windows.Forms.TextBox
        Me.btnAETime = New System.Windows.Forms.Button
        Me.txtCLDate = New System.Windows.Forms.TextBox
        Me.txtARDate = New System.Windows.Forms.TextBox
        Me.txtTRDate = New System.Windows.Forms.TextBox
        Me.txtCTDate = New System.Windows.Forms.TextBox
        Me.txtOSDate = New System.Windows.Forms.TextBox
        Me.txtERDate = New System.Windows.Forms.TextBox
        Me.txtCLTime = New System.Windows.Forms.TextBox
        Me.txtARTime = New System.Windows.Forms.TextBox
        Me.txtTRTime = New System.Windows.Forms.TextBox
        Me.txtCTTime = New System.Windows.Forms.TextBox
        Me.txtOSTime = New System.Windows.Forms.TextBox
        Me.txtERTime = New System.Windows.Forms.TextBox
        Me.dtTimeEnd = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.dtTimeBegin = New Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grdTimes = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.btnGetTimes = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button5 = New System.Windows.Forms.Button
        CType(Me.TabControlExt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlExt1.SuspendLayout()
        Me.tpgErrorFinder.SuspendLayout()
        Me.grpCallSheet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPageExt1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPageExt2.SuspendLayout()
        CType(Me.grdEmpTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEndDate.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBeginDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtBeginDate.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageExt3.SuspendLayout()
        CType(Me.dtSDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtSDate.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEDate.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageExt6.SuspendLayout()
        CType(Me.dtTimeEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtTimeEnd.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtTimeBegin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtTimeBegin.Calendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.grdTimes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControlExt1
        '
        Me.TabControlExt1.Controls.Add(Me.tpgErrorFinder)
        Me.TabControlExt1.Controls.Add(Me.TabPageExt1)
        Me.TabControlExt1.Controls.Add(Me.TabPageExt2)
        Me.TabControlExt1.Controls.Add(Me.TabPageExt3)
        Me.TabControlExt1.Controls.Add(Me.TabPageExt6)
        Me.TabControlExt1.Location = New System.Drawing.Point(0, 0)
        Me.TabControlExt1.Name = "TabControlExt1"
        Me.TabControlExt1.NavigationControl.FirstTabButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.NavigationControl.LastTabButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.NavigationControl.NeedLayout = True
        Me.TabControlExt1.NavigationControl.NextPageButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.NavigationControl.NextTabButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.NavigationControl.PreviousPageButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.NavigationControl.PreviousTabButton.TransparentImageColor = System.Drawing.Color.Empty
        Me.TabControlExt1.Size = New System.Drawing.Size(728, 440)
        Me.TabControlExt1.TabIndex = 0
        '
        'tpgErrorFinder
        '
        Me.tpgErrorFinder.Controls.Add(Me.Label3)
        Me.tpgErrorFinder.Controls.Add(Me.Label1)
        Me.tpgErrorFinder.Controls.Add(Me.grpCallSheet)
        Me.tpgErrorFinder.Controls.Add(Me.GroupBox1)
        Me.tpgErrorFinder.Location = New System.Drawing.Point(1, 25)
        Me.tpgErrorFinder.Name = "tpgErrorFinder"
        Me.tpgErrorFinder.Size = New System.Drawing.Size(725, 413)
        Me.tpgErrorFinder.TabIndex = 1
        Me.tpgErrorFinder.Text = "Database Error Finder"
        Me.tpgErrorFinder.ThemesEnabled = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(349, 318)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(336, 56)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "If you need help with RENVOBEX Tool Menu, Please call our support at 1.555.010.0100 o" & _
            "r 1.555.010.0101                 Warning, EvnoTra, Inc. i" & _
            "s not responsible for any data corruption or lost"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(38, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 32)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "ServiceType Errors"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpCallSheet
        '
        Me.grpCallSheet.Controls.Add(Me.Label16)
        Me.grpCallSheet.Controls.Add(Me.Label2)
        Me.grpCallSheet.Controls.Add(Me.CheckBox3)
        Me.grpCallSheet.Controls.Add(Me.CheckBox1)
        Me.grpCallSheet.Controls.Add(Me.CheckBox2)
        Me.grpCallSheet.Controls.Add(Me.Button1)
        Me.grpCallSheet.Controls.Add(Me.Button2)
        Me.grpCallSheet.Location = New System.Drawing.Point(14, 26)
        Me.grpCallSheet.Name = "grpCallSheet"
        Me.grpCallSheet.Size = New System.Drawing.Size(312, 359)
        Me.grpCallSheet.TabIndex = 16
        Me.grpCallSheet.TabStop = False
        Me.grpCallSheet.Text = "CallSheet"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(24, 96)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(272, 32)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Caller Type Errors"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(272, 32)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Complaint Errors"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(24, 246)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(104, 24)
        Me.CheckBox3.TabIndex = 21
        Me.CheckBox3.Text = "Fix Caller Type"
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(24, 206)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(125, 24)
        Me.CheckBox1.TabIndex = 14
        Me.CheckBox1.Text = "Fix Service Type"
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(166, 206)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(120, 24)
        Me.CheckBox2.TabIndex = 15
        Me.CheckBox2.Text = "Fix Complaints"
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(24, 141)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(272, 56)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Get Errors"
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(24, 280)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(272, 56)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Fix Errors"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoEMP)
        Me.GroupBox1.Controls.Add(Me.rdoCallSheet)
        Me.GroupBox1.Controls.Add(Me.rdoAppt)
        Me.GroupBox1.Location = New System.Drawing.Point(328, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(375, 108)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        '
        'rdoEMP
        '
        Me.rdoEMP.Location = New System.Drawing.Point(191, 16)
        Me.rdoEMP.Name = "rdoEMP"
        Me.rdoEMP.Size = New System.Drawing.Size(104, 28)
        Me.rdoEMP.TabIndex = 19
        Me.rdoEMP.Text = "Employees"
        Me.rdoEMP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoCallSheet
        '
        Me.rdoCallSheet.Checked = True
        Me.rdoCallSheet.Location = New System.Drawing.Point(8, 16)
        Me.rdoCallSheet.Name = "rdoCallSheet"
        Me.rdoCallSheet.Size = New System.Drawing.Size(88, 28)
        Me.rdoCallSheet.TabIndex = 18
        Me.rdoCallSheet.TabStop = True
        Me.rdoCallSheet.Text = "CallSheet"
        Me.rdoCallSheet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoAppt
        '
        Me.rdoAppt.Location = New System.Drawing.Point(8, 48)
        Me.rdoAppt.Name = "rdoAppt"
        Me.rdoAppt.Size = New System.Drawing.Size(104, 28)
        Me.rdoAppt.TabIndex = 17
        Me.rdoAppt.Text = "Appointments"
        Me.rdoAppt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPageExt1
        '
        Me.TabPageExt1.Controls.Add(Me.Button5)
        Me.TabPageExt1.Controls.Add(Me.Label10)
        Me.TabPageExt1.Controls.Add(Me.pBar)
        Me.TabPageExt1.Controls.Add(Me.Button3)
        Me.TabPageExt1.Controls.Add(Me.Label9)
        Me.TabPageExt1.Controls.Add(Me.lblCount1)
        Me.TabPageExt1.Controls.Add(Me.GroupBox4)
        Me.TabPageExt1.Controls.Add(Me.lstPatient1)
        Me.TabPageExt1.Controls.Add(Me.Label4)
        Me.TabPageExt1.Location = New System.Drawing.Point(1, 25)
        Me.TabPageExt1.Name = "TabPageExt1"
        Me.TabPageExt1.Size = New System.Drawing.Size(725, 413)
        Me.TabPageExt1.TabIndex = 3
        Me.TabPageExt1.Text = "Patient"
        Me.TabPageExt1.ThemesEnabled = False
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(310, 334)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(147, 33)
        Me.Label10.TabIndex = 51
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(181, 334)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 33)
        Me.Label4.TabIndex = 50
        Me.Label4.Text = "CallSheet Updated"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.Visible = False
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(176, 381)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(536, 23)
        Me.pBar.TabIndex = 49
        Me.pBar.Visible = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Red
        Me.Button3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button3.Location = New System.Drawing.Point(471, 238)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(240, 54)
        Me.Button3.TabIndex = 48
        Me.Button3.Text = "Clean - Update  Patient Database"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button3, resources.GetString("Button3.ToolTip"))
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(217, 211)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(238, 24)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Patient ID  has been recoreded: "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCount1
        '
        Me.lblCount1.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount1.ForeColor = System.Drawing.Color.Red
        Me.lblCount1.Location = New System.Drawing.Point(309, 235)
        Me.lblCount1.Name = "lblCount1"
        Me.lblCount1.Size = New System.Drawing.Size(64, 32)
        Me.lblCount1.TabIndex = 31
        Me.lblCount1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnFix1)
        Me.GroupBox4.Controls.Add(Me.txtd)
        Me.GroupBox4.Controls.Add(Me.txtP)
        Me.GroupBox4.Controls.Add(Me.txtPu)
        Me.GroupBox4.Controls.Add(Me.txtdest)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtPatientID1)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.txtFirstName1)
        Me.GroupBox4.Controls.Add(Me.txtLastName1)
        Me.GroupBox4.Controls.Add(Me.btnPatientInfo1)
        Me.GroupBox4.Controls.Add(Me.btnGetPatient)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Location = New System.Drawing.Point(176, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(536, 192)
        Me.GroupBox4.TabIndex = 30
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Patient 1"
        '
        'btnFix1
        '
        Me.btnFix1.Image = CType(resources.GetObject("btnFix1.Image"), System.Drawing.Image)
        Me.btnFix1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFix1.Location = New System.Drawing.Point(152, 40)
        Me.btnFix1.Name = "btnFix1"
        Me.btnFix1.Size = New System.Drawing.Size(85, 25)
        Me.btnFix1.TabIndex = 45
        Me.btnFix1.Text = "Update"
        Me.btnFix1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtd
        '
        Me.txtd.Location = New System.Drawing.Point(269, 120)
        Me.txtd.Name = "txtd"
        Me.txtd.ReadOnly = True
        Me.txtd.Size = New System.Drawing.Size(93, 20)
        Me.txtd.TabIndex = 53
        '
        'txtP
        '
        Me.txtP.Location = New System.Drawing.Point(269, 80)
        Me.txtP.Name = "txtP"
        Me.txtP.ReadOnly = True
        Me.txtP.Size = New System.Drawing.Size(93, 20)
        Me.txtP.TabIndex = 52
        '
        'txtPu
        '
        Me.txtPu.Location = New System.Drawing.Point(368, 80)
        Me.txtPu.Name = "txtPu"
        Me.txtPu.ReadOnly = True
        Me.txtPu.Size = New System.Drawing.Size(147, 20)
        Me.txtPu.TabIndex = 49
        '
        'txtdest
        '
        Me.txtdest.Location = New System.Drawing.Point(368, 120)
        Me.txtdest.Name = "txtdest"
        Me.txtdest.ReadOnly = True
        Me.txtdest.Size = New System.Drawing.Size(147, 20)
        Me.txtdest.TabIndex = 48
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "First Name"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 104)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 16)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "Last Name"
        '
        'txtPatientID1
        '
        Me.txtPatientID1.Location = New System.Drawing.Point(8, 40)
        Me.txtPatientID1.Name = "txtPatientID1"
        Me.txtPatientID1.Size = New System.Drawing.Size(138, 20)
        Me.txtPatientID1.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 16)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Patient ID"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.OrangeRed
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Gainsboro
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(329, 143)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(201, 43)
        Me.Button4.TabIndex = 47
        Me.Button4.Text = "Remove from List"
        Me.ToolTip1.SetToolTip(Me.Button4, "Remove Patient from Patient List")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'txtFirstName1
        '
        Me.txtFirstName1.Location = New System.Drawing.Point(8, 80)
        Me.txtFirstName1.Name = "txtFirstName1"
        Me.txtFirstName1.Size = New System.Drawing.Size(229, 20)
        Me.txtFirstName1.TabIndex = 26
        '
        'txtLastName1
        '
        Me.txtLastName1.Location = New System.Drawing.Point(8, 120)
        Me.txtLastName1.Name = "txtLastName1"
        Me.txtLastName1.Size = New System.Drawing.Size(229, 20)
        Me.txtLastName1.TabIndex = 28
        '
        'btnPatientInfo1
        '
        Me.btnPatientInfo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPatientInfo1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPatientInfo1.Image = CType(resources.GetObject("btnPatientInfo1.Image"), System.Drawing.Image)
        Me.btnPatientInfo1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPatientInfo1.Location = New System.Drawing.Point(8, 152)
        Me.btnPatientInfo1.Name = "btnPatientInfo1"
        Me.btnPatientInfo1.Size = New System.Drawing.Size(286, 33)
        Me.btnPatientInfo1.TabIndex = 2
        Me.btnPatientInfo1.Text = "Get Recorded CallSheet History"
        '
        'btnGetPatient
        '
        Me.btnGetPatient.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetPatient.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetPatient.Image = CType(resources.GetObject("btnGetPatient.Image"), System.Drawing.Image)
        Me.btnGetPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGetPatient.Location = New System.Drawing.Point(314, 8)
        Me.btnGetPatient.Name = "btnGetPatient"
        Me.btnGetPatient.Size = New System.Drawing.Size(201, 40)
        Me.btnGetPatient.TabIndex = 2
        Me.btnGetPatient.Text = "Get Patient List"
        Me.ToolTip1.SetToolTip(Me.btnGetPatient, "Get Data")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(293, 67)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 16)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "PickUp"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(292, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 16)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "Destination"
        '
        'lstPatient1
        '
        Me.lstPatient1.Location = New System.Drawing.Point(8, 8)
        Me.lstPatient1.Name = "lstPatient1"
        Me.lstPatient1.Size = New System.Drawing.Size(160, 394)
        Me.lstPatient1.TabIndex = 23
        '
        'TabPageExt2
        '
        Me.TabPageExt2.Controls.Add(Me.Label20)
        Me.TabPageExt2.Controls.Add(Me.Label19)
        Me.TabPageExt2.Controls.Add(Me.Label18)
        Me.TabPageExt2.Controls.Add(Me.txtEDate)
        Me.TabPageExt2.Controls.Add(Me.txtBDate)
        Me.TabPageExt2.Controls.Add(Me.txtETime)
        Me.TabPageExt2.Controls.Add(Me.txtBtime)
        Me.TabPageExt2.Controls.Add(Me.btnGetEmpData)
        Me.TabPageExt2.Controls.Add(Me.grdEmpTime)
        Me.TabPageExt2.Controls.Add(Me.Label15)
        Me.TabPageExt2.Controls.Add(Me.Label17)
        Me.TabPageExt2.Controls.Add(Me.dtEndDate)
        Me.TabPageExt2.Controls.Add(Me.dtBeginDate)
        Me.TabPageExt2.Controls.Add(Me.chkAll)
        Me.TabPageExt2.Controls.Add(Me.chkInactive)
        Me.TabPageExt2.Controls.Add(Me.chkFetchActive)
        Me.TabPageExt2.Controls.Add(Me.lstEmp)
        Me.TabPageExt2.Controls.Add(Me.btnSaveEmpTime)
        Me.TabPageExt2.Location = New System.Drawing.Point(1, 25)
        Me.TabPageExt2.Name = "TabPageExt2"
        Me.TabPageExt2.Size = New System.Drawing.Size(725, 413)
        Me.TabPageExt2.TabIndex = 4
        Me.TabPageExt2.Text = "Employee Time"
        Me.TabPageExt2.ThemesEnabled = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(243, 334)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(454, 16)
        Me.Label20.TabIndex = 413
        Me.Label20.Text = "Time Format  ( HH:mm)  /  Date Format   (mm/dd/yyyy)"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(439, 358)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(56, 16)
        Me.Label19.TabIndex = 412
        Me.Label19.Text = "End"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(237, 358)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 16)
        Me.Label18.TabIndex = 411
        Me.Label18.Text = "Begin"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEDate
        '
        Me.txtEDate.Location = New System.Drawing.Point(432, 384)
        Me.txtEDate.Name = "txtEDate"
        Me.txtEDate.Size = New System.Drawing.Size(148, 20)
        Me.txtEDate.TabIndex = 410
        Me.txtEDate.Text = "mm/dd/yyyy"
        Me.txtEDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBDate
        '
        Me.txtBDate.Location = New System.Drawing.Point(235, 385)
        Me.txtBDate.Name = "txtBDate"
        Me.txtBDate.Size = New System.Drawing.Size(148, 20)
        Me.txtBDate.TabIndex = 409
        Me.txtBDate.Text = "mm/dd/yyyy"
        Me.txtBDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtETime
        '
        Me.txtETime.Location = New System.Drawing.Point(503, 355)
        Me.txtETime.Name = "txtETime"
        Me.txtETime.Size = New System.Drawing.Size(74, 20)
        Me.txtETime.TabIndex = 408
        Me.txtETime.Text = "00:00"
        Me.txtETime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtBtime
        '
        Me.txtBtime.Location = New System.Drawing.Point(316, 355)
        Me.txtBtime.Name = "txtBtime"
        Me.txtBtime.Size = New System.Drawing.Size(68, 20)
        Me.txtBtime.TabIndex = 407
        Me.txtBtime.Text = "00:00"
        Me.txtBtime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnGetEmpData
        '
        Me.btnGetEmpData.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetEmpData.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetEmpData.Image = CType(resources.GetObject("btnGetEmpData.Image"), System.Drawing.Image)
        Me.btnGetEmpData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGetEmpData.Location = New System.Drawing.Point(235, 4)
        Me.btnGetEmpData.Name = "btnGetEmpData"
        Me.btnGetEmpData.Size = New System.Drawing.Size(473, 39)
        Me.btnGetEmpData.TabIndex = 406
        Me.btnGetEmpData.Text = "Get Employee List"
        '
        'grdEmpTime
        '
        Me.grdEmpTime.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.grdEmpTime.Location = New System.Drawing.Point(231, 95)
        Me.grdEmpTime.Name = "grdEmpTime"
        Me.grdEmpTime.Size = New System.Drawing.Size(479, 235)
        Me.grdEmpTime.TabIndex = 405
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(233, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 402
        Me.Label15.Text = "Begin Date"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(505, 55)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(56, 16)
        Me.Label17.TabIndex = 403
        Me.Label17.Text = "End Date"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtEndDate
        '
        '
        '
        '
        Me.dtEndDate.Calendar.AllowMultipleSelection = False
        Me.dtEndDate.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtEndDate.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtEndDate.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtEndDate.Calendar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEndDate.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEndDate.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtEndDate.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEndDate.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtEndDate.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtEndDate.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEndDate.Calendar.Name = "monthCalendar"
        Me.dtEndDate.Calendar.NoneButton.Enabled = False
        Me.dtEndDate.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtEndDate.Calendar.NoneButton.Visible = False
        Me.dtEndDate.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtEndDate.Calendar.SizeToFit = True
        Me.dtEndDate.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtEndDate.Calendar.TabIndex = 0
        Me.dtEndDate.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtEndDate.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtEndDate.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtEndDate.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtEndDate.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEndDate.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtEndDate.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEndDate.DropDownImage = Nothing
        Me.dtEndDate.EnableNullDate = False
        Me.dtEndDate.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEndDate.Location = New System.Drawing.Point(569, 51)
        Me.dtEndDate.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtEndDate.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEndDate.Name = "dtEndDate"
        Me.dtEndDate.ShowCheckBox = False
        Me.dtEndDate.Size = New System.Drawing.Size(136, 26)
        Me.dtEndDate.TabIndex = 400
        Me.dtEndDate.Value = New Date(2007, 7, 30, 22, 34, 25, 917)
        '
        'dtBeginDate
        '
        '
        '
        '
        Me.dtBeginDate.Calendar.AllowMultipleSelection = False
        Me.dtBeginDate.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtBeginDate.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtBeginDate.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtBeginDate.Calendar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtBeginDate.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtBeginDate.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtBeginDate.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtBeginDate.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtBeginDate.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtBeginDate.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtBeginDate.Calendar.Name = "monthCalendar"
        Me.dtBeginDate.Calendar.NoneButton.Enabled = False
        Me.dtBeginDate.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtBeginDate.Calendar.NoneButton.Visible = False
        Me.dtBeginDate.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtBeginDate.Calendar.SizeToFit = True
        Me.dtBeginDate.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtBeginDate.Calendar.TabIndex = 0
        Me.dtBeginDate.Calendar.TodayButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtBeginDate.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtBeginDate.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtBeginDate.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtBeginDate.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtBeginDate.CalendarFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtBeginDate.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtBeginDate.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtBeginDate.DropDownImage = Nothing
        Me.dtBeginDate.EnableNullDate = False
        Me.dtBeginDate.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtBeginDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtBeginDate.Location = New System.Drawing.Point(321, 49)
        Me.dtBeginDate.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtBeginDate.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtBeginDate.Name = "dtBeginDate"
        Me.dtBeginDate.ShowCheckBox = False
        Me.dtBeginDate.Size = New System.Drawing.Size(136, 30)
        Me.dtBeginDate.TabIndex = 399
        Me.dtBeginDate.Value = New Date(2007, 7, 30, 22, 34, 26, 214)
        '
        'chkAll
        '
        Me.chkAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAll.Location = New System.Drawing.Point(22, 4)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(40, 24)
        Me.chkAll.TabIndex = 53
        Me.chkAll.Text = "All"
        '
        'chkInactive
        '
        Me.chkInactive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInactive.Location = New System.Drawing.Point(134, 4)
        Me.chkInactive.Name = "chkInactive"
        Me.chkInactive.Size = New System.Drawing.Size(64, 24)
        Me.chkInactive.TabIndex = 52
        Me.chkInactive.Text = "Inactive"
        '
        'chkFetchActive
        '
        Me.chkFetchActive.Checked = True
        Me.chkFetchActive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFetchActive.Location = New System.Drawing.Point(70, 4)
        Me.chkFetchActive.Name = "chkFetchActive"
        Me.chkFetchActive.Size = New System.Drawing.Size(56, 24)
        Me.chkFetchActive.TabIndex = 51
        Me.chkFetchActive.TabStop = True
        Me.chkFetchActive.Text = "Active"
        '
        'lstEmp
        '
        Me.lstEmp.Location = New System.Drawing.Point(8, 33)
        Me.lstEmp.Name = "lstEmp"
        Me.lstEmp.Size = New System.Drawing.Size(208, 368)
        Me.lstEmp.TabIndex = 24
        '
        'btnSaveEmpTime
        '
        Me.btnSaveEmpTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveEmpTime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveEmpTime.Image = CType(resources.GetObject("btnSaveEmpTime.Image"), System.Drawing.Image)
        Me.btnSaveEmpTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveEmpTime.Location = New System.Drawing.Point(594, 354)
        Me.btnSaveEmpTime.Name = "btnSaveEmpTime"
        Me.btnSaveEmpTime.Size = New System.Drawing.Size(118, 50)
        Me.btnSaveEmpTime.TabIndex = 2
        Me.btnSaveEmpTime.Text = "Save"
        '
        'TabPageExt3
        '
        Me.TabPageExt3.Controls.Add(Me.chkDate)
        Me.TabPageExt3.Controls.Add(Me.chkDelete)
        Me.TabPageExt3.Controls.Add(Me.lbldelete)
        Me.TabPageExt3.Controls.Add(Me.btnDelete)
        Me.TabPageExt3.Controls.Add(Me.chkRunID)
        Me.TabPageExt3.Controls.Add(Me.dtSDate)
        Me.TabPageExt3.Controls.Add(Me.dtEDate)
        Me.TabPageExt3.Controls.Add(Me.txtERun)
        Me.TabPageExt3.Controls.Add(Me.txtSRun)
        Me.TabPageExt3.Controls.Add(Me.chkApp)
        Me.TabPageExt3.Controls.Add(Me.chkCallSheet)
        Me.TabPageExt3.Controls.Add(Me.Panel2)
        Me.TabPageExt3.Controls.Add(Me.btnHistory)
        Me.TabPageExt3.Controls.Add(Me.lblEnd)
        Me.TabPageExt3.Controls.Add(Me.lblStart)
        Me.TabPageExt3.Location = New System.Drawing.Point(1, 25)
        Me.TabPageExt3.Name = "TabPageExt3"
        Me.TabPageExt3.Size = New System.Drawing.Size(725, 413)
        Me.TabPageExt3.TabIndex = 5
        Me.TabPageExt3.Text = "Clear History"
        Me.TabPageExt3.ThemesEnabled = False
        '
        'chkDate
        '
        Me.chkDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDate.Location = New System.Drawing.Point(589, 32)
        Me.chkDate.Name = "chkDate"
        Me.chkDate.Size = New System.Drawing.Size(128, 24)
        Me.chkDate.TabIndex = 424
        Me.chkDate.Text = "by Date Range"
        '
        'chkDelete
        '
        Me.chkDelete.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkDelete.BackColor = System.Drawing.Color.Gainsboro
        Me.chkDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDelete.Location = New System.Drawing.Point(583, 320)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(136, 31)
        Me.chkDelete.TabIndex = 423
        Me.chkDelete.Text = "Yes, I understand"
        Me.chkDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDelete.UseVisualStyleBackColor = False
        Me.chkDelete.Visible = False
        '
        'lbldelete
        '
        Me.lbldelete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldelete.Location = New System.Drawing.Point(586, 266)
        Me.lbldelete.Name = "lbldelete"
        Me.lbldelete.Size = New System.Drawing.Size(130, 51)
        Me.lbldelete.TabIndex = 422
        Me.lbldelete.Text = "I understand Data               can not be reversed, Once deleted"
        Me.lbldelete.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lbldelete.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.OrangeRed
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.Enabled = False
        Me.btnDelete.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(584, 355)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(135, 42)
        Me.btnDelete.TabIndex = 421
        Me.btnDelete.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.btnDelete, "Remove Patient from Patient List")
        Me.btnDelete.UseVisualStyleBackColor = False
        Me.btnDelete.Visible = False
        '
        'chkRunID
        '
        Me.chkRunID.Checked = True
        Me.chkRunID.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRunID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkRunID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRunID.Location = New System.Drawing.Point(589, 7)
        Me.chkRunID.Name = "chkRunID"
        Me.chkRunID.Size = New System.Drawing.Size(128, 24)
        Me.chkRunID.TabIndex = 420
        Me.chkRunID.Text = "by Run ID"
        '
        'dtSDate
        '
        '
        '
        '
        Me.dtSDate.Calendar.AllowMultipleSelection = False
        Me.dtSDate.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtSDate.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtSDate.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtSDate.Calendar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSDate.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtSDate.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtSDate.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtSDate.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtSDate.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtSDate.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtSDate.Calendar.Name = "monthCalendar"
        Me.dtSDate.Calendar.NoneButton.Enabled = False
        Me.dtSDate.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtSDate.Calendar.NoneButton.Visible = False
        Me.dtSDate.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtSDate.Calendar.SizeToFit = True
        Me.dtSDate.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtSDate.Calendar.TabIndex = 0
        Me.dtSDate.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtSDate.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtSDate.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtSDate.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtSDate.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSDate.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtSDate.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtSDate.DropDownImage = Nothing
        Me.dtSDate.EnableNullDate = False
        Me.dtSDate.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtSDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtSDate.Location = New System.Drawing.Point(583, 79)
        Me.dtSDate.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtSDate.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtSDate.Name = "dtSDate"
        Me.dtSDate.ShowCheckBox = False
        Me.dtSDate.Size = New System.Drawing.Size(136, 26)
        Me.dtSDate.TabIndex = 419
        Me.dtSDate.Value = New Date(2007, 7, 30, 22, 34, 26, 433)
        Me.dtSDate.Visible = False
        '
        'dtEDate
        '
        '
        '
        '
        Me.dtEDate.Calendar.AllowMultipleSelection = False
        Me.dtEDate.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtEDate.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtEDate.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtEDate.Calendar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEDate.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEDate.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtEDate.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEDate.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtEDate.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtEDate.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEDate.Calendar.Name = "monthCalendar"
        Me.dtEDate.Calendar.NoneButton.Enabled = False
        Me.dtEDate.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtEDate.Calendar.NoneButton.Visible = False
        Me.dtEDate.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtEDate.Calendar.SizeToFit = True
        Me.dtEDate.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtEDate.Calendar.TabIndex = 0
        Me.dtEDate.Calendar.TodayButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEDate.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtEDate.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtEDate.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtEDate.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtEDate.CalendarFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEDate.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtEDate.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtEDate.DropDownImage = Nothing
        Me.dtEDate.EnableNullDate = False
        Me.dtEDate.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtEDate.Location = New System.Drawing.Point(583, 129)
        Me.dtEDate.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtEDate.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEDate.Name = "dtEDate"
        Me.dtEDate.ShowCheckBox = False
        Me.dtEDate.Size = New System.Drawing.Size(136, 26)
        Me.dtEDate.TabIndex = 418
        Me.dtEDate.Value = New Date(2007, 7, 30, 22, 34, 26, 573)
        Me.dtEDate.Visible = False
        '
        'txtERun
        '
        Me.txtERun.Location = New System.Drawing.Point(585, 132)
        Me.txtERun.Name = "txtERun"
        Me.txtERun.Size = New System.Drawing.Size(132, 20)
        Me.txtERun.TabIndex = 417
        '
        'txtSRun
        '
        Me.txtSRun.Location = New System.Drawing.Point(585, 83)
        Me.txtSRun.Name = "txtSRun"
        Me.txtSRun.Size = New System.Drawing.Size(132, 20)
        Me.txtSRun.TabIndex = 416
        '
        'chkApp
        '
        Me.chkApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkApp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApp.Location = New System.Drawing.Point(599, 194)
        Me.chkApp.Name = "chkApp"
        Me.chkApp.Size = New System.Drawing.Size(115, 24)
        Me.chkApp.TabIndex = 415
        Me.chkApp.Text = "Appointment"
        '
        'chkCallSheet
        '
        Me.chkCallSheet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkCallSheet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCallSheet.Location = New System.Drawing.Point(599, 160)
        Me.chkCallSheet.Name = "chkCallSheet"
        Me.chkCallSheet.Size = New System.Drawing.Size(91, 24)
        Me.chkCallSheet.TabIndex = 414
        Me.chkCallSheet.Text = "Call Sheet"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.grdHistory)
        Me.Panel2.Location = New System.Drawing.Point(7, 7)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(568, 395)
        Me.Panel2.TabIndex = 413
        '
        'grdHistory
        '
        Me.grdHistory.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.grdHistory.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdHistory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdHistory.Location = New System.Drawing.Point(0, 0)
        Me.grdHistory.Name = "grdHistory"
        Me.grdHistory.Size = New System.Drawing.Size(568, 395)
        Me.grdHistory.TabIndex = 407
        '
        'btnHistory
        '
        Me.btnHistory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnHistory.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHistory.Image = CType(resources.GetObject("btnHistory.Image"), System.Drawing.Image)
        Me.btnHistory.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHistory.Location = New System.Drawing.Point(584, 222)
        Me.btnHistory.Name = "btnHistory"
        Me.btnHistory.Size = New System.Drawing.Size(137, 40)
        Me.btnHistory.TabIndex = 412
        Me.btnHistory.Text = "Get History"
        Me.btnHistory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEnd
        '
        Me.lblEnd.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lblEnd.Location = New System.Drawing.Point(592, 110)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(81, 16)
        Me.lblEnd.TabIndex = 411
        Me.lblEnd.Text = "To"
        Me.lblEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStart
        '
        Me.lblStart.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.lblStart.Location = New System.Drawing.Point(591, 61)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(80, 16)
        Me.lblStart.TabIndex = 410
        Me.lblStart.Text = "From"
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageExt6
        '
        Me.TabPageExt6.Controls.Add(Me.txtCallDate)
        Me.TabPageExt6.Controls.Add(Me.txtCallTime)
        Me.TabPageExt6.Controls.Add(Me.Label30)
        Me.TabPageExt6.Controls.Add(Me.chkRefused)
        Me.TabPageExt6.Controls.Add(Me.chkCancel)
        Me.TabPageExt6.Controls.Add(Me.btnFillTime)
        Me.TabPageExt6.Controls.Add(Me.Label29)
        Me.TabPageExt6.Controls.Add(Me.Label28)
        Me.TabPageExt6.Controls.Add(Me.Label27)
        Me.TabPageExt6.Controls.Add(Me.Label26)
        Me.TabPageExt6.Controls.Add(Me.Label25)
        Me.TabPageExt6.Controls.Add(Me.Label24)
        Me.TabPageExt6.Controls.Add(Me.txtDPDate)
        Me.TabPageExt6.Controls.Add(Me.txtDPTime)
        Me.TabPageExt6.Controls.Add(Me.btnAETime)
        Me.TabPageExt6.Controls.Add(Me.txtCLDate)
        Me.TabPageExt6.Controls.Add(Me.txtARDate)
        Me.TabPageExt6.Controls.Add(Me.txtTRDate)
        Me.TabPageExt6.Controls.Add(Me.txtCTDate)
        Me.TabPageExt6.Controls.Add(Me.txtOSDate)
        Me.TabPageExt6.Controls.Add(Me.txtERDate)
        Me.TabPageExt6.Controls.Add(Me.txtCLTime)
        Me.TabPageExt6.Controls.Add(Me.txtARTime)
        Me.TabPageExt6.Controls.Add(Me.txtTRTime)
        Me.TabPageExt6.Controls.Add(Me.txtCTTime)
        Me.TabPageExt6.Controls.Add(Me.txtOSTime)
        Me.TabPageExt6.Controls.Add(Me.txtERTime)
        Me.TabPageExt6.Controls.Add(Me.dtTimeEnd)
        Me.TabPageExt6.Controls.Add(Me.dtTimeBegin)
        Me.TabPageExt6.Controls.Add(Me.Panel1)
        Me.TabPageExt6.Controls.Add(Me.btnGetTimes)
        Me.TabPageExt6.Controls.Add(Me.Label23)
        Me.TabPageExt6.Controls.Add(Me.Label22)
        Me.TabPageExt6.Controls.Add(Me.Label21)
        Me.TabPageExt6.Location = New System.Drawing.Point(1, 25)
        Me.TabPageExt6.Name = "TabPageExt6"
        Me.TabPageExt6.Size = New System.Drawing.Size(725, 413)
        Me.TabPageExt6.TabIndex = 6
        Me.TabPageExt6.Text = "Active Event Times"
        Me.TabPageExt6.ThemesEnabled = False
        '
        'txtCallDate
        '
        Me.txtCallDate.Location = New System.Drawing.Point(16, 389)
        Me.txtCallDate.Name = "txtCallDate"
        Me.txtCallDate.Size = New System.Drawing.Size(80, 20)
        Me.txtCallDate.TabIndex = 436
        Me.txtCallDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCallTime
        '
        Me.txtCallTime.Location = New System.Drawing.Point(16, 368)
        Me.txtCallTime.Name = "txtCallTime"
        Me.txtCallTime.Size = New System.Drawing.Size(80, 20)
        Me.txtCallTime.TabIndex = 435
        Me.txtCallTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(24, 352)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 16)
        Me.Label30.TabIndex = 437
        Me.Label30.Text = "Call Time"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRefused
        '
        Me.chkRefused.Location = New System.Drawing.Point(328, 32)
        Me.chkRefused.Name = "chkRefused"
        Me.chkRefused.Size = New System.Drawing.Size(104, 24)
        Me.chkRefused.TabIndex = 434
        Me.chkRefused.Text = "Refused"
        '
        'chkCancel
        '
        Me.chkCancel.Location = New System.Drawing.Point(328, 8)
        Me.chkCancel.Name = "chkCancel"
        Me.chkCancel.Size = New System.Drawing.Size(104, 24)
        Me.chkCancel.TabIndex = 433
        Me.chkCancel.Text = "Cancel"
        '
        'btnFillTime
        '
        Me.btnFillTime.BackColor = System.Drawing.Color.Red
        Me.btnFillTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFillTime.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFillTime.ForeColor = System.Drawing.Color.Gainsboro
        Me.btnFillTime.Image = CType(resources.GetObject("btnFillTime.Image"), System.Drawing.Image)
        Me.btnFillTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFillTime.Location = New System.Drawing.Point(616, 8)
        Me.btnFillTime.Name = "btnFillTime"
        Me.btnFillTime.Size = New System.Drawing.Size(86, 40)
        Me.btnFillTime.TabIndex = 432
        Me.btnFillTime.Text = "Fill Time"
        Me.btnFillTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFillTime.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label29.Location = New System.Drawing.Point(584, 352)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 16)
        Me.Label29.TabIndex = 431
        Me.Label29.Text = "Clear"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label28.Location = New System.Drawing.Point(504, 352)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(80, 16)
        Me.Label28.TabIndex = 430
        Me.Label28.Text = "Arrived"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label27.Location = New System.Drawing.Point(424, 352)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 16)
        Me.Label27.TabIndex = 429
        Me.Label27.Text = "Transport"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label26.Location = New System.Drawing.Point(344, 352)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 428
        Me.Label26.Text = "Contact"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label25.Location = New System.Drawing.Point(264, 352)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 16)
        Me.Label25.TabIndex = 427
        Me.Label25.Text = "OnScene"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label24.Location = New System.Drawing.Point(184, 352)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 16)
        Me.Label24.TabIndex = 426
        Me.Label24.Text = "EnRoute"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDPDate
        '
        Me.txtDPDate.Location = New System.Drawing.Point(96, 389)
        Me.txtDPDate.Name = "txtDPDate"
        Me.txtDPDate.Size = New System.Drawing.Size(80, 20)
        Me.txtDPDate.TabIndex = 424
        Me.txtDPDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDPTime
        '
        Me.txtDPTime.Location = New System.Drawing.Point(96, 368)
        Me.txtDPTime.Name = "txtDPTime"
        Me.txtDPTime.Size = New System.Drawing.Size(80, 20)
        Me.txtDPTime.TabIndex = 423
        Me.txtDPTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAETime
        '
        Me.btnAETime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAETime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAETime.Image = CType(resources.GetObject("btnAETime.Image"), System.Drawing.Image)
        Me.btnAETime.Location = New System.Drawing.Point(664, 368)
        Me.btnAETime.Name = "btnAETime"
        Me.btnAETime.Size = New System.Drawing.Size(56, 40)
        Me.btnAETime.TabIndex = 422
        '
        'txtCLDate
        '
        Me.txtCLDate.Location = New System.Drawing.Point(576, 389)
        Me.txtCLDate.Name = "txtCLDate"
        Me.txtCLDate.Size = New System.Drawing.Size(80, 20)
        Me.txtCLDate.TabIndex = 421
        Me.txtCLDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtARDate
        '
        Me.txtARDate.Location = New System.Drawing.Point(496, 389)
        Me.txtARDate.Name = "txtARDate"
        Me.txtARDate.Size = New System.Drawing.Size(80, 20)
        Me.txtARDate.TabIndex = 420
        Me.txtARDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTRDate
        '
        Me.txtTRDate.Location = New System.Drawing.Point(416, 389)
        Me.txtTRDate.Name = "txtTRDate"
        Me.txtTRDate.Size = New System.Drawing.Size(80, 20)
        Me.txtTRDate.TabIndex = 419
        Me.txtTRDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCTDate
        '
        Me.txtCTDate.Location = New System.Drawing.Point(336, 389)
        Me.txtCTDate.Name = "txtCTDate"
        Me.txtCTDate.Size = New System.Drawing.Size(80, 20)
        Me.txtCTDate.TabIndex = 418
        Me.txtCTDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOSDate
        '
        Me.txtOSDate.Location = New System.Drawing.Point(256, 389)
        Me.txtOSDate.Name = "txtOSDate"
        Me.txtOSDate.Size = New System.Drawing.Size(80, 20)
        Me.txtOSDate.TabIndex = 417
        Me.txtOSDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtERDate
        '
        Me.txtERDate.Location = New System.Drawing.Point(176, 389)
        Me.txtERDate.Name = "txtERDate"
        Me.txtERDate.Size = New System.Drawing.Size(80, 20)
        Me.txtERDate.TabIndex = 416
        Me.txtERDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCLTime
        '
        Me.txtCLTime.Location = New System.Drawing.Point(576, 368)
        Me.txtCLTime.Name = "txtCLTime"
        Me.txtCLTime.Size = New System.Drawing.Size(80, 20)
        Me.txtCLTime.TabIndex = 415
        Me.txtCLTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtARTime
        '
        Me.txtARTime.Location = New System.Drawing.Point(496, 368)
        Me.txtARTime.Name = "txtARTime"
        Me.txtARTime.Size = New System.Drawing.Size(80, 20)
        Me.txtARTime.TabIndex = 414
        Me.txtARTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTRTime
        '
        Me.txtTRTime.Location = New System.Drawing.Point(416, 368)
        Me.txtTRTime.Name = "txtTRTime"
        Me.txtTRTime.Size = New System.Drawing.Size(80, 20)
        Me.txtTRTime.TabIndex = 413
        Me.txtTRTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtCTTime
        '
        Me.txtCTTime.Location = New System.Drawing.Point(336, 368)
        Me.txtCTTime.Name = "txtCTTime"
        Me.txtCTTime.Size = New System.Drawing.Size(80, 20)
        Me.txtCTTime.TabIndex = 412
        Me.txtCTTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOSTime
        '
        Me.txtOSTime.Location = New System.Drawing.Point(256, 368)
        Me.txtOSTime.Name = "txtOSTime"
        Me.txtOSTime.Size = New System.Drawing.Size(80, 20)
        Me.txtOSTime.TabIndex = 411
        Me.txtOSTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtERTime
        '
        Me.txtERTime.Location = New System.Drawing.Point(176, 368)
        Me.txtERTime.Name = "txtERTime"
        Me.txtERTime.Size = New System.Drawing.Size(80, 20)
        Me.txtERTime.TabIndex = 410
        Me.txtERTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dtTimeEnd
        '
        '
        '
        '
        Me.dtTimeEnd.Calendar.AllowMultipleSelection = False
        Me.dtTimeEnd.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtTimeEnd.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtTimeEnd.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtTimeEnd.Calendar.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeEnd.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeEnd.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtTimeEnd.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeEnd.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtTimeEnd.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtTimeEnd.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtTimeEnd.Calendar.Name = "monthCalendar"
        Me.dtTimeEnd.Calendar.NoneButton.Enabled = False
        Me.dtTimeEnd.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtTimeEnd.Calendar.NoneButton.Visible = False
        Me.dtTimeEnd.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtTimeEnd.Calendar.SizeToFit = True
        Me.dtTimeEnd.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtTimeEnd.Calendar.TabIndex = 0
        Me.dtTimeEnd.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtTimeEnd.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtTimeEnd.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtTimeEnd.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtTimeEnd.CalendarFont = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeEnd.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtTimeEnd.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeEnd.DropDownImage = Nothing
        Me.dtTimeEnd.EnableNullDate = False
        Me.dtTimeEnd.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTimeEnd.Location = New System.Drawing.Point(152, 24)
        Me.dtTimeEnd.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtTimeEnd.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtTimeEnd.Name = "dtTimeEnd"
        Me.dtTimeEnd.ShowCheckBox = False
        Me.dtTimeEnd.Size = New System.Drawing.Size(136, 26)
        Me.dtTimeEnd.TabIndex = 405
        Me.dtTimeEnd.Value = New Date(2007, 7, 30, 22, 34, 27, 11)
        '
        'dtTimeBegin
        '
        '
        '
        '
        Me.dtTimeBegin.Calendar.AllowMultipleSelection = False
        Me.dtTimeBegin.Calendar.Culture = New System.Globalization.CultureInfo("")
        Me.dtTimeBegin.Calendar.DaysFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtTimeBegin.Calendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtTimeBegin.Calendar.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeBegin.Calendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeBegin.Calendar.HeaderStartColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtTimeBegin.Calendar.HeadForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeBegin.Calendar.Location = New System.Drawing.Point(0, 0)
        Me.dtTimeBegin.Calendar.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtTimeBegin.Calendar.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtTimeBegin.Calendar.Name = "monthCalendar"
        Me.dtTimeBegin.Calendar.NoneButton.Enabled = False
        Me.dtTimeBegin.Calendar.NoneButton.Location = New System.Drawing.Point(145, 0)
        Me.dtTimeBegin.Calendar.NoneButton.Visible = False
        Me.dtTimeBegin.Calendar.Size = New System.Drawing.Size(217, 174)
        Me.dtTimeBegin.Calendar.SizeToFit = True
        Me.dtTimeBegin.Calendar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.dtTimeBegin.Calendar.TabIndex = 0
        Me.dtTimeBegin.Calendar.TodayButton.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeBegin.Calendar.TodayButton.Location = New System.Drawing.Point(0, 0)
        Me.dtTimeBegin.Calendar.TodayButton.Size = New System.Drawing.Size(217, 20)
        Me.dtTimeBegin.Calendar.WeekFont = New System.Drawing.Font("Verdana", 8.0!)
        Me.dtTimeBegin.Calendar.WeekInterior = New Syncfusion.Drawing.BrushInfo(Syncfusion.Drawing.GradientStyle.Vertical, System.Drawing.Color.PeachPuff, System.Drawing.Color.AntiqueWhite)
        Me.dtTimeBegin.CalendarFont = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeBegin.CalendarTitleBackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(193, Byte), Integer))
        Me.dtTimeBegin.CalendarTitleForeColor = System.Drawing.SystemColors.ControlText
        Me.dtTimeBegin.DropDownImage = Nothing
        Me.dtTimeBegin.EnableNullDate = False
        Me.dtTimeBegin.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtTimeBegin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtTimeBegin.Location = New System.Drawing.Point(8, 24)
        Me.dtTimeBegin.MaxValue = New Date(9999, 12, 31, 23, 59, 59, 999)
        Me.dtTimeBegin.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtTimeBegin.Name = "dtTimeBegin"
        Me.dtTimeBegin.ShowCheckBox = False
        Me.dtTimeBegin.Size = New System.Drawing.Size(136, 26)
        Me.dtTimeBegin.TabIndex = 404
        Me.dtTimeBegin.Value = New Date(2007, 7, 30, 22, 34, 27, 151)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.grdTimes)
        Me.Panel1.Location = New System.Drawing.Point(8, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(712, 288)
        Me.Panel1.TabIndex = 0
        '
        'grdTimes
        '
        Me.grdTimes.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.grdTimes.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.grdTimes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTimes.Location = New System.Drawing.Point(0, 0)
        Me.grdTimes.Name = "grdTimes"
        Me.grdTimes.Size = New System.Drawing.Size(712, 288)
        Me.grdTimes.TabIndex = 406
        '
        'btnGetTimes
        '
        Me.btnGetTimes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnGetTimes.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetTimes.Image = CType(resources.GetObject("btnGetTimes.Image"), System.Drawing.Image)
        Me.btnGetTimes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGetTimes.Location = New System.Drawing.Point(464, 8)
        Me.btnGetTimes.Name = "btnGetTimes"
        Me.btnGetTimes.Size = New System.Drawing.Size(128, 40)
        Me.btnGetTimes.TabIndex = 2
        Me.btnGetTimes.Text = "Get Times"
        Me.btnGetTimes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(104, 352)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 16)
        Me.Label23.TabIndex = 425
        Me.Label23.Text = "Dispatched"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(160, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(56, 16)
        Me.Label22.TabIndex = 407
        Me.Label22.Text = "End Date"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(16, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 16)
        Me.Label21.TabIndex = 406
        Me.Label21.Text = "Begin Date"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 0
        Me.ToolTip1.AutoPopDelay = 1
        Me.ToolTip1.InitialDelay = 0
        Me.ToolTip1.ReshowDelay = 0
        Me.ToolTip1.ShowAlways = True
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Red
        Me.Button5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button5.Location = New System.Drawing.Point(471, 313)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(240, 54)
        Me.Button5.TabIndex = 52
        Me.Button5.Text = "Remove Duplicate Patient"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
        '
        'frmTroubleShoot
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(736, 534)
        Me.Controls.Add(Me.TabControlExt1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTroubleShoot"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RENVOBEX 5.0+ Tool Menu"
        CType(Me.TabControlExt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlExt1.ResumeLayout(False)
        Me.tpgErrorFinder.ResumeLayout(False)
        Me.grpCallSheet.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPageExt1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPageExt2.ResumeLayout(False)
        Me.TabPageExt2.PerformLayout()
        CType(Me.grdEmpTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEndDate.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBeginDate.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtBeginDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageExt3.ResumeLayout(False)
        Me.TabPageExt3.PerformLayout()
        CType(Me.dtSDate.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtSDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEDate.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.grdHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageExt6.ResumeLayout(False)
        Me.TabPageExt6.PerformLayout()
        CType(Me.dtTimeEnd.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtTimeEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtTimeBegin.Calendar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtTimeBegin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.grdTimes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

' Declares the state and control references of a troubleshooting form, with a constructor that
' builds its controls and a Dispose override that releases them. Construction calls
' InitializeComponent, which must fill the WithEvents control fields before any handler or other
' member reads them. Disposal first frees the components container, then hands off to the base
' Form so the window handle is released too. The imports bring in the application's database and
' data-manager namespaces and the SQL Server client.
Imports DalreNor.Applib.Db
Imports DalreNor.DataManager.CasesPBDS
Imports DalreNor.DataManager
Imports DalreNor.Datamanager.GlobalDataCache
Imports System.Data.SqlClient
Partial Public Class frmTroubleShoot
    Inherits System.Windows.Forms.Form

#Region "public varable declarations"
    ''' <summary>
    ''' Container whose contents Dispose releases; it can be Nothing when no components were
    ''' registered, which is why Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These string fields have no initializer, so each holds Nothing until assigned; string
    ''' comparisons in VB treat Nothing like an empty string, but calling a method on one throws.
    ''' </summary>
    Dim tblName As String
    Dim fldName As String
    Dim ComplaintFldName As String
    Dim ServiceString As String
    Dim ComplaintString As String
    Dim CallerTypeString As String
    Dim ObjectType As String
    Dim ObjName As String
    ''' <summary>
    ''' Private and with no initializer, so it is Nothing until this class assigns it.
    ''' </summary>
    Private gblTableName As String
    ''' <summary>
    ''' The DataSet fields start as Nothing; reading tables from one before it is filled raises a
    ''' NullReferenceException.
    ''' </summary>
    Private dsPatient As DataSet
    ''' <summary>
    ''' The lowercase "dataset" names the same type as DataSet, because VB identifiers are not
    ''' case-sensitive.
    ''' </summary>
    Private dsEmpData As dataset
    Private dsEmpTime As DataSet
    Private dsTime As DataSet
    Private dsCallHistory As DataSet
    Private dsAppHistory As DataSet
    ''' <summary>
    ''' Set to False explicitly, which matches the Boolean default, so the initializer only makes
    ''' the starting state visible.
    ''' </summary>
    Private EData As Boolean = False
    ''' <summary>
    ''' Color is a structure, so without assignment this holds the default Color value, which equals
    ''' Color.Empty, not black.
    ''' </summary>
    Dim LabelColor As System.Drawing.Color

    ''' <summary>
    ''' Defaults to 0, which is also the index of a first row, so a zero here cannot by itself mark
    ''' "no row chosen".
    ''' </summary>
    Dim RowIndex As Integer
#End Region
    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses; assigning a new control to such a
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents TabControlExt1 As Syncfusion.Windows.Forms.Tools.TabControlAdv
    Friend WithEvents tpgErrorFinder As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rdoCallSheet As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAppt As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpCallSheet As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPageExt1 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents TabPageExt2 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    ''' <summary>
    ''' A plain ListBox, so its SelectedIndex is -1 while nothing is selected.
    ''' </summary>
    Friend WithEvents lstEmp As System.Windows.Forms.ListBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPageExt3 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents lstPatient1 As System.Windows.Forms.ListBox
    Friend WithEvents txtPatientID1 As System.Windows.Forms.TextBox
    Friend WithEvents txtFirstName1 As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName1 As System.Windows.Forms.TextBox
    Friend WithEvents btnPatientInfo1 As System.Windows.Forms.Button
    Friend WithEvents btnGetPatient As System.Windows.Forms.Button
    Friend WithEvents lblCount1 As System.Windows.Forms.Label
    Friend WithEvents btnFix1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite the chk prefix these three are RadioButtons; radio buttons in the same container
    ''' clear each other, so at most one is checked at a time.
    ''' </summary>
    Friend WithEvents chkAll As System.Windows.Forms.RadioButton
    Friend WithEvents chkInactive As System.Windows.Forms.RadioButton
    Friend WithEvents chkFetchActive As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Begin and end pickers are separate controls, so nothing here enforces that the begin date
    ''' comes before the end date.
    ''' </summary>
    Friend WithEvents dtBeginDate As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents dtEndDate As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' The UltraGrid fields display rows from a bound data source; each grid shows whatever source
    ''' is bound to it.
    ''' </summary>
    Friend WithEvents grdEmpTime As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnGetEmpData As System.Windows.Forms.Button
    Friend WithEvents btnSaveEmpTime As System.Windows.Forms.Button
    ''' <summary>
    ''' These TextBox fields hold dates and times as raw text, so any value read from them must be
    ''' parsed before use as a date.
    ''' </summary>
    Friend WithEvents txtBtime As System.Windows.Forms.TextBox
    Friend WithEvents txtETime As System.Windows.Forms.TextBox
    Friend WithEvents txtBDate As System.Windows.Forms.TextBox
    Friend WithEvents txtEDate As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents grdTimes As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtTimeEnd As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents dtTimeBegin As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents btnGetTimes As System.Windows.Forms.Button
    Friend WithEvents TabPageExt6 As Syncfusion.Windows.Forms.Tools.TabPageAdv
    Friend WithEvents txtERDate As System.Windows.Forms.TextBox
    Friend WithEvents txtERTime As System.Windows.Forms.TextBox
    Friend WithEvents txtDPDate As System.Windows.Forms.TextBox
    Friend WithEvents txtDPTime As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtCLDate As System.Windows.Forms.TextBox
    Friend WithEvents txtARDate As System.Windows.Forms.TextBox
    Friend WithEvents txtTRDate As System.Windows.Forms.TextBox
    Friend WithEvents txtCTDate As System.Windows.Forms.TextBox
    Friend WithEvents txtOSDate As System.Windows.Forms.TextBox
    Friend WithEvents txtCLTime As System.Windows.Forms.TextBox
    Friend WithEvents txtARTime As System.Windows.Forms.TextBox
    Friend WithEvents txtTRTime As System.Windows.Forms.TextBox
    Friend WithEvents txtCTTime As System.Windows.Forms.TextBox
    Friend WithEvents txtOSTime As System.Windows.Forms.TextBox
    Friend WithEvents btnAETime As System.Windows.Forms.Button
    Friend WithEvents btnFillTime As System.Windows.Forms.Button
    Friend WithEvents chkCancel As System.Windows.Forms.CheckBox
    Friend WithEvents chkRefused As System.Windows.Forms.CheckBox
    Friend WithEvents txtCallTime As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtCallDate As System.Windows.Forms.TextBox
    Friend WithEvents btnHistory As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents grdHistory As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents chkCallSheet As System.Windows.Forms.CheckBox
    Friend WithEvents chkApp As System.Windows.Forms.CheckBox
    Friend WithEvents txtSRun As System.Windows.Forms.TextBox
    Friend WithEvents txtERun As System.Windows.Forms.TextBox
    Friend WithEvents dtSDate As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents dtEDate As Syncfusion.Windows.Forms.Tools.DateTimePickerAdv
    Friend WithEvents lblEnd As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    ''' <summary>
    ''' A CheckBox has independent state, unlike the radio buttons, so several of these can be
    ''' checked together.
    ''' </summary>
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents lbldelete As System.Windows.Forms.Label
    Friend WithEvents chkRunID As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents rdoEMP As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    ''' <summary>
    ''' A ProgressBar defaults to a 0 to 100 range; setting Value outside Minimum and Maximum throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPu As System.Windows.Forms.TextBox
    Friend WithEvents txtdest As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtd As System.Windows.Forms.TextBox
    Friend WithEvents txtP As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents chkDate As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' InitializeComponent must be the first call, since until it runs every control field above is
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is True on an explicit Dispose call and False when called from the finalizer,
    ''' where managed objects must not be touched.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso stops before the Nothing check fails, so components is never dereferenced when
        ' it was not created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in both branches and last, so the form's own handle and resources are released
        ' after the child components.
        MyBase.Dispose(disposing)
    End Sub

End Class

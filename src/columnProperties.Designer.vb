Partial Public Class columnProperties
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtColumnName As System.Windows.Forms.TextBox
    Friend WithEvents txtColumnSize As System.Windows.Forms.TextBox
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboColumnType As Infragistics.Win.UltraWinGrid.UltraCombo
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim UltraAppearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(columnProperties))
        Me.txtColumnName = New System.Windows.Forms.TextBox
        Me.txtColumnSize = New System.Windows.Forms.TextBox
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboColumnType = New Infragistics.Win.UltraWinGrid.UltraCombo
        CType(Me.cboColumnType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtColumnName
        '
        Me.txtColumnName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtColumnName.Location = New System.Drawing.Point(120, 16)
        Me.txtColumnName.Name = "txtColumnName"
        Me.txtColumnName.Size = New System.Drawing.Size(176, 21)
        Me.txtColumnName.TabIndex = 0
        Me.txtColumnName.Text = ""
        '
        'txtColumnSize
        '
        Me.txtColumnSize.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.txtColumnSize.Location = New System.Drawing.Point(120, 80)
        Me.txtColumnSize.Name = "txtColumnSize"
        Me.txtColumnSize.Size = New System.Drawing.Size(176, 21)
        Me.txtColumnSize.TabIndex = 2
        Me.txtColumnSize.Text = ""
        '
        'btnSubmit
        '
        Me.btnSubmit.BackColor = System.Drawing.Color.LightGray
        Me.btnSubmit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmit.Location = New System.Drawing.Point(24, 120)
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Size = New System.Drawing.Size(256, 40)
        Me.btnSubmit.TabIndex = 3
        Me.btnSubmit.Text = "SUBMIT"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Column Name"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Column Type"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Column Size"
        '
        'cboColumnType
        '
        Me.cboColumnType.Appearance = UltraAppearance1
        Me.cboColumnType.AutoEdit = True
        Me.cboColumnType.DisplayMember = ""
        Me.cboColumnType.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboColumnType.Location = New System.Drawing.Point(120, 48)
        Me.cboColumnType.Name = "cboColumnType"
        Me.cboColumnType.Size = New System.Drawing.Size(176, 22)
        Me.cboColumnType.TabIndex = 1
        Me.cboColumnType.ValueMember = ""
        '
        'columnProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(304, 166)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboColumnType, Me.Label3, Me.Label2, Me.Label1, Me.btnSubmit, Me.txtColumnSize, Me.txtColumnName})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "columnProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Column Properties"
        CType(Me.cboColumnType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class

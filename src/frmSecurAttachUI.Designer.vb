Partial Class frmSecurAttachUI
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents btnApplyChanges As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents listExt As System.Windows.Forms.CheckedListBox
    Friend WithEvents extDescription As System.Windows.Forms.StatusBar
    Friend WithEvents btnDeSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnGaldatraWeb As System.Windows.Forms.Button
    Friend WithEvents btnVerInfo As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSecurAttachUI))
        Me.btnApplyChanges = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.listExt = New System.Windows.Forms.CheckedListBox
        Me.extDescription = New System.Windows.Forms.StatusBar
        Me.btnDeSelectAll = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnRegister = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnGaldatraWeb = New System.Windows.Forms.Button
        Me.btnVerInfo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnApplyChanges
        '
        Me.btnApplyChanges.Enabled = False
        Me.btnApplyChanges.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnApplyChanges.Location = New System.Drawing.Point(96, 208)
        Me.btnApplyChanges.Name = "btnApplyChanges"
        Me.btnApplyChanges.Size = New System.Drawing.Size(112, 26)
        Me.btnApplyChanges.TabIndex = 0
        Me.btnApplyChanges.Text = "Apply Changes"
        '
        'btnCancel
        '
        Me.btnCancel.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(96, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 26)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Close"
        '
        'listExt
        '
        Me.listExt.CheckOnClick = True
        Me.listExt.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.listExt.Location = New System.Drawing.Point(8, 8)
        Me.listExt.Name = "listExt"
        Me.listExt.Size = New System.Drawing.Size(80, 274)
        Me.listExt.TabIndex = 3
        Me.listExt.UseTabStops = False
        '
        'extDescription
        '
        Me.extDescription.Location = New System.Drawing.Point(0, 284)
        Me.extDescription.Name = "extDescription"
        Me.extDescription.Size = New System.Drawing.Size(214, 16)
        Me.extDescription.SizingGrip = False
        Me.extDescription.TabIndex = 4
        '
        'btnDeSelectAll
        '
        Me.btnDeSelectAll.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnDeSelectAll.Location = New System.Drawing.Point(96, 144)
        Me.btnDeSelectAll.Name = "btnDeSelectAll"
        Me.btnDeSelectAll.Size = New System.Drawing.Size(112, 24)
        Me.btnDeSelectAll.TabIndex = 5
        Me.btnDeSelectAll.Text = "Block All"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnSelectAll.Location = New System.Drawing.Point(96, 112)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(112, 24)
        Me.btnSelectAll.TabIndex = 6
        Me.btnSelectAll.Text = "Allow All"
        '
        'btnRegister
        '
        Me.btnRegister.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnRegister.Location = New System.Drawing.Point(96, 72)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(112, 26)
        Me.btnRegister.TabIndex = 7
        Me.btnRegister.Text = "Register"
        Me.btnRegister.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.Color.Red
        Me.btnHelp.Location = New System.Drawing.Point(184, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(24, 24)
        Me.btnHelp.TabIndex = 8
        Me.btnHelp.Text = "?"
        '
        'btnGaldatraWeb
        '
        Me.btnGaldatraWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGaldatraWeb.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnGaldatraWeb.Location = New System.Drawing.Point(96, 8)
        Me.btnGaldatraWeb.Name = "btnGaldatraWeb"
        Me.btnGaldatraWeb.Size = New System.Drawing.Size(80, 24)
        Me.btnGaldatraWeb.TabIndex = 9
        Me.btnGaldatraWeb.Text = "GaldaTra-Inc"
        '
        'btnVerInfo
        '
        Me.btnVerInfo.ForeColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(0, Byte), CType(113, Byte))
        Me.btnVerInfo.Location = New System.Drawing.Point(96, 40)
        Me.btnVerInfo.Name = "btnVerInfo"
        Me.btnVerInfo.Size = New System.Drawing.Size(112, 26)
        Me.btnVerInfo.TabIndex = 10
        Me.btnVerInfo.Text = "Version Info"
        '
        'frmSecurAttachUI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(214, 300)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnVerInfo, Me.btnGaldatraWeb, Me.btnHelp, Me.btnRegister, Me.btnSelectAll, Me.btnDeSelectAll, Me.extDescription, Me.listExt, Me.btnCancel, Me.btnApplyChanges})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSecurAttachUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SecureAttach - GaldaTra Software Inc"
        Me.ResumeLayout(False)

    End Sub

End Class

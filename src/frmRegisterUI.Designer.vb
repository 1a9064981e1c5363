<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisterUI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRegisterUI))
        Me.txtCK = New System.Windows.Forms.TextBox
        Me.txtAK = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnReg = New System.Windows.Forms.Button
        Me.btnRegLater = New System.Windows.Forms.Button
        Me.btnPurchase = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtCK
        '
        Me.txtCK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCK.Location = New System.Drawing.Point(4, 24)
        Me.txtCK.Name = "txtCK"
        Me.txtCK.ReadOnly = True
        Me.txtCK.Size = New System.Drawing.Size(556, 20)
        Me.txtCK.TabIndex = 0
        Me.txtCK.Text = ""
        '
        'txtAK
        '
        Me.txtAK.Location = New System.Drawing.Point(4, 136)
        Me.txtAK.Name = "txtAK"
        Me.txtAK.Size = New System.Drawing.Size(556, 20)
        Me.txtAK.TabIndex = 1
        Me.txtAK.Text = ""
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "System ID Key"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Registration Number"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(20, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(360, 40)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "To register click on the 'Purchase' button, which will take you to the registrati" & _
        "on website. You will need to use the supplied 'System ID Key' above.  You will be" & _
        " given a Registration number to insert below."
        '
        'btnReg
        '
        Me.btnReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.btnReg.Location = New System.Drawing.Point(80, 168)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(164, 23)
        Me.btnReg.TabIndex = 5
        Me.btnReg.Text = "Apply Registration Number"
        '
        'btnRegLater
        '
        Me.btnRegLater.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(113, Byte), Integer))
        Me.btnRegLater.Location = New System.Drawing.Point(296, 168)
        Me.btnRegLater.Name = "btnRegLater"
        Me.btnRegLater.Size = New System.Drawing.Size(164, 23)
        Me.btnRegLater.TabIndex = 6
        Me.btnRegLater.Text = "Register Later"
        '
        'btnPurchase
        '
        Me.btnPurchase.Image = CType(resources.GetObject("btnPurchase.Image"), System.Drawing.Image)
        Me.btnPurchase.Location = New System.Drawing.Point(400, 68)
        Me.btnPurchase.Name = "btnPurchase"
        Me.btnPurchase.Size = New System.Drawing.Size(144, 32)
        Me.btnPurchase.TabIndex = 7
        '
        'frmRegisterUI
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(566, 200)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnPurchase, Me.btnRegLater, Me.btnReg, Me.Label3, Me.Label2, Me.Label1, Me.txtAK, Me.txtCK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegisterUI"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Register SecurAttach"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtAK As System.Windows.Forms.TextBox
    Friend WithEvents btnPurchase As System.Windows.Forms.Button
    Friend WithEvents btnRegLater As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCK As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

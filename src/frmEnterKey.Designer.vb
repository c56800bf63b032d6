<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterKey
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
        Me.lblTrial = New System.Windows.Forms.Label()
        Me.LabelEmail = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.LabelProductKey = New System.Windows.Forms.Label()
        Me.txtProductKey = New System.Windows.Forms.TextBox()
        Me.btnActivate = New System.Windows.Forms.Button()
        Me.lblContact = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTrial
        '
        Me.lblTrial.Location = New System.Drawing.Point(12, 9)
        Me.lblTrial.Name = "lblTrial"
        Me.lblTrial.Size = New System.Drawing.Size(300, 60)
        Me.lblTrial.TabIndex = 0
        Me.lblTrial.Text = "Enter the email and the product key to activate this program."
        '
        'LabelEmail
        '
        Me.LabelEmail.AutoSize = True
        Me.LabelEmail.Location = New System.Drawing.Point(12, 78)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(32, 13)
        Me.LabelEmail.TabIndex = 1
        Me.LabelEmail.Text = "Email"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(90, 75)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(222, 20)
        Me.txtEmail.TabIndex = 2
        '
        'LabelProductKey
        '
        Me.LabelProductKey.AutoSize = True
        Me.LabelProductKey.Location = New System.Drawing.Point(12, 104)
        Me.LabelProductKey.Name = "LabelProductKey"
        Me.LabelProductKey.Size = New System.Drawing.Size(65, 13)
        Me.LabelProductKey.TabIndex = 3
        Me.LabelProductKey.Text = "Product Key"
        '
        'txtProductKey
        '
        Me.txtProductKey.Location = New System.Drawing.Point(90, 101)
        Me.txtProductKey.Name = "txtProductKey"
        Me.txtProductKey.Size = New System.Drawing.Size(144, 20)
        Me.txtProductKey.TabIndex = 4
        '
        'btnActivate
        '
        Me.btnActivate.Location = New System.Drawing.Point(240, 99)
        Me.btnActivate.Name = "btnActivate"
        Me.btnActivate.Size = New System.Drawing.Size(72, 23)
        Me.btnActivate.TabIndex = 5
        Me.btnActivate.Text = "Activate"
        Me.btnActivate.UseVisualStyleBackColor = True
        '
        'lblContact
        '
        Me.lblContact.AutoSize = True
        Me.lblContact.Location = New System.Drawing.Point(12, 134)
        Me.lblContact.Name = "lblContact"
        Me.lblContact.Size = New System.Drawing.Size(180, 13)
        Me.lblContact.TabIndex = 6
        Me.lblContact.Text = "sales@sample-software.example"
        '
        'frmEnterKey
        '
        Me.AcceptButton = Me.btnActivate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 156)
        Me.Controls.Add(Me.lblTrial)
        Me.Controls.Add(Me.LabelEmail)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.LabelProductKey)
        Me.Controls.Add(Me.txtProductKey)
        Me.Controls.Add(Me.btnActivate)
        Me.Controls.Add(Me.lblContact)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnterKey"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Product Activation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTrial As System.Windows.Forms.Label
    Friend WithEvents LabelEmail As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents LabelProductKey As System.Windows.Forms.Label
    Friend WithEvents txtProductKey As System.Windows.Forms.TextBox
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents lblContact As System.Windows.Forms.Label

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Notif
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LB_Nom = New System.Windows.Forms.Label()
        Me.LB_IP = New System.Windows.Forms.Label()
        Me.LB_OS = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LB_Nom
        '
        Me.LB_Nom.AutoSize = True
        Me.LB_Nom.BackColor = System.Drawing.Color.Transparent
        Me.LB_Nom.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Nom.Location = New System.Drawing.Point(12, 12)
        Me.LB_Nom.Name = "LB_Nom"
        Me.LB_Nom.Size = New System.Drawing.Size(150, 17)
        Me.LB_Nom.TabIndex = 0
        Me.LB_Nom.Text = "[Nom] s'est connecté"
        '
        'LB_IP
        '
        Me.LB_IP.AutoSize = True
        Me.LB_IP.BackColor = System.Drawing.Color.Transparent
        Me.LB_IP.Location = New System.Drawing.Point(12, 40)
        Me.LB_IP.Name = "LB_IP"
        Me.LB_IP.Size = New System.Drawing.Size(17, 13)
        Me.LB_IP.TabIndex = 1
        Me.LB_IP.Text = "IP"
        '
        'LB_OS
        '
        Me.LB_OS.AutoSize = True
        Me.LB_OS.BackColor = System.Drawing.Color.Transparent
        Me.LB_OS.Location = New System.Drawing.Point(12, 60)
        Me.LB_OS.Name = "LB_OS"
        Me.LB_OS.Size = New System.Drawing.Size(22, 13)
        Me.LB_OS.TabIndex = 2
        Me.LB_OS.Text = "OS"
        '
        'Form_Notif
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(284, 85)
        Me.Controls.Add(Me.LB_OS)
        Me.Controls.Add(Me.LB_IP)
        Me.Controls.Add(Me.LB_Nom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form_Notif"
        Me.ShowInTaskbar = False
        Me.Text = "Notification"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LB_Nom As System.Windows.Forms.Label
    Friend WithEvents LB_IP As System.Windows.Forms.Label
    Friend WithEvents LB_OS As System.Windows.Forms.Label
End Class

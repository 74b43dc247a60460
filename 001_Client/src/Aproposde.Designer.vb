<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Aproposde
    Inherits System.Windows.Forms.Form

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Aproposde))
        Me.LB_Date_sortie = New System.Windows.Forms.Label()
        Me.LB_Official_WebSite = New System.Windows.Forms.Label()
        Me.LINKLB_Verif_MAJ = New System.Windows.Forms.LinkLabel()
        Me.BT_Fermer = New System.Windows.Forms.Button()
        Me.PB_Logo = New System.Windows.Forms.PictureBox()
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LB_Date_sortie
        '
        Me.LB_Date_sortie.AutoSize = True
        Me.LB_Date_sortie.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Date_sortie.Location = New System.Drawing.Point(70, 20)
        Me.LB_Date_sortie.Name = "LB_Date_sortie"
        Me.LB_Date_sortie.Size = New System.Drawing.Size(203, 34)
        Me.LB_Date_sortie.TabIndex = 1
        Me.LB_Date_sortie.Text = "LorsaVex Chat v2.0 - Client" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Date : 1 / 1 / 2014"
        '
        'LB_Official_WebSite
        '
        Me.LB_Official_WebSite.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LB_Official_WebSite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LB_Official_WebSite.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LB_Official_WebSite.Location = New System.Drawing.Point(12, 70)
        Me.LB_Official_WebSite.Name = "LB_Official_WebSite"
        Me.LB_Official_WebSite.Size = New System.Drawing.Size(409, 40)
        Me.LB_Official_WebSite.TabIndex = 6
        Me.LB_Official_WebSite.Text = "LorsaVex Chat - Client / Serveur - By LorsaVex" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Site officiel : LorsaVex.example"
        Me.LB_Official_WebSite.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LINKLB_Verif_MAJ
        '
        Me.LINKLB_Verif_MAJ.AutoSize = True
        Me.LINKLB_Verif_MAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LINKLB_Verif_MAJ.Location = New System.Drawing.Point(71, 115)
        Me.LINKLB_Verif_MAJ.Name = "LINKLB_Verif_MAJ"
        Me.LINKLB_Verif_MAJ.Size = New System.Drawing.Size(292, 17)
        Me.LINKLB_Verif_MAJ.TabIndex = 7
        Me.LINKLB_Verif_MAJ.TabStop = True
        Me.LINKLB_Verif_MAJ.Text = "Vérifiez les mises à jour sur LorsaVex.example"
        '
        'BT_Fermer
        '
        Me.BT_Fermer.BackgroundImage = CType(resources.GetObject("BT_Fermer.BackgroundImage"), System.Drawing.Image)
        Me.BT_Fermer.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BT_Fermer.Location = New System.Drawing.Point(359, 17)
        Me.BT_Fermer.Name = "BT_Fermer"
        Me.BT_Fermer.Size = New System.Drawing.Size(60, 30)
        Me.BT_Fermer.TabIndex = 4
        Me.BT_Fermer.UseVisualStyleBackColor = True
        '
        'PB_Logo
        '
        Me.PB_Logo.BackgroundImage = My.Resources.Resources.Messenger_IW
        Me.PB_Logo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_Logo.Location = New System.Drawing.Point(18, 13)
        Me.PB_Logo.Name = "PB_Logo"
        Me.PB_Logo.Size = New System.Drawing.Size(40, 50)
        Me.PB_Logo.TabIndex = 0
        Me.PB_Logo.TabStop = False
        '
        'Aproposde
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 140)
        Me.Controls.Add(Me.LINKLB_Verif_MAJ)
        Me.Controls.Add(Me.LB_Official_WebSite)
        Me.Controls.Add(Me.BT_Fermer)
        Me.Controls.Add(Me.LB_Date_sortie)
        Me.Controls.Add(Me.PB_Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Aproposde"
        Me.Text = "LorsaVex Chat - Client / Serveur - By LorsaVex - A propos de ..."
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents LB_Date_sortie As System.Windows.Forms.Label
    Friend WithEvents BT_Fermer As System.Windows.Forms.Button
    Friend WithEvents LB_Official_WebSite As System.Windows.Forms.Label
    Friend WithEvents LINKLB_Verif_MAJ As System.Windows.Forms.LinkLabel
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Client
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Client))
        Me.GroupBox_Connexion = New System.Windows.Forms.GroupBox()
        Me.CBOX_Souvenir_identifiants = New System.Windows.Forms.CheckBox()
        Me.TB_Mdp = New System.Windows.Forms.TextBox()
        Me.TB_Pseudo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBX_Logs = New System.Windows.Forms.ListBox()
        Me.TB_Port = New System.Windows.Forms.TextBox()
        Me.BT_Connect = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_IP = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TB_Message = New System.Windows.Forms.TextBox()
        Me.BT_Envoi = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.BT_envoi_fichier = New System.Windows.Forms.Button()
        Me.LinkLB_plus_infos_envoi = New System.Windows.Forms.LinkLabel()
        Me.TB_Fichier_a_envoyer = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.BT_Parcourir_envoi = New System.Windows.Forms.Button()
        Me.TB_Chat_msg = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLB_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSPBR_up_progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TSSLB_up_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLB_dl_mask = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSPBR_dl_progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TSSLB_dl_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabPage_Reglages = New System.Windows.Forms.TabPage()
        Me.BT_Save_params = New System.Windows.Forms.Button()
        Me.GroupBox_infos_connexion = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TB_INI_Port = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TB_INI_Hote = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_INI_Password = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TB_INI_Login = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox_reglages_dossiers = New System.Windows.Forms.GroupBox()
        Me.BT_Dossier_downloads_identique = New System.Windows.Forms.Button()
        Me.BT_Dossier_uploads_identique = New System.Windows.Forms.Button()
        Me.BT_Parcourir_dossier_reception = New System.Windows.Forms.Button()
        Me.TB_INI_Dossier_reception = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BT_Parcourir_dossier_envois = New System.Windows.Forms.Button()
        Me.TB_INI_Dossier_envoi = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BT_MAJ_Liste_clients = New System.Windows.Forms.Button()
        Me.LV_Clients = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FBD_Envoi = New System.Windows.Forms.FolderBrowserDialog()
        Me.FBD_Reception = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD_Choix_envoi_fichier = New System.Windows.Forms.OpenFileDialog()
        Me.PB_Logo = New System.Windows.Forms.PictureBox()
        Me.PB_About = New System.Windows.Forms.PictureBox()
        Me.GroupBox_Connexion.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.TabPage_Reglages.SuspendLayout()
        Me.GroupBox_infos_connexion.SuspendLayout()
        Me.GroupBox_reglages_dossiers.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox_Connexion
        '
        Me.GroupBox_Connexion.Controls.Add(Me.CBOX_Souvenir_identifiants)
        Me.GroupBox_Connexion.Controls.Add(Me.TB_Mdp)
        Me.GroupBox_Connexion.Controls.Add(Me.TB_Pseudo)
        Me.GroupBox_Connexion.Controls.Add(Me.Label3)
        Me.GroupBox_Connexion.Controls.Add(Me.LBX_Logs)
        Me.GroupBox_Connexion.Controls.Add(Me.TB_Port)
        Me.GroupBox_Connexion.Controls.Add(Me.BT_Connect)
        Me.GroupBox_Connexion.Controls.Add(Me.Label1)
        Me.GroupBox_Connexion.Controls.Add(Me.TB_IP)
        Me.GroupBox_Connexion.Location = New System.Drawing.Point(1, 386)
        Me.GroupBox_Connexion.Name = "GroupBox_Connexion"
        Me.GroupBox_Connexion.Size = New System.Drawing.Size(380, 131)
        Me.GroupBox_Connexion.TabIndex = 0
        Me.GroupBox_Connexion.TabStop = False
        Me.GroupBox_Connexion.Text = "Connexion"
        '
        'CBOX_Souvenir_identifiants
        '
        Me.CBOX_Souvenir_identifiants.AutoSize = True
        Me.CBOX_Souvenir_identifiants.Location = New System.Drawing.Point(361, 46)
        Me.CBOX_Souvenir_identifiants.Name = "CBOX_Souvenir_identifiants"
        Me.CBOX_Souvenir_identifiants.Size = New System.Drawing.Size(15, 14)
        Me.CBOX_Souvenir_identifiants.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CBOX_Souvenir_identifiants, "Enregistrer ces informations de connexion dans le fichier de configuration ?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Not" & _
        "e : Ces paramètres seront sauvegardés lorsque vous tenterez de vous connecter au " & _
        "serveur")
        Me.CBOX_Souvenir_identifiants.UseVisualStyleBackColor = True
        '
        'TB_Mdp
        '
        Me.TB_Mdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Mdp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Mdp.Location = New System.Drawing.Point(247, 43)
        Me.TB_Mdp.Name = "TB_Mdp"
        Me.TB_Mdp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_Mdp.Size = New System.Drawing.Size(109, 20)
        Me.TB_Mdp.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TB_Mdp, "Le mot de passe ne doit être spécifié que si le serveur en a défini un")
        '
        'TB_Pseudo
        '
        Me.TB_Pseudo.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Pseudo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Pseudo.Location = New System.Drawing.Point(130, 43)
        Me.TB_Pseudo.Name = "TB_Pseudo"
        Me.TB_Pseudo.Size = New System.Drawing.Size(111, 20)
        Me.TB_Pseudo.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Pseudo / Mot de passe"
        '
        'LBX_Logs
        '
        Me.LBX_Logs.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LBX_Logs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBX_Logs.FormattingEnabled = True
        Me.LBX_Logs.Location = New System.Drawing.Point(6, 71)
        Me.LBX_Logs.Name = "LBX_Logs"
        Me.LBX_Logs.Size = New System.Drawing.Size(370, 54)
        Me.LBX_Logs.TabIndex = 4
        '
        'TB_Port
        '
        Me.TB_Port.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Port.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Port.Location = New System.Drawing.Point(247, 17)
        Me.TB_Port.Name = "TB_Port"
        Me.TB_Port.Size = New System.Drawing.Size(45, 20)
        Me.TB_Port.TabIndex = 3
        '
        'BT_Connect
        '
        Me.BT_Connect.Location = New System.Drawing.Point(298, 15)
        Me.BT_Connect.Name = "BT_Connect"
        Me.BT_Connect.Size = New System.Drawing.Size(78, 23)
        Me.BT_Connect.TabIndex = 2
        Me.BT_Connect.Text = "Connexion"
        Me.BT_Connect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "IP ou nom / Port du serveur"
        '
        'TB_IP
        '
        Me.TB_IP.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_IP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IP.Location = New System.Drawing.Point(146, 17)
        Me.TB_IP.Name = "TB_IP"
        Me.TB_IP.Size = New System.Drawing.Size(95, 20)
        Me.TB_IP.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TabControl1)
        Me.GroupBox3.Controls.Add(Me.TB_Chat_msg)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 2)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(369, 247)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Chat"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(4, 154)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(359, 90)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.TB_Message)
        Me.TabPage1.Controls.Add(Me.BT_Envoi)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(351, 64)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Message"
        '
        'TB_Message
        '
        Me.TB_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Message.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Message.Enabled = False
        Me.TB_Message.Location = New System.Drawing.Point(3, 3)
        Me.TB_Message.Multiline = True
        Me.TB_Message.Name = "TB_Message"
        Me.TB_Message.Size = New System.Drawing.Size(283, 56)
        Me.TB_Message.TabIndex = 2
        '
        'BT_Envoi
        '
        Me.BT_Envoi.Enabled = False
        Me.BT_Envoi.Location = New System.Drawing.Point(292, 9)
        Me.BT_Envoi.Name = "BT_Envoi"
        Me.BT_Envoi.Size = New System.Drawing.Size(56, 45)
        Me.BT_Envoi.TabIndex = 3
        Me.BT_Envoi.Text = "Envoyer"
        Me.BT_Envoi.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.BT_envoi_fichier)
        Me.TabPage5.Controls.Add(Me.LinkLB_plus_infos_envoi)
        Me.TabPage5.Controls.Add(Me.TB_Fichier_a_envoyer)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.BT_Parcourir_envoi)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(351, 64)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Fichier"
        '
        'BT_envoi_fichier
        '
        Me.BT_envoi_fichier.Enabled = False
        Me.BT_envoi_fichier.Image = My.Resources.Resources.envoyer
        Me.BT_envoi_fichier.Location = New System.Drawing.Point(320, 5)
        Me.BT_envoi_fichier.Name = "BT_envoi_fichier"
        Me.BT_envoi_fichier.Size = New System.Drawing.Size(25, 23)
        Me.BT_envoi_fichier.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.BT_envoi_fichier, "Envoyer le fichier sélectionné")
        Me.BT_envoi_fichier.UseVisualStyleBackColor = True
        '
        'LinkLB_plus_infos_envoi
        '
        Me.LinkLB_plus_infos_envoi.AutoSize = True
        Me.LinkLB_plus_infos_envoi.Location = New System.Drawing.Point(241, 46)
        Me.LinkLB_plus_infos_envoi.Name = "LinkLB_plus_infos_envoi"
        Me.LinkLB_plus_infos_envoi.Size = New System.Drawing.Size(46, 13)
        Me.LinkLB_plus_infos_envoi.TabIndex = 7
        Me.LinkLB_plus_infos_envoi.TabStop = True
        Me.LinkLB_plus_infos_envoi.Text = "+ d'infos"
        '
        'TB_Fichier_a_envoyer
        '
        Me.TB_Fichier_a_envoyer.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Fichier_a_envoyer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Fichier_a_envoyer.Enabled = False
        Me.TB_Fichier_a_envoyer.Location = New System.Drawing.Point(6, 6)
        Me.TB_Fichier_a_envoyer.Name = "TB_Fichier_a_envoyer"
        Me.TB_Fichier_a_envoyer.Size = New System.Drawing.Size(277, 20)
        Me.TB_Fichier_a_envoyer.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Image = My.Resources.Resources.attention
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(6, 31)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(282, 26)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "      Il est impossible d'envoyer des messages au(x) client(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      concernés pendant " & _
        "un transfert de fichiers !"
        '
        'BT_Parcourir_envoi
        '
        Me.BT_Parcourir_envoi.Enabled = False
        Me.BT_Parcourir_envoi.Image = My.Resources.Resources.explorer
        Me.BT_Parcourir_envoi.Location = New System.Drawing.Point(289, 5)
        Me.BT_Parcourir_envoi.Name = "BT_Parcourir_envoi"
        Me.BT_Parcourir_envoi.Size = New System.Drawing.Size(25, 23)
        Me.BT_Parcourir_envoi.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.BT_Parcourir_envoi, "Sélectionner un fichier à envoyer")
        Me.BT_Parcourir_envoi.UseVisualStyleBackColor = True
        '
        'TB_Chat_msg
        '
        Me.TB_Chat_msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Chat_msg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Chat_msg.Location = New System.Drawing.Point(6, 19)
        Me.TB_Chat_msg.Multiline = True
        Me.TB_Chat_msg.Name = "TB_Chat_msg"
        Me.TB_Chat_msg.ReadOnly = True
        Me.TB_Chat_msg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Chat_msg.Size = New System.Drawing.Size(359, 129)
        Me.TB_Chat_msg.TabIndex = 4
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLB_Status, Me.ToolStripStatusLabel1, Me.TSPBR_up_progress, Me.TSSLB_up_status, Me.TSSLB_dl_mask, Me.TSPBR_dl_progress, Me.TSSLB_dl_status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 520)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(382, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSSLB_Status
        '
        Me.TSSLB_Status.Image = My.Resources.Resources.check_no
        Me.TSSLB_Status.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSSLB_Status.Name = "TSSLB_Status"
        Me.TSSLB_Status.Size = New System.Drawing.Size(127, 17)
        Me.TSSLB_Status.Text = "Etat : Non connecté"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(166, 17)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'TSPBR_up_progress
        '
        Me.TSPBR_up_progress.Name = "TSPBR_up_progress"
        Me.TSPBR_up_progress.Size = New System.Drawing.Size(40, 16)
        Me.TSPBR_up_progress.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.TSPBR_up_progress.Visible = False
        '
        'TSSLB_up_status
        '
        Me.TSSLB_up_status.AutoToolTip = True
        Me.TSSLB_up_status.Enabled = False
        Me.TSSLB_up_status.Image = My.Resources.Resources.upload
        Me.TSSLB_up_status.Name = "TSSLB_up_status"
        Me.TSSLB_up_status.Size = New System.Drawing.Size(16, 17)
        '
        'TSSLB_dl_mask
        '
        Me.TSSLB_dl_mask.AutoSize = False
        Me.TSSLB_dl_mask.Margin = New System.Windows.Forms.Padding(1, 3, 1, 3)
        Me.TSSLB_dl_mask.Name = "TSSLB_dl_mask"
        Me.TSSLB_dl_mask.Size = New System.Drawing.Size(40, 16)
        '
        'TSPBR_dl_progress
        '
        Me.TSPBR_dl_progress.Name = "TSPBR_dl_progress"
        Me.TSPBR_dl_progress.Size = New System.Drawing.Size(40, 16)
        Me.TSPBR_dl_progress.Visible = False
        '
        'TSSLB_dl_status
        '
        Me.TSSLB_dl_status.AutoToolTip = True
        Me.TSSLB_dl_status.Enabled = False
        Me.TSSLB_dl_status.Image = My.Resources.Resources.download
        Me.TSSLB_dl_status.Name = "TSSLB_dl_status"
        Me.TSSLB_dl_status.Size = New System.Drawing.Size(16, 17)
        '
        'TabPage_Reglages
        '
        Me.TabPage_Reglages.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage_Reglages.Controls.Add(Me.BT_Save_params)
        Me.TabPage_Reglages.Controls.Add(Me.GroupBox_infos_connexion)
        Me.TabPage_Reglages.Controls.Add(Me.GroupBox_reglages_dossiers)
        Me.TabPage_Reglages.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Reglages.Name = "TabPage_Reglages"
        Me.TabPage_Reglages.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Reglages.Size = New System.Drawing.Size(374, 252)
        Me.TabPage_Reglages.TabIndex = 0
        Me.TabPage_Reglages.Text = "Réglages"
        '
        'BT_Save_params
        '
        Me.BT_Save_params.Location = New System.Drawing.Point(102, 192)
        Me.BT_Save_params.Name = "BT_Save_params"
        Me.BT_Save_params.Size = New System.Drawing.Size(170, 23)
        Me.BT_Save_params.TabIndex = 2
        Me.BT_Save_params.Text = "Sauvegarder les changements"
        Me.BT_Save_params.UseVisualStyleBackColor = True
        '
        'GroupBox_infos_connexion
        '
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label11)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Port)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label4)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Hote)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label10)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Password)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label9)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Login)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label7)
        Me.GroupBox_infos_connexion.Location = New System.Drawing.Point(3, 98)
        Me.GroupBox_infos_connexion.Name = "GroupBox_infos_connexion"
        Me.GroupBox_infos_connexion.Size = New System.Drawing.Size(368, 93)
        Me.GroupBox_infos_connexion.TabIndex = 1
        Me.GroupBox_infos_connexion.TabStop = False
        Me.GroupBox_infos_connexion.Text = " Informations de connexions"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(270, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 26)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "* non recommandé" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour les PC publics"
        '
        'TB_INI_Port
        '
        Me.TB_INI_Port.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Port.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Port.Location = New System.Drawing.Point(9, 70)
        Me.TB_INI_Port.Name = "TB_INI_Port"
        Me.TB_INI_Port.Size = New System.Drawing.Size(95, 20)
        Me.TB_INI_Port.TabIndex = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Port du serveur :"
        '
        'TB_INI_Hote
        '
        Me.TB_INI_Hote.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Hote.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Hote.Location = New System.Drawing.Point(9, 32)
        Me.TB_INI_Hote.Name = "TB_INI_Hote"
        Me.TB_INI_Hote.Size = New System.Drawing.Size(95, 20)
        Me.TB_INI_Hote.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "IP du serveur :"
        '
        'TB_INI_Password
        '
        Me.TB_INI_Password.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Password.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Password.Location = New System.Drawing.Point(123, 70)
        Me.TB_INI_Password.Name = "TB_INI_Password"
        Me.TB_INI_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_INI_Password.Size = New System.Drawing.Size(141, 20)
        Me.TB_INI_Password.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(120, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(130, 13)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "Mot de passe du serveur :"
        '
        'TB_INI_Login
        '
        Me.TB_INI_Login.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Login.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Login.Location = New System.Drawing.Point(123, 32)
        Me.TB_INI_Login.Name = "TB_INI_Login"
        Me.TB_INI_Login.Size = New System.Drawing.Size(141, 20)
        Me.TB_INI_Login.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(120, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Pseudo :"
        '
        'GroupBox_reglages_dossiers
        '
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.BT_Dossier_downloads_identique)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.BT_Dossier_uploads_identique)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.BT_Parcourir_dossier_reception)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.TB_INI_Dossier_reception)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.Label6)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.BT_Parcourir_dossier_envois)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.TB_INI_Dossier_envoi)
        Me.GroupBox_reglages_dossiers.Controls.Add(Me.Label5)
        Me.GroupBox_reglages_dossiers.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox_reglages_dossiers.Name = "GroupBox_reglages_dossiers"
        Me.GroupBox_reglages_dossiers.Size = New System.Drawing.Size(368, 93)
        Me.GroupBox_reglages_dossiers.TabIndex = 0
        Me.GroupBox_reglages_dossiers.TabStop = False
        Me.GroupBox_reglages_dossiers.Text = " Dossiers de téléchargements des fichiers "
        '
        'BT_Dossier_downloads_identique
        '
        Me.BT_Dossier_downloads_identique.Location = New System.Drawing.Point(342, 66)
        Me.BT_Dossier_downloads_identique.Name = "BT_Dossier_downloads_identique"
        Me.BT_Dossier_downloads_identique.Size = New System.Drawing.Size(20, 23)
        Me.BT_Dossier_downloads_identique.TabIndex = 7
        Me.BT_Dossier_downloads_identique.Text = "i"
        Me.ToolTip1.SetToolTip(Me.BT_Dossier_downloads_identique, "Identique au dossier d'envoi de fichiers")
        Me.BT_Dossier_downloads_identique.UseVisualStyleBackColor = True
        '
        'BT_Dossier_uploads_identique
        '
        Me.BT_Dossier_uploads_identique.Location = New System.Drawing.Point(342, 29)
        Me.BT_Dossier_uploads_identique.Name = "BT_Dossier_uploads_identique"
        Me.BT_Dossier_uploads_identique.Size = New System.Drawing.Size(20, 23)
        Me.BT_Dossier_uploads_identique.TabIndex = 6
        Me.BT_Dossier_uploads_identique.Text = "i"
        Me.ToolTip1.SetToolTip(Me.BT_Dossier_uploads_identique, "Identique au dossier de réception de fichiers")
        Me.BT_Dossier_uploads_identique.UseVisualStyleBackColor = True
        '
        'BT_Parcourir_dossier_reception
        '
        Me.BT_Parcourir_dossier_reception.Location = New System.Drawing.Point(261, 66)
        Me.BT_Parcourir_dossier_reception.Name = "BT_Parcourir_dossier_reception"
        Me.BT_Parcourir_dossier_reception.Size = New System.Drawing.Size(75, 23)
        Me.BT_Parcourir_dossier_reception.TabIndex = 5
        Me.BT_Parcourir_dossier_reception.Text = "Parcourir"
        Me.BT_Parcourir_dossier_reception.UseVisualStyleBackColor = True
        '
        'TB_INI_Dossier_reception
        '
        Me.TB_INI_Dossier_reception.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Dossier_reception.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Dossier_reception.Location = New System.Drawing.Point(9, 68)
        Me.TB_INI_Dossier_reception.Name = "TB_INI_Dossier_reception"
        Me.TB_INI_Dossier_reception.Size = New System.Drawing.Size(246, 20)
        Me.TB_INI_Dossier_reception.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Dossier par défaut pour la réception de fichiers :"
        '
        'BT_Parcourir_dossier_envois
        '
        Me.BT_Parcourir_dossier_envois.Location = New System.Drawing.Point(261, 29)
        Me.BT_Parcourir_dossier_envois.Name = "BT_Parcourir_dossier_envois"
        Me.BT_Parcourir_dossier_envois.Size = New System.Drawing.Size(75, 23)
        Me.BT_Parcourir_dossier_envois.TabIndex = 2
        Me.BT_Parcourir_dossier_envois.Text = "Parcourir"
        Me.BT_Parcourir_dossier_envois.UseVisualStyleBackColor = True
        '
        'TB_INI_Dossier_envoi
        '
        Me.TB_INI_Dossier_envoi.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Dossier_envoi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Dossier_envoi.Location = New System.Drawing.Point(9, 31)
        Me.TB_INI_Dossier_envoi.Name = "TB_INI_Dossier_envoi"
        Me.TB_INI_Dossier_envoi.Size = New System.Drawing.Size(246, 20)
        Me.TB_INI_Dossier_envoi.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Dossier par défaut pour les envois de fichiers :"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage_Reglages)
        Me.TabControl2.Location = New System.Drawing.Point(1, 102)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(382, 278)
        Me.TabControl2.TabIndex = 5
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(374, 252)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Chat"
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.BT_MAJ_Liste_clients)
        Me.TabPage4.Controls.Add(Me.LV_Clients)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(374, 252)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "Liste des clients connectés"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(275, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "* Les clients ne peuvent être gérés que depuis le serveur"
        '
        'BT_MAJ_Liste_clients
        '
        Me.BT_MAJ_Liste_clients.Location = New System.Drawing.Point(296, 223)
        Me.BT_MAJ_Liste_clients.Name = "BT_MAJ_Liste_clients"
        Me.BT_MAJ_Liste_clients.Size = New System.Drawing.Size(75, 23)
        Me.BT_MAJ_Liste_clients.TabIndex = 6
        Me.BT_MAJ_Liste_clients.Text = "Mettre à jour"
        Me.BT_MAJ_Liste_clients.UseVisualStyleBackColor = True
        '
        'LV_Clients
        '
        Me.LV_Clients.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LV_Clients.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LV_Clients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.LV_Clients.FullRowSelect = True
        Me.LV_Clients.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LV_Clients.Location = New System.Drawing.Point(3, 3)
        Me.LV_Clients.Name = "LV_Clients"
        Me.LV_Clients.Size = New System.Drawing.Size(369, 214)
        Me.LV_Clients.TabIndex = 5
        Me.LV_Clients.UseCompatibleStateImageBehavior = False
        Me.LV_Clients.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Utilisateurs"
        Me.ColumnHeader3.Width = 365
        '
        'FBD_Envoi
        '
        Me.FBD_Envoi.Description = "Veuillez sélectionnez le dossier par défaut pour les fichiers à envoyer"
        '
        'FBD_Reception
        '
        Me.FBD_Reception.Description = "Veuillez sélectionnez le dossier par défaut pour les fichiers reçus"
        '
        'OFD_Choix_envoi_fichier
        '
        Me.OFD_Choix_envoi_fichier.Title = "Sélection du fichier à envoyer"
        '
        'PB_Logo
        '
        Me.PB_Logo.Image = My.Resources.Resources.logo_client
        Me.PB_Logo.Location = New System.Drawing.Point(0, 0)
        Me.PB_Logo.Name = "PB_Logo"
        Me.PB_Logo.Size = New System.Drawing.Size(382, 100)
        Me.PB_Logo.TabIndex = 0
        Me.PB_Logo.TabStop = False
        '
        'PB_About
        '
        Me.PB_About.BackColor = System.Drawing.Color.Black
        Me.PB_About.BackgroundImage = My.Resources.Resources.Help2
        Me.PB_About.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_About.Location = New System.Drawing.Point(348, 10)
        Me.PB_About.Name = "PB_About"
        Me.PB_About.Size = New System.Drawing.Size(23, 23)
        Me.PB_About.TabIndex = 14
        Me.PB_About.TabStop = False
        '
        'Client
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(382, 542)
        Me.Controls.Add(Me.PB_About)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox_Connexion)
        Me.Controls.Add(Me.PB_Logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Client"
        Me.Text = "LorsaVex Chat v2.0 - Client"
        Me.GroupBox_Connexion.ResumeLayout(False)
        Me.GroupBox_Connexion.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabPage_Reglages.ResumeLayout(False)
        Me.GroupBox_infos_connexion.ResumeLayout(False)
        Me.GroupBox_infos_connexion.PerformLayout()
        Me.GroupBox_reglages_dossiers.ResumeLayout(False)
        Me.GroupBox_reglages_dossiers.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PB_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_Connexion As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Connect As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_IP As System.Windows.Forms.TextBox
    Friend WithEvents TB_Port As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents LBX_Logs As System.Windows.Forms.ListBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSSLB_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TB_Chat_msg As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSLB_dl_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSPBR_up_progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TB_Mdp As System.Windows.Forms.TextBox
    Friend WithEvents TB_Pseudo As System.Windows.Forms.TextBox
    Friend WithEvents TabPage_Reglages As System.Windows.Forms.TabPage
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox_reglages_dossiers As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Parcourir_dossier_envois As System.Windows.Forms.Button
    Friend WithEvents TB_INI_Dossier_envoi As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BT_Parcourir_dossier_reception As System.Windows.Forms.Button
    Friend WithEvents TB_INI_Dossier_reception As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BT_Dossier_downloads_identique As System.Windows.Forms.Button
    Friend WithEvents BT_Dossier_uploads_identique As System.Windows.Forms.Button
    Friend WithEvents FBD_Envoi As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FBD_Reception As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents GroupBox_infos_connexion As System.Windows.Forms.GroupBox
    Friend WithEvents TB_INI_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_INI_Login As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LV_Clients As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents BT_MAJ_Liste_clients As System.Windows.Forms.Button
    Friend WithEvents BT_Save_params As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TB_INI_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TB_INI_Hote As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CBOX_Souvenir_identifiants As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TB_Message As System.Windows.Forms.TextBox
    Friend WithEvents BT_Envoi As System.Windows.Forms.Button
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents BT_envoi_fichier As System.Windows.Forms.Button
    Friend WithEvents LinkLB_plus_infos_envoi As System.Windows.Forms.LinkLabel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents BT_Parcourir_envoi As System.Windows.Forms.Button
    Friend WithEvents TB_Fichier_a_envoyer As System.Windows.Forms.TextBox
    Friend WithEvents OFD_Choix_envoi_fichier As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TSSLB_up_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSPBR_dl_progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TSSLB_dl_mask As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PB_About As System.Windows.Forms.PictureBox

End Class

Partial Class Serveur
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Serveur))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSSLB_IPv4_serveur = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLB_Listen_Port = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSPBR_up_progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TSSLB_up_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLB_dl_mask = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSPBR_dl_progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.TSSLB_dl_status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LV_Clients_light = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CMS_gestion_clients = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeconnecterCeClientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TB_Port = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BT_Start = New System.Windows.Forms.Button()
        Me.LBX_Logs = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CBOX_Souvenir_identifiants = New System.Windows.Forms.CheckBox()
        Me.TB_Mdp = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CBOX_Envoi_broadcast = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TB_Message = New System.Windows.Forms.TextBox()
        Me.LB_msg_envoyer_a = New System.Windows.Forms.Label()
        Me.BT_Envoi = New System.Windows.Forms.Button()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.LB_fichier_envoyer_a = New System.Windows.Forms.Label()
        Me.BT_envoi_fichier = New System.Windows.Forms.Button()
        Me.LinkLB_plus_infos_envoi = New System.Windows.Forms.LinkLabel()
        Me.TB_Fichier_a_envoyer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BT_Parcourir_envoi = New System.Windows.Forms.Button()
        Me.TB_Chat_msg = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LV_Clients = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.BT_Save_params = New System.Windows.Forms.Button()
        Me.GroupBox_infos_connexion = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TB_INI_Port = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_INI_Password = New System.Windows.Forms.TextBox()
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
        Me.FBD_Envoi = New System.Windows.Forms.FolderBrowserDialog()
        Me.FBD_Reception = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD_Choix_envoi_fichier = New System.Windows.Forms.OpenFileDialog()
        Me.Timer_MAJ_liste_clients = New System.Windows.Forms.Timer(Me.components)
        Me.PB_About = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.StatusStrip1.SuspendLayout()
        Me.CMS_gestion_clients.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox_infos_connexion.SuspendLayout()
        Me.GroupBox_reglages_dossiers.SuspendLayout()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSSLB_IPv4_serveur, Me.TSSLB_Listen_Port, Me.ToolStripStatusLabel1, Me.TSPBR_up_progress, Me.TSSLB_up_status, Me.TSSLB_dl_mask, Me.TSPBR_dl_progress, Me.TSSLB_dl_status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 500)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(504, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSSSLB_IPv4_serveur
        '
        Me.TSSSLB_IPv4_serveur.Name = "TSSSLB_IPv4_serveur"
        Me.TSSSLB_IPv4_serveur.Size = New System.Drawing.Size(208, 17)
        Me.TSSSLB_IPv4_serveur.Text = "IP(s)v4 / Port du serveur : Chargement"
        '
        'TSSLB_Listen_Port
        '
        Me.TSSLB_Listen_Port.Margin = New System.Windows.Forms.Padding(-3, 3, 0, 2)
        Me.TSSLB_Listen_Port.Name = "TSSLB_Listen_Port"
        Me.TSSLB_Listen_Port.Size = New System.Drawing.Size(39, 17)
        Me.TSSLB_Listen_Port.Text = "-Port-"
        Me.TSSLB_Listen_Port.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(207, 17)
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
        Me.TSSLB_up_status.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.TSSLB_dl_status.Enabled = False
        Me.TSSLB_dl_status.Image = My.Resources.Resources.download
        Me.TSSLB_dl_status.Name = "TSSLB_dl_status"
        Me.TSSLB_dl_status.Size = New System.Drawing.Size(16, 17)
        Me.TSSLB_dl_status.ToolTipText = "test"
        '
        'LV_Clients_light
        '
        Me.LV_Clients_light.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LV_Clients_light.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LV_Clients_light.ContextMenuStrip = Me.CMS_gestion_clients
        Me.LV_Clients_light.FullRowSelect = True
        Me.LV_Clients_light.Location = New System.Drawing.Point(6, 17)
        Me.LV_Clients_light.MultiSelect = False
        Me.LV_Clients_light.Name = "LV_Clients_light"
        Me.LV_Clients_light.Size = New System.Drawing.Size(170, 212)
        Me.LV_Clients_light.TabIndex = 3
        Me.LV_Clients_light.UseCompatibleStateImageBehavior = False
        Me.LV_Clients_light.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Nom"
        Me.ColumnHeader1.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "IP"
        Me.ColumnHeader2.Width = 80
        '
        'CMS_gestion_clients
        '
        Me.CMS_gestion_clients.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeconnecterCeClientToolStripMenuItem})
        Me.CMS_gestion_clients.Name = "CMS_gestion_clients"
        Me.CMS_gestion_clients.Size = New System.Drawing.Size(293, 26)
        '
        'DeconnecterCeClientToolStripMenuItem
        '
        Me.DeconnecterCeClientToolStripMenuItem.Image = My.Resources.Resources.check_no
        Me.DeconnecterCeClientToolStripMenuItem.Name = "DeconnecterCeClientToolStripMenuItem"
        Me.DeconnecterCeClientToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.DeconnecterCeClientToolStripMenuItem.Text = "Déconnecter le ou les clients sélectionnés"
        '
        'TB_Port
        '
        Me.TB_Port.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Port.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Port.Location = New System.Drawing.Point(39, 17)
        Me.TB_Port.Name = "TB_Port"
        Me.TB_Port.Size = New System.Drawing.Size(45, 20)
        Me.TB_Port.TabIndex = 0
        Me.TB_Port.Text = "8282"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Port"
        '
        'BT_Start
        '
        Me.BT_Start.Location = New System.Drawing.Point(380, 15)
        Me.BT_Start.Name = "BT_Start"
        Me.BT_Start.Size = New System.Drawing.Size(117, 23)
        Me.BT_Start.TabIndex = 2
        Me.BT_Start.Text = "Démarrer le serveur"
        Me.BT_Start.UseVisualStyleBackColor = True
        '
        'LBX_Logs
        '
        Me.LBX_Logs.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LBX_Logs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBX_Logs.FormattingEnabled = True
        Me.LBX_Logs.Location = New System.Drawing.Point(6, 43)
        Me.LBX_Logs.Name = "LBX_Logs"
        Me.LBX_Logs.Size = New System.Drawing.Size(491, 54)
        Me.LBX_Logs.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CBOX_Souvenir_identifiants)
        Me.GroupBox1.Controls.Add(Me.TB_Mdp)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.LBX_Logs)
        Me.GroupBox1.Controls.Add(Me.BT_Start)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TB_Port)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 395)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(501, 102)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options et Logs du serveur"
        '
        'CBOX_Souvenir_identifiants
        '
        Me.CBOX_Souvenir_identifiants.AutoSize = True
        Me.CBOX_Souvenir_identifiants.Location = New System.Drawing.Point(359, 20)
        Me.CBOX_Souvenir_identifiants.Name = "CBOX_Souvenir_identifiants"
        Me.CBOX_Souvenir_identifiants.Size = New System.Drawing.Size(15, 14)
        Me.CBOX_Souvenir_identifiants.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CBOX_Souvenir_identifiants, "Enregistrer ces informations dans le fichier de configuration ?" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note : Ces para" & _
                "mètres seront sauvegardés lorsque vous tenterez de démarrer le serveur")
        Me.CBOX_Souvenir_identifiants.UseVisualStyleBackColor = True
        '
        'TB_Mdp
        '
        Me.TB_Mdp.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Mdp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Mdp.Location = New System.Drawing.Point(216, 17)
        Me.TB_Mdp.Name = "TB_Mdp"
        Me.TB_Mdp.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_Mdp.Size = New System.Drawing.Size(137, 20)
        Me.TB_Mdp.TabIndex = 8
        Me.TB_Mdp.Text = "mdp_test"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(90, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Mot de passe (facultatif)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CBOX_Envoi_broadcast)
        Me.GroupBox2.Controls.Add(Me.LV_Clients_light)
        Me.GroupBox2.Location = New System.Drawing.Point(311, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(182, 255)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Clients"
        '
        'CBOX_Envoi_broadcast
        '
        Me.CBOX_Envoi_broadcast.AutoSize = True
        Me.CBOX_Envoi_broadcast.Checked = True
        Me.CBOX_Envoi_broadcast.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CBOX_Envoi_broadcast.Location = New System.Drawing.Point(6, 235)
        Me.CBOX_Envoi_broadcast.Name = "CBOX_Envoi_broadcast"
        Me.CBOX_Envoi_broadcast.Size = New System.Drawing.Size(141, 17)
        Me.CBOX_Envoi_broadcast.TabIndex = 4
        Me.CBOX_Envoi_broadcast.Text = "Envoyer à tout le monde"
        Me.CBOX_Envoi_broadcast.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TabControl2)
        Me.GroupBox3.Controls.Add(Me.TB_Chat_msg)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(305, 255)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Chat"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Location = New System.Drawing.Point(3, 148)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(299, 104)
        Me.TabControl2.TabIndex = 7
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.TB_Message)
        Me.TabPage4.Controls.Add(Me.LB_msg_envoyer_a)
        Me.TabPage4.Controls.Add(Me.BT_Envoi)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(291, 78)
        Me.TabPage4.TabIndex = 0
        Me.TabPage4.Text = "Message"
        '
        'TB_Message
        '
        Me.TB_Message.AcceptsReturn = True
        Me.TB_Message.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_Message.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_Message.Enabled = False
        Me.TB_Message.Location = New System.Drawing.Point(3, 3)
        Me.TB_Message.Multiline = True
        Me.TB_Message.Name = "TB_Message"
        Me.TB_Message.Size = New System.Drawing.Size(taille_header, 56)
        Me.TB_Message.TabIndex = 2
        '
        'LB_msg_envoyer_a
        '
        Me.LB_msg_envoyer_a.AutoSize = True
        Me.LB_msg_envoyer_a.Image = My.Resources.Resources._public
        Me.LB_msg_envoyer_a.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_msg_envoyer_a.Location = New System.Drawing.Point(3, 62)
        Me.LB_msg_envoyer_a.Name = "LB_msg_envoyer_a"
        Me.LB_msg_envoyer_a.Size = New System.Drawing.Size(217, 13)
        Me.LB_msg_envoyer_a.TabIndex = 6
        Me.LB_msg_envoyer_a.Text = "     Ce message sera envoyé à tout le monde"
        '
        'BT_Envoi
        '
        Me.BT_Envoi.Enabled = False
        Me.BT_Envoi.Location = New System.Drawing.Point(232, 3)
        Me.BT_Envoi.Name = "BT_Envoi"
        Me.BT_Envoi.Size = New System.Drawing.Size(56, 56)
        Me.BT_Envoi.TabIndex = 3
        Me.BT_Envoi.Text = "Envoyer"
        Me.BT_Envoi.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage5.Controls.Add(Me.LB_fichier_envoyer_a)
        Me.TabPage5.Controls.Add(Me.BT_envoi_fichier)
        Me.TabPage5.Controls.Add(Me.LinkLB_plus_infos_envoi)
        Me.TabPage5.Controls.Add(Me.TB_Fichier_a_envoyer)
        Me.TabPage5.Controls.Add(Me.Label4)
        Me.TabPage5.Controls.Add(Me.BT_Parcourir_envoi)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(291, 78)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "Fichier"
        '
        'LB_fichier_envoyer_a
        '
        Me.LB_fichier_envoyer_a.AutoSize = True
        Me.LB_fichier_envoyer_a.Image = My.Resources.Resources._public
        Me.LB_fichier_envoyer_a.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LB_fichier_envoyer_a.Location = New System.Drawing.Point(3, 61)
        Me.LB_fichier_envoyer_a.Name = "LB_fichier_envoyer_a"
        Me.LB_fichier_envoyer_a.Size = New System.Drawing.Size(203, 13)
        Me.LB_fichier_envoyer_a.TabIndex = 9
        Me.LB_fichier_envoyer_a.Text = "     Ce fichier sera envoyé à tout le monde"
        '
        'BT_envoi_fichier
        '
        Me.BT_envoi_fichier.Enabled = False
        Me.BT_envoi_fichier.Image = My.Resources.Resources.envoyer
        Me.BT_envoi_fichier.Location = New System.Drawing.Point(260, 4)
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
        Me.TB_Fichier_a_envoyer.Size = New System.Drawing.Size(217, 20)
        Me.TB_Fichier_a_envoyer.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Image = My.Resources.Resources.attention
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(6, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(282, 26)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "      Il est impossible d'envoyer des messages au(x) client(s)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "      concernés" & _
            " pendant un transfert de fichiers !"
        '
        'BT_Parcourir_envoi
        '
        Me.BT_Parcourir_envoi.Enabled = False
        Me.BT_Parcourir_envoi.Image = My.Resources.Resources.explorer
        Me.BT_Parcourir_envoi.Location = New System.Drawing.Point(229, 4)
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
        Me.TB_Chat_msg.Location = New System.Drawing.Point(3, 17)
        Me.TB_Chat_msg.Multiline = True
        Me.TB_Chat_msg.Name = "TB_Chat_msg"
        Me.TB_Chat_msg.ReadOnly = True
        Me.TB_Chat_msg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Chat_msg.Size = New System.Drawing.Size(299, 125)
        Me.TB_Chat_msg.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(1, 102)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(503, 287)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(495, 261)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Chat"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.LV_Clients)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(495, 261)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Liste des clients connectés"
        '
        'LV_Clients
        '
        Me.LV_Clients.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.LV_Clients.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LV_Clients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.LV_Clients.ContextMenuStrip = Me.CMS_gestion_clients
        Me.LV_Clients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_Clients.FullRowSelect = True
        Me.LV_Clients.Location = New System.Drawing.Point(3, 3)
        Me.LV_Clients.Name = "LV_Clients"
        Me.LV_Clients.Size = New System.Drawing.Size(489, 255)
        Me.LV_Clients.TabIndex = 4
        Me.LV_Clients.UseCompatibleStateImageBehavior = False
        Me.LV_Clients.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Login"
        Me.ColumnHeader3.Width = 157
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "IP"
        Me.ColumnHeader4.Width = 95
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Nom d'ordinateur"
        Me.ColumnHeader5.Width = 95
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "OS"
        Me.ColumnHeader6.Width = 90
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Pays"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Archit."
        Me.ColumnHeader8.Width = 45
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.BT_Save_params)
        Me.TabPage3.Controls.Add(Me.GroupBox_infos_connexion)
        Me.TabPage3.Controls.Add(Me.GroupBox_reglages_dossiers)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(495, 261)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Réglages"
        '
        'BT_Save_params
        '
        Me.BT_Save_params.Location = New System.Drawing.Point(149, 217)
        Me.BT_Save_params.Name = "BT_Save_params"
        Me.BT_Save_params.Size = New System.Drawing.Size(170, 23)
        Me.BT_Save_params.TabIndex = 5
        Me.BT_Save_params.Text = "Sauvegarder les changements"
        Me.BT_Save_params.UseVisualStyleBackColor = True
        '
        'GroupBox_infos_connexion
        '
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label11)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Port)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label10)
        Me.GroupBox_infos_connexion.Controls.Add(Me.TB_INI_Password)
        Me.GroupBox_infos_connexion.Controls.Add(Me.Label7)
        Me.GroupBox_infos_connexion.Location = New System.Drawing.Point(3, 130)
        Me.GroupBox_infos_connexion.Name = "GroupBox_infos_connexion"
        Me.GroupBox_infos_connexion.Size = New System.Drawing.Size(489, 81)
        Me.GroupBox_infos_connexion.TabIndex = 4
        Me.GroupBox_infos_connexion.TabStop = False
        Me.GroupBox_infos_connexion.Text = " Informations de connexions"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(270, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(97, 26)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "* non recommandé" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pour les PC publics"
        '
        'TB_INI_Port
        '
        Me.TB_INI_Port.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Port.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Port.Location = New System.Drawing.Point(9, 41)
        Me.TB_INI_Port.Name = "TB_INI_Port"
        Me.TB_INI_Port.Size = New System.Drawing.Size(95, 20)
        Me.TB_INI_Port.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Port du serveur :"
        '
        'TB_INI_Password
        '
        Me.TB_INI_Password.BackColor = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.TB_INI_Password.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_INI_Password.Location = New System.Drawing.Point(123, 41)
        Me.TB_INI_Password.Name = "TB_INI_Password"
        Me.TB_INI_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_INI_Password.Size = New System.Drawing.Size(141, 20)
        Me.TB_INI_Password.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(120, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(130, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Mot de passe du serveur :"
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
        Me.GroupBox_reglages_dossiers.Size = New System.Drawing.Size(489, 121)
        Me.GroupBox_reglages_dossiers.TabIndex = 3
        Me.GroupBox_reglages_dossiers.TabStop = False
        Me.GroupBox_reglages_dossiers.Text = " Dossiers de téléchargements des fichiers "
        '
        'BT_Dossier_downloads_identique
        '
        Me.BT_Dossier_downloads_identique.Location = New System.Drawing.Point(342, 83)
        Me.BT_Dossier_downloads_identique.Name = "BT_Dossier_downloads_identique"
        Me.BT_Dossier_downloads_identique.Size = New System.Drawing.Size(20, 23)
        Me.BT_Dossier_downloads_identique.TabIndex = 7
        Me.BT_Dossier_downloads_identique.Text = "i"
        Me.ToolTip1.SetToolTip(Me.BT_Dossier_downloads_identique, "Identique au dossier d'envoi de fichiers")
        Me.BT_Dossier_downloads_identique.UseVisualStyleBackColor = True
        '
        'BT_Dossier_uploads_identique
        '
        Me.BT_Dossier_uploads_identique.Location = New System.Drawing.Point(342, 37)
        Me.BT_Dossier_uploads_identique.Name = "BT_Dossier_uploads_identique"
        Me.BT_Dossier_uploads_identique.Size = New System.Drawing.Size(20, 23)
        Me.BT_Dossier_uploads_identique.TabIndex = 6
        Me.BT_Dossier_uploads_identique.Text = "i"
        Me.ToolTip1.SetToolTip(Me.BT_Dossier_uploads_identique, "Identique au dossier de réception de fichiers")
        Me.BT_Dossier_uploads_identique.UseVisualStyleBackColor = True
        '
        'BT_Parcourir_dossier_reception
        '
        Me.BT_Parcourir_dossier_reception.Location = New System.Drawing.Point(261, 83)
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
        Me.TB_INI_Dossier_reception.Location = New System.Drawing.Point(9, 85)
        Me.TB_INI_Dossier_reception.Name = "TB_INI_Dossier_reception"
        Me.TB_INI_Dossier_reception.Size = New System.Drawing.Size(246, 20)
        Me.TB_INI_Dossier_reception.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Dossier par défaut pour la réception de fichiers :"
        '
        'BT_Parcourir_dossier_envois
        '
        Me.BT_Parcourir_dossier_envois.Location = New System.Drawing.Point(261, 37)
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
        Me.TB_INI_Dossier_envoi.Location = New System.Drawing.Point(9, 39)
        Me.TB_INI_Dossier_envoi.Name = "TB_INI_Dossier_envoi"
        Me.TB_INI_Dossier_envoi.Size = New System.Drawing.Size(246, 20)
        Me.TB_INI_Dossier_envoi.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Dossier par défaut pour les envois de fichiers :"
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
        'Timer_MAJ_liste_clients
        '
        Me.Timer_MAJ_liste_clients.Interval = 120000
        '
        'PB_About
        '
        Me.PB_About.BackColor = System.Drawing.Color.Black
        Me.PB_About.BackgroundImage = My.Resources.Resources.Help2
        Me.PB_About.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_About.Location = New System.Drawing.Point(471, 10)
        Me.PB_About.Name = "PB_About"
        Me.PB_About.Size = New System.Drawing.Size(23, 23)
        Me.PB_About.TabIndex = 13
        Me.PB_About.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.logo_serveur
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(504, 100)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Serveur
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(504, 522)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PB_About)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Serveur"
        Me.Text = "LorsaVex Chat v2.0 - Serveur"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.CMS_gestion_clients.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox_infos_connexion.ResumeLayout(False)
        Me.GroupBox_infos_connexion.PerformLayout()
        Me.GroupBox_reglages_dossiers.ResumeLayout(False)
        Me.GroupBox_reglages_dossiers.PerformLayout()
        CType(Me.PB_About, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

' Declares the controls and the shared state of a Windows Forms window that runs a socket server.
' The state includes a listening Socket with its accept thread, arrays of receive and send
' threads, and a matching array of per-send status codes. It also holds counters of file sends in
' progress and finished, notification windows, and default and loaded INI settings. Two lock
' objects are kept for guarding shared data across threads. The constructor only runs
' InitializeComponent, and Dispose releases the component container before handing off to the base
' form's own disposal.
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.IO.File
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means that assigning a control to any of these fields attaches the event handlers
    ''' declared for it with Handles, and assigning Nothing detaches them. Until InitializeComponent
    ''' assigns them, every one of these fields is Nothing.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSSLB_Listen_Port As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LV_Clients_light As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TB_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BT_Start As System.Windows.Forms.Button
    Friend WithEvents LBX_Logs As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Envoi As System.Windows.Forms.Button
    Friend WithEvents TB_Message As System.Windows.Forms.TextBox
    Friend WithEvents TB_Chat_msg As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LV_Clients As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents TB_Mdp As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CMS_gestion_clients As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeconnecterCeClientToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents CBOX_Envoi_broadcast As System.Windows.Forms.CheckBox
    Friend WithEvents LB_msg_envoyer_a As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSLB_up_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents BT_Save_params As System.Windows.Forms.Button
    Friend WithEvents GroupBox_infos_connexion As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TB_INI_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_reglages_dossiers As System.Windows.Forms.GroupBox
    Friend WithEvents BT_Dossier_downloads_identique As System.Windows.Forms.Button
    Friend WithEvents BT_Dossier_uploads_identique As System.Windows.Forms.Button
    Friend WithEvents BT_Parcourir_dossier_reception As System.Windows.Forms.Button
    Friend WithEvents TB_INI_Dossier_reception As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BT_Parcourir_dossier_envois As System.Windows.Forms.Button
    Friend WithEvents TB_INI_Dossier_envoi As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TB_INI_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents FBD_Envoi As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FBD_Reception As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CBOX_Souvenir_identifiants As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BT_Parcourir_envoi As System.Windows.Forms.Button
    Friend WithEvents TB_Fichier_a_envoyer As System.Windows.Forms.TextBox
    Friend WithEvents LinkLB_plus_infos_envoi As System.Windows.Forms.LinkLabel
    Friend WithEvents OFD_Choix_envoi_fichier As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BT_envoi_fichier As System.Windows.Forms.Button
    Friend WithEvents LB_fichier_envoyer_a As System.Windows.Forms.Label
    Friend WithEvents TSSLB_dl_status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSPBR_dl_progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents TSSLB_dl_mask As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSPBR_up_progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents Timer_MAJ_liste_clients As System.Windows.Forms.Timer
    Friend WithEvents TSSSLB_IPv4_serveur As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PB_About As System.Windows.Forms.PictureBox

    ''debug
    Private Const debug As Boolean = False

    ''taille de la première trame envoyée par le script client
    Private Const taille_header As Integer = 223


    ''Fenêtres de notifications
    Private notif_form(0) As Form_Notif        ''liste des fenêtres
    ''' <summary>
    ''' Declared without an As clause, so the field is typed Object and holds a boxed Integer 0, and
    ''' any arithmetic on it is resolved at run time.
    ''' </summary>
    Private notif_compteur = 0                 ''variable de compteur

    ''variables
    Private arret_lancer As Boolean = False      ''le serveur est-il lancer
    Private fermeture_lancee As Boolean = False       ''le serveur est-il en cours de fermeture
    Private mdp As String       ''le mot de passe a envoyer sera stocker ici

    ''variables globales
    Private port As String = "8282"             ''le port d'écoute du serveur
    ''' <summary>
    ''' Only one listening socket is referenced at a time, so assigning a new Socket here drops the
    ''' reference to the previous one without closing it.
    ''' </summary>
    Private MonSocketServeur As Socket          ''le socket d'écoute PRINCIPAL
    Private thread_accept As Thread             ''le thread de connexion
    ''' <summary>
    ''' New Thread(0) {} builds a one-element array whose single slot, index 0, holds Nothing.
    ''' Growing it needs ReDim Preserve, which keeps the threads already stored.
    ''' </summary>
    Private thread_recept() As Thread = New Threading.Thread(0) {}          ''la liste des thread de réception
    ''' <summary>
    ''' Built the same way as thread_recept, starting with a single Nothing slot at index 0.
    ''' </summary>
    Private thread_envois() As Thread = New Threading.Thread(0) {}          ''la liste des thread d'envois
    ''' <summary>
    ''' Like the thread arrays it starts with one slot at index 0. The Integer default 0 in that
    ''' slot matches the not-sent code listed in the comment.
    ''' </summary>
    Private envoi_en_cours(0) As Integer         ''0 = non envoyer, 1 = en cour d'envois, 2 = envoyer avec succes
    ''' <summary>
    ''' Both counters start at 0 and are plain Integers, so any update from several threads at once
    ''' would have to go through one of the lock objects below to stay consistent.
    ''' </summary>
    Private nbr_envois_fichiers_en_cours As Integer = 0
    Private nbr_envois_fichiers_terminer As Integer = 0

    ''INI UI
    Private ini_path_fichier_config As String = My.Application.Info.DirectoryPath & "\config_serveur.ini"
    ''' <summary>
    ''' Built by string concatenation under the user's Documents folder. For example, a Documents
    ''' path of C:\Docs gives C:\Docs followed by the fixed subfolder text.
    ''' </summary>
    Private ini_uploads_path_default As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\LorsaVex Chat\fichiers à envoyer"
    Private ini_downloads_path_default As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments + "\LorsaVex Chat\fichiers reçus"
    ''' <summary>
    ''' These loaded values start as empty strings and stay separate from the two defaults above, so
    ''' the defaults remain available after loading.
    ''' </summary>
    Private ini_uploads_path As String = ""
    Private ini_downloads_path As String = ""
    Private ini_host As String = ""
    Private ini_port As String = ""
    Private ini_login As String = ""
    Private ini_password As String = ""

    ''variables lock
    Private VariableLock_desactiver_ui_envoi_fichier As New Object    ''lock pour
    Private VariableLock As New Object      ''Lock pour accéder a la liste des envois


    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until it is dimensioned. Indexing it or
    ''' reading its Length before then throws a NullReferenceException.
    ''' </summary>
    Private liste_envoi_bis() As envoi
    ''' <summary>
    ''' Starts at 0 alongside the still-undimensioned liste_envoi_bis.
    ''' </summary>
    Private liste_envoi_bis_cptr As Integer = 0


    ''' <summary>
    ''' InitializeComponent must run before any control field is used, because it is what assigns
    ''' the WithEvents fields and wires their handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure MyBase.Dispose runs even if disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization and the managed container
            ' is left alone. components can also be Nothing when no container-owned component was
            ' ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

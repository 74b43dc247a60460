Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.IO.File
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Environment
Imports System.Text.RegularExpressions

Public Class Client

    Const debug As Boolean = False
    Const taille_header As Integer = 223
    Dim deconnexion_lancee As Boolean = False
    Dim Pseudo As String
    Dim mdp As String
    Dim port As String
    Dim hote As String
    Dim detection_hote As String
    Dim MonSocketClient As Socket
    Dim Thread_connexion As New Thread(AddressOf BackgroundThread_connexion)
    Dim Thread_deconnexion As New Thread(AddressOf BackgroundThread_deconnexion)
    Dim Thread_reception As Thread
    Dim Thread_envoi As Thread
    Dim envoi_en_cours As Integer = 0
    Dim ini_path_fichier_config As String = My.Application.Info.DirectoryPath & "\config_client.ini"
    Dim ini_uploads_path_default As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\LorsaVex Chat\fichiers à envoyer"
    Dim ini_downloads_path_default As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\LorsaVex Chat\fichiers reçus"
    Dim ini_uploads_path As String = ""
    Dim ini_downloads_path As String = ""
    Dim ini_host As String = ""
    Dim ini_port As String = ""
    Dim ini_login As String = ""
    Dim ini_password As String = ""

    'LES PRINCIPALES FUNCTIONS RELATIVES AU FICHIERS INI

    Private Function ini_lire(ByVal path As String, ByVal nom_cle As String) As String
        'Fonction permettant de lire une valeur dans un fichier .ini
        If File.Exists(path) Then 'On s'assure au préalable qu'il existe !
            Dim lignes As IEnumerable(Of String) = System.IO.File.ReadLines(path)
            For Each ligne As String In lignes
                If ligne.Contains("=") Then 'Si contient "=", c'est qu'il s'agit d'une ligne contenant clé=valeur ...
                    If ligne.Split("=")(0) = nom_cle Then 'Si la clé correspond, alors on retourne la valeur
                        Return ligne.Split("=")(1)
                    Else
                        'Sinon on continue la boucle (avec le ligne suivante)
                    End If
                End If
                'On ne fait rien (= ligne suivante) si aucune valeur n'est trouvée.
            Next
        Else
            'Erreur : Fichier inexistant
        End If
        Return ""
    End Function

    Private Sub charger_ini()
        If System.IO.File.Exists(ini_path_fichier_config) Then
            'Le fichier ini existe ! ==> On récupère les données
            ini_uploads_path = ini_lire(ini_path_fichier_config, "uploads_path")
            ini_downloads_path = ini_lire(ini_path_fichier_config, "downloads_path")
            ini_host = ini_lire(ini_path_fichier_config, "host")
            ini_port = ini_lire(ini_path_fichier_config, "port")
            ini_login = ini_lire(ini_path_fichier_config, "login")
            ini_password = ini_lire(ini_path_fichier_config, "password")
        Else
            'Fichier ini inexistant. A priori, c'est la première utilisation d'LorsaVex Chat sur ce poste, besoin de créer le fichier de configuration !
            Dim reponse_choix_choix_dossiers As MsgBoxResult = MsgBox("Vu qu'il s'agit de votre première utilisation d'LorsaVex Chat, vous devez définir un dossier pour l'envoi et la réception de fichiers :" & vbCrLf & " - Si vous souhaitez utilisez des dossiers personnalisés pour ces transferts de fichiers, veuillez cliquez sur Oui." & vbCrLf & " - Sinon, cliquez sur Non pour utiliser les dossiers par défauts suivants :" & vbCrLf & "   a) Envoi de fichiers : " & vbCrLf & ini_uploads_path_default & vbCrLf & "   b) Réception de fichiers : " & vbCrLf & ini_downloads_path_default, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Première utilisation d'LorsaVex Chat")
            If reponse_choix_choix_dossiers = MsgBoxResult.Yes Then
                'Création de son propre dossier pour l'envoi de fichiers et le (e)transfer de fichiers.
                Dim dossier_envoi_choisi As Boolean = False
                Dim dossier_reception_choisi As Boolean = False
                While dossier_envoi_choisi = False
                    'Sélection du dossier pour l'envoi de fichiers :
                    dossier_envoi_choisi = selection_dossier("envoi")
                    If dossier_envoi_choisi = False Then
                        Dim reponse_dossier_envoi_defaut As MsgBoxResult = MsgBox("Souhaitez-vous utiliser le dossier par défaut pour les envois de fichiers : " & vbCrLf & ini_uploads_path_default, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If reponse_dossier_envoi_defaut = MsgBoxResult.Yes Then
                            'Dossier par défaut
                            creation_dossiers_default("envoi")
                            FBD_Envoi.SelectedPath = ini_uploads_path_default
                            TB_INI_Dossier_envoi.Text = ini_uploads_path_default
                            dossier_envoi_choisi = True
                        Else
                            'On remonte dans la boucle pour que le client choisisse son dossier d'envoi
                        End If
                    Else
                        TB_INI_Dossier_envoi.Text = FBD_Envoi.SelectedPath
                    End If
                End While
                While dossier_reception_choisi = False
                    'Sélection du dossier pour la réception de fichiers :
                    dossier_reception_choisi = selection_dossier("reception")
                    If dossier_reception_choisi = False Then
                        Dim reponse_dossier_reception_defaut As MsgBoxResult = MsgBox("Souhaitez-vous utiliser le dossier par défaut pour les téléchargements de fichiers  : " & vbCrLf & ini_downloads_path_default, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If reponse_dossier_reception_defaut = MsgBoxResult.Yes Then
                            'Dossier par défaut
                            creation_dossiers_default("reception")
                            FBD_Reception.SelectedPath = ini_downloads_path_default
                            TB_INI_Dossier_reception.Text = ini_downloads_path_default
                            dossier_reception_choisi = True
                        Else
                            'On remonte dans la boucle pour que le client choisisse son dossier de réception
                        End If
                    Else
                        TB_INI_Dossier_reception.Text = FBD_Reception.SelectedPath
                    End If
                End While
            Else 'ATTENTION : Utilisation des dossiers par défaut. Paramètres repris donc automatiquement dans la fonction sauvegarder_ini.
                creation_dossiers_default()
                FBD_Envoi.SelectedPath = ini_uploads_path_default
                TB_INI_Dossier_envoi.Text = ini_uploads_path_default
                FBD_Reception.SelectedPath = ini_downloads_path_default
                TB_INI_Dossier_reception.Text = ini_downloads_path_default
            End If
            'Et maintenant qu'on a choisi les dossiers, on génère le tout pour générer le fichier de congfig.
            sauvegarder_ini(True)
            If System.IO.File.Exists(ini_path_fichier_config) Then charger_ini() 'Sans fichier (sauvegarde impossible), on ne redemande pas les dossiers en boucle
        End If
        Me.TB_IP.Text = ini_host
        Me.TB_Port.Text = ini_port
        Me.TB_Pseudo.Text = ini_login
        Me.TB_Mdp.Text = ini_password
        Me.TB_INI_Dossier_envoi.Text = ini_uploads_path
        Me.TB_INI_Dossier_reception.Text = ini_downloads_path
        Me.TB_INI_Hote.Text = ini_host
        Me.TB_INI_Port.Text = ini_port
        Me.TB_INI_Login.Text = ini_login
        Me.TB_INI_Password.Text = ini_password
    End Sub

    Private Function selection_dossier(ByVal envoi_ou_reception As String)
        'Fonction permettant de sélectionner les dossiers par défaut pour les envois et réceptions
        Dim resultat_envoi As DialogResult
        Dim resultat_reception As DialogResult

        Select Case envoi_ou_reception

            Case "envoi"

                If Me.TB_INI_Dossier_envoi.Text <> "" And System.IO.Directory.Exists(Me.TB_INI_Dossier_envoi.Text) Then
                    'Utilisation du dossier indiqué dans la textbox s'il existe
                    Me.FBD_Envoi.SelectedPath = Me.TB_INI_Dossier_envoi.Text
                Else
                    Me.FBD_Envoi.SelectedPath = GetFolderPath(SpecialFolder.Personal)
                End If

                resultat_envoi = Me.FBD_Envoi.ShowDialog()
                If resultat_envoi = Windows.Forms.DialogResult.OK Then
                    Me.TB_INI_Dossier_envoi.Text = FBD_Envoi.SelectedPath
                    Return True
                Else
                    Return False
                End If

            Case "reception"

                If Me.TB_INI_Dossier_reception.Text <> "" And System.IO.Directory.Exists(Me.TB_INI_Dossier_reception.Text) Then
                    'Utilisation du dossier indiqué dans la textbox s'il existe
                    Me.FBD_Reception.SelectedPath = Me.TB_INI_Dossier_reception.Text
                Else
                    Me.FBD_Reception.SelectedPath = GetFolderPath(SpecialFolder.Personal)
                End If

                resultat_reception = Me.FBD_Reception.ShowDialog()
                If resultat_reception = Windows.Forms.DialogResult.OK Then
                    Me.TB_INI_Dossier_reception.Text = FBD_Reception.SelectedPath
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return False
                'Erreur de spécification des dossiers. 

        End Select

    End Function

    Private Sub sauvegarder_ini(Optional ByVal afficher_msg_ok As Boolean = True)
        'Fonction permettant de sauvegradder le fichier config_client.ini
        'Automatiquement appelée lors du cliquz sur le bouton sauvegarder
        Dim ip_detectee As String = detect_ip_ou_dns(Me.TB_INI_Hote.Text)
        If ip_detectee = "ip_invalide" Then
            MsgBox("L'adresse IPv4 spécifiée est invalide." & vbCrLf & "Impossible de sauvegarder les paramètres spécifiés.", MsgBoxStyle.Critical, "Erreur lors de la sauvegarde des paramètres")
        Else
            Try
                'Toutes les données sont valides. On sauvegarde dans le fichier ini.
                Dim texte_ini As String = ""
                Dim msg_ok As String = "Les paramètres ont bien été sauvegardés."
                texte_ini &= "[downloads]" & vbCrLf
                texte_ini &= "uploads_path=" & Me.TB_INI_Dossier_envoi.Text & vbCrLf
                texte_ini &= "downloads_path=" & Me.TB_INI_Dossier_reception.Text & vbCrLf
                texte_ini &= "[connection]" & vbCrLf
                texte_ini &= "host=" & Me.TB_INI_Hote.Text & vbCrLf
                texte_ini &= "port=" & Me.TB_INI_Port.Text & vbCrLf
                texte_ini &= "login=" & Me.TB_INI_Login.Text & vbCrLf
                If detect_md5_crypt(Me.TB_INI_Password.Text) Then 'Mot de passe déjà crypté en md5, inutile de le recrypter !
                    texte_ini &= "password=" & Me.TB_INI_Password.Text & vbCrLf
                Else
                    If Me.TB_INI_Password.Text = "" Then
                        texte_ini &= "password=" & vbCrLf
                    Else
                        texte_ini &= "password=" & crypte_md5(Me.TB_INI_Password.Text) & vbCrLf
                        msg_ok &= vbCrLf & vbCrLf & "Note : Le mot de passe a été crypté dans le fichier de configuration."
                    End If
                End If
                System.IO.File.WriteAllText(Me.ini_path_fichier_config, texte_ini)
                charger_ini()
                If afficher_msg_ok = True Then
                    MsgBox(msg_ok, MsgBoxStyle.Information, "Sauvegarde des paramètres effectuée")
                End If
            Catch ex As Exception
                MsgBox("Erreur lors de la sauvegardes des paramètres", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub

    Private Sub se_souvenir_des_identifiants()
        If CBOX_Souvenir_identifiants.Checked = True Then
            'On se souvient des identifiants, donc on les copie dans les textbox du réglage pour sauvegarde dans le fichier config.
            Me.TB_INI_Hote.Text = Me.TB_IP.Text
            Me.TB_INI_Port.Text = Me.TB_Port.Text
            Me.TB_INI_Login.Text = Me.TB_Pseudo.Text
            Me.TB_INI_Password.Text = Me.TB_Mdp.Text
            sauvegarder_ini(False)
        End If
    End Sub

    Private Sub creation_dossiers_default(Optional ByVal dossier_a_creer As String = "")
        'Fonction permettant de créer les dossiers par défaut (ou tous) pour envoyer et recevoir des fichiers
        Try
            If dossier_a_creer = "envoi" Or dossier_a_creer = "" Then
                System.IO.Directory.CreateDirectory(ini_uploads_path_default)
            End If
            If dossier_a_creer = "reception" Or dossier_a_creer = "" Then
                System.IO.Directory.CreateDirectory(ini_downloads_path_default)
            End If
        Catch ex As Exception
            MsgBox("Une erreur s'est produite lors de la création des dossiers pour les transferts de fichiers.", MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Client_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        charger_ini()
    End Sub

    Private Function verif_form_connect()
        'Vérifie si le formulaire de connexion a été correctement rempli
        '(ne gère que la présence d'informations (et non la valeur elle-même)
        Dim message As String = "Un ou plusieurs champs sont incorrect(s) :"
        Dim chp_valide As Boolean = True

        If Me.TB_IP.Text = "" Then
            message &= vbCrLf & " - Adresse du serveur non spécifiée"
            chp_valide = False
        End If

        If Me.TB_Port.Text = "" Then
            message &= vbCrLf & " - Port du serveur non spécifié"
            chp_valide = False
        End If

        If Me.TB_Pseudo.Text = "" Then
            message &= vbCrLf & " - Pseudo non spécifié"
            chp_valide = False
        End If

        If chp_valide = False Then
            MsgBox(message, MsgBoxStyle.Critical)
        End If
        Return chp_valide
    End Function

    Private Sub TB_IP_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_IP.Validated
        If ipv4_valide(Me.TB_IP.Text) = False Then
            MsgBox("L'adresse IPv4 spécifiée est invalide.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub BT_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Connect.Click
        If Me.BT_Connect.Text = "Connexion" Then

            Me.deconnexion_lancee = False

            'Se souvenir des identifiants de connexions dans le fichier de configuration (si option cochée)
            Me.se_souvenir_des_identifiants()

            'On va récupérer les variables hote et port pour permettre la connexion
            If Not verif_form_connect() Then
                Exit Sub
            End If
            Me.hote = Me.TB_IP.Text
            Me.port = Me.TB_Port.Text

            'On va détecter s'il s'agit d'une IP ou d'un DNS et on initialisera par la même occasion la variable contenant l'IP à utiliser pour établir la connexion
            Me.detection_hote = detect_ip_ou_dns(hote)
            Select Case Me.detection_hote
                Case "ip_invalide"
                    MsgBox("L'adresse IPv4 spécifiée est invalide")
                    Exit Sub
                Case "dns_invalide"
                    MsgBox("Impossible de résoudre le nom de domaine (DNS) spécifié")
                    Exit Sub
                Case Else

            End Select


            'Vérification que le pseudo et le mdp sont corrects
            Me.Pseudo = Me.TB_Pseudo.Text

            If Me.detect_md5_crypt(Me.TB_Mdp.Text) Or Me.TB_Mdp.Text = "" Then 'Mot de passe déjà crypté en md5 OU sans mot de passe, inutile de le recrypter !
                Me.mdp = Me.TB_Mdp.Text
            Else
                Me.mdp = crypte_md5(Me.TB_Mdp.Text)
            End If

            Me.Thread_connexion = New Thread(AddressOf BackgroundThread_connexion)
            Me.Thread_connexion.IsBackground = True
            Me.Thread_connexion.Start()
        Else
            Me.deconnexion()
        End If
    End Sub


    '
    ' Fonction principale de connexion !
    '

    Private Sub BackgroundThread_connexion()

        Dim ip As IPAddress = IPAddress.Any
        Dim affichage_ip As String = ""
        Try
            'Detection si IPv4 ou nom de domaine (dns) pour proceder aux actions de résolution (si probleme dns, affichage d'un msg d'erreur, puis on ne poursuit pas la connexion)
            Select Case Me.detection_hote
                Case "ip_valide"
                    ip = IPAddress.Parse(hote)
                    affichage_ip = hote
                Case "dns_valide"
                    ip = IPAddress.Parse(Me.resoudre_dns(hote))
                    affichage_ip = hote & " (" & ip.ToString & ")"
                Case Else

            End Select

            Dim MonEndPoint As IPEndPoint = New IPEndPoint(ip, port)

            Me.MonSocketClient = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

            'On connecte Mon Client à notre serveur
            Me.MAJ_Logs("Tentative de connexion au serveur """ & affichage_ip & """ ...")
            Me.MonSocketClient.Connect(MonEndPoint)

            'Puis on lance les Threads de réception et envoi (ne sont démarrés que quand il le faut)
            Me.Thread_envoi = New Thread(AddressOf BackgroundThread_envois)
            Me.programmer_envoi("infos_client", "")

            Me.Thread_reception = New Thread(AddressOf BackgroundThread_reception)

            Me.redemarrer_thread(Me.Thread_reception, "reception")
            If Me.Thread_envoi IsNot Nothing AndAlso Not Me.Thread_envoi.IsAlive Then Me.Thread_envoi = New Thread(AddressOf BackgroundThread_envois) 'Sans remplacer le thread d'envoi déjà lancé
            Me.desactiver_ui(False)
            Me.activer_bt_envoi_fichiers(True)

            Me.maj_status("Connecté au serveur : " & affichage_ip, My.Resources.check_yes)

        Catch ex As Exception
            Me.activer_bt_envoi_fichiers(False)
            Me.maj_status("Erreur lors de la tentative de connexion", My.Resources.check_no)
            Me.MAJ_Logs("Erreur lors de la tentative de connexion au serveur.")
            Exit Sub
        End Try

    End Sub


    '
    ' Fonction principale de déconnexion !
    '

    'Principale opération utilisée pour la déconnexion (appelée par la fonction déconnexion)
    Private Sub BackgroundThread_deconnexion()
        Me.deconnexion_lancee = True

        'On ferme des connexions avec le serveur (pour qu'il sache qu'on se déconnecte et donc nous enlève de la liste des clients connectés)
        Try
            Me.MonSocketClient.Close()
        Catch ex As Exception
            'Le serveur a fermé le socket, donc si on tente de délencher la méthode "Close", on obtient une erreur
            'On veut uniquement fermer ceux qui n'ont pas déjà été fermé par le serveur
        End Try

        'On arrete de force les threads d'envois et réceptions de messages
        Try
            Me.Thread_envoi.Abort()
        Catch ex As Exception

        End Try
        Try
            Me.Thread_reception.Abort()
        Catch ex As Exception
        End Try

        Me.desactiver_ui(True)

        Me.activer_bt_envoi_fichiers(False)

        Me.maj_status("Déconnecté", My.Resources.check_no)
        Me.MAJ_Logs("Vous avez été déconnecté")
    End Sub

    Private Sub deconnexion()
        redemarrer_thread(Me.Thread_deconnexion, "deconnexion")
    End Sub

    Private Sub Client_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.MonSocketClient.Close()
        Catch ex As Exception

        End Try
    End Sub


    '
    ' Méthodes de vérification et validation des adresse ip et nom de domaine (dns)
    '

    Private Function detect_ip_ou_dns(ByVal ip_ou_dns As String) As String
        Dim detection_resultat As String
        Dim f_ip As String = "([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})"
        Dim f_ip_regex As New Regex(f_ip)
        If f_ip_regex.IsMatch(ip_ou_dns) Then
            'On obtient "ip_invalide" ou "ip_valide" selon résultat du test sur la validité de l'IP
            If Me.ipv4_valide(ip_ou_dns) Then
                detection_resultat = "ip_valide"
            Else
                detection_resultat = "ip_invalide"
            End If
        Else
            'On obtient "dns_valide" ou "dns_invalide" selon la possibilité de résoudre le nom de DNS
            Try
                System.Net.Dns.GetHostEntry(ip_ou_dns)
                detection_resultat = "dns_valide"
            Catch ex As Exception
                detection_resultat = "dns_invalide"
            End Try
        End If
        Return detection_resultat
    End Function

    Private Function resoudre_dns(ByVal nom_de_domaine As String) As String
        'Fonction retournant la première adresse IP valide trouvée pour un nom de domaine donné (ou 0.0.0.0 si aucune trouvée)
        Dim f_ip As String = "([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})"
        Dim f_ip_regex As New Regex(f_ip)
        Dim retour_resolution_dns = System.Net.Dns.GetHostEntry(nom_de_domaine)
        For Each lien_valeur As IPAddress In retour_resolution_dns.AddressList
            If f_ip_regex.IsMatch(lien_valeur.ToString) Then
                If ipv4_valide(lien_valeur.ToString) Then
                    Return lien_valeur.ToString
                End If
            End If
        Next
        Return "0.0.0.0"
    End Function

    Private Function ipv4_valide(ByVal ip As String) As Boolean
        Dim IpValide As Boolean = True 'Variable de test
        Dim TestMatch As Match = Regex.Match(ip, "[0-9]{1,3}")
        'Vérifie que chaque nombre de 1 à 3 chiffres de l'adresse ip est situé entre 0 et 255 ...
        While TestMatch.Success
            If Not (TestMatch.Value >= 0 And TestMatch.Value <= 255) Then
                IpValide = False
            End If
            TestMatch = TestMatch.NextMatch
        End While

        'Ok, normalement, si arrive là, alors l'adresse ip est valide ! :)
        If IpValide = True Then
            Return True
        Else
            Return False
        End If
    End Function


    '
    ' Fonction de gestion du dialogue entre client et serveur :
    ' (création des headers, parsing, conversion en xml, etc)
    '

    Public Function recup_infos_client() As String()
        Dim ip_locale As IPAddress = CType(MonSocketClient.LocalEndPoint, System.Net.IPEndPoint).Address
        Dim os As String = OsName.GetOSFullName(OsName.GetOSName())
        Dim type_os As String = detect_bits_cpu() & " Bits"
        Dim infos_client() As String = {Me.Pseudo, ip_locale.ToString, My.Computer.Name, os, "---", type_os, Me.mdp}
        Return infos_client
    End Function

    Public Function detect_bits_cpu() As Integer
        'On initialise 32 comme l'architecture par défault (vu que certaines config 32 bits n'inclue rien pour l'os)
        Dim bits_cpu As Integer = 32
        Dim os_arch As String = System.Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER")
        If os_arch.Contains("64") Then 'Si "64" est contenu dans cette variable, alors, l'os est exécuté en 64 bits !
            bits_cpu = 64
        Else
            bits_cpu = 32 'Et ne ne le répète, mais c'est pas bon, on assume 32 juste par respect d'une potentielle logique inversée.
        End If
        Return bits_cpu
    End Function

    Public Function tableau_string_to_xml(ByVal infos_client() As String)
        'Tableau en entrée, converti en XML
        Dim writer As New System.IO.StringWriter()
        Dim serialiseur As New System.Xml.Serialization.XmlSerializer(infos_client.GetType)
        serialiseur.Serialize(writer, infos_client)
        writer.Close()
        Return writer.ToString
    End Function

    Public Function infos_client_from_xml(ByVal infos_client_xml As String, ByVal sys_type As String) As String()
        'XML en entrée, converti en tableau de string
        Dim reader As New System.IO.StringReader(infos_client_xml)
        Dim deserialiseur As New System.Xml.Serialization.XmlSerializer(GetType(String()))
        Dim tableau_infos_client() As String = deserialiseur.Deserialize(reader)
        reader.Close()
        Return tableau_infos_client
    End Function

    Private Delegate Sub _MAJ_Logs(ByVal texte As String)
    Private Sub MAJ_Logs(ByVal texte As String)
        If Me.InvokeRequired = True Then
            'Opération pour gérer les cross-thread operations
            Dim d As New _MAJ_Logs(AddressOf MAJ_Logs)
            Me.Invoke(d, New Object() {texte})
        Else
            Me.LBX_Logs.Items.Add(texte)
        End If
    End Sub

    Private Delegate Sub _save_chat_msg(ByVal texte As String)
    Private Sub save_chat_msg(ByVal texte As String)
        If Me.InvokeRequired = True Then
            'Opération pour gérer les cross-thread operations
            Dim d As New _save_chat_msg(AddressOf save_chat_msg)
            Me.Invoke(d, New Object() {texte})
        Else
            'Opération classique
            If Me.TB_Chat_msg.Text <> "" Then
                Me.TB_Chat_msg.Text &= vbCrLf
            End If
            Me.TB_Chat_msg.Text &= texte
        End If
    End Sub

    Private Delegate Sub _maj_status(ByVal texte As String, ByVal image As System.Drawing.Bitmap)
    Private Sub maj_status(ByVal texte As String, ByVal image As System.Drawing.Bitmap)
        If Me.InvokeRequired = True Then
            'Opération pour gérer les cross-thread operations
            Dim d As New _maj_status(AddressOf maj_status)
            Me.Invoke(d, New Object() {texte, image})
        Else
            'Ok, ce thread est celui qui gère les bouton, donc on peut effectuer les opérations classiques
            Me.TSSLB_Status.Image = image
            Me.TSSLB_Status.Text = "Etat : " & texte
        End If
    End Sub


    '
    ' Fonction de gestion des status (UP/DL) dans la status bar vis à vis 
    ' de la progression des UL / DL de fichiers !
    '


    Public Delegate Sub _MAJ_status_dl(ByVal transferer As Long, ByVal total As Long)
    Public Sub MAJ_status_dl(ByVal transferer As Long, ByVal total As Long)
        If Me.InvokeRequired Then
            'Opérations pour gérer les cross-thread operations
            Dim d As New _MAJ_status_dl(AddressOf MAJ_status_dl)
            Me.Invoke(d, transferer, total)
        Else
            'Ok, ce thread est celui qui gère les bouton, donc on peut effectuer les opérations classiques
            Me.TSSLB_dl_status.ToolTipText = "Etat : " & detect_appropriate_size(transferer, 2) & " / " & detect_appropriate_size(total, 2)
            If transferer < total Then
                If Not Me.TSSLB_dl_status.Enabled = True Then
                    Me.TSSLB_dl_status.Enabled = True
                    Me.TSSLB_dl_mask.Visible = False
                    Me.TSPBR_dl_progress.Visible = True
                    Me.TSPBR_dl_progress.Maximum = total
                End If
                Me.TSPBR_dl_progress.Value = transferer
            Else
                Me.TSSLB_dl_status.ToolTipText = ""
                Me.TSSLB_dl_status.Enabled = False
                Me.TSSLB_dl_mask.Visible = True
                Me.TSPBR_dl_progress.Visible = False
                Me.TSPBR_dl_progress.Maximum = 100
                Me.TSPBR_dl_progress.Value = 0
            End If
        End If
    End Sub

    Public Delegate Sub _MAJ_status_up(ByVal nom_fichier As String, ByVal total As Long, ByVal status_envoi As Boolean)
    Public Sub MAJ_status_up(ByVal nom_fichier As String, ByVal total As Long, ByVal status_envoi As Boolean)
        'NB : La valeur "status_envoi" ne peut être que true ou false presentement (true = envoi en cours, false = envoi terminé (également par erreur, etc.))
        If Me.InvokeRequired Then
            'Opération pour gérer les cross-thread operations
            Dim d As New _MAJ_status_up(AddressOf MAJ_status_up)
            Me.Invoke(d, nom_fichier, total, status_envoi)
        Else
            'Ok, ce thread est celui qui gère les bouton, donc on peut effectuer les opérations classiques
            Me.TSSLB_up_status.ToolTipText = "Envoi du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(total, 2) & ")"
            If status_envoi = True Then
                Me.TSSLB_up_status.Enabled = True
                Me.TSPBR_up_progress.Visible = True
            Else
                Me.TSSLB_up_status.ToolTipText = ""
                Me.TSSLB_up_status.Enabled = False
                Me.TSPBR_up_progress.Visible = False
            End If
        End If
    End Sub


    '
    ' Fonctions de gestion "globale" de l'interface utilisateur (réactivation ou désactivation)
    '

    Public Delegate Sub SetProprieteCallback(ByVal param_control As Object, ByVal propriete As String, ByRef valeur As Object)
    Private Sub SetPropriete(ByVal param_control As Object, ByVal propriete As String, ByRef valeur As Object)
        'Permet de modifier la valeur d'une propriété d'un object contenu dans le thread de l'interface utilisateur
        'La cible peut être un textbox, button, label
        'Paramètres :
        'param_control   = Nom du control à modifier
        'propriete       = Nom de la propriété (ex : text, visible etc.)
        'valeur          = Valeur à affecter à la propriété
        If param_control.InvokeRequired Then
            'Opérations pour gérer les cross-thread operations
            Dim d As New SetProprieteCallback(AddressOf SetPropriete)
            Me.Invoke(d, New Object() {param_control, propriete, valeur})
        Else

            propriete = propriete.ToLower()
            If TypeOf (param_control) Is TextBox Then
                'Si c'est un textbox
                Select Case propriete
                    Case "text"
                        param_control.Text = valeur
                        Exit Select
                    Case "visible"
                        param_control.Visible = valeur
                        Exit Select
                    Case "enabled"
                        param_control.Enabled = valeur
                    Case Else
                        'Type de propriété inconnue
                End Select
            ElseIf TypeOf (param_control) Is Label Then
                'Si c'est un label
                If propriete = "text" Then
                    param_control.Text = valeur
                ElseIf propriete = "visible" Then
                    param_control.Visible = valeur
                ElseIf propriete = "enabled" Then
                    param_control.Enabled = valeur
                Else
                    'Type de propriété inconnue
                End If
            ElseIf TypeOf (param_control) Is Button Then
                'Si c'est un bouton
                If propriete = "text" Then
                    param_control.Text = valeur
                ElseIf propriete = "visible" Then
                    param_control.Visible = valeur
                ElseIf propriete = "enabled" Then
                    param_control.Enabled = valeur
                Else
                    'Type de propriété inconnue
                End If
            ElseIf TypeOf (param_control) Is ListBox Then
                If propriete = "text" Then
                    param_control.items.add(valeur)
                ElseIf propriete = "visible" Then
                    param_control.Visible = valeur
                ElseIf propriete = "enabled" Then
                    param_control.Enabled = valeur
                Else
                    'Type de propriété inconnue
                End If
            Else
                'Type de controle inconnu
            End If

        End If
    End Sub

    Private Sub desactiver_ui(ByVal oui_ou_non As Boolean)
        'Permet d'autoriser ou non l'envoi de données
        'Automatiquement activé lors d'une connexion
        If oui_ou_non = True Then 'Déconnexion effectuée ==> Réactivation des composants de la zone connexion

            SetPropriete(Me.BT_Envoi, "Enabled", False) 'Bouton permettant l'envoi de message
            SetPropriete(Me.TB_Message, "Enabled", False) 'Textbox pour entrer le message

            SetPropriete(Me.BT_Connect, "text", "Connexion") 'Et on change le texte
            SetPropriete(Me.TB_IP, "Enabled", True)
            SetPropriete(Me.TB_Port, "Enabled", True)
            SetPropriete(Me.TB_Pseudo, "Enabled", True)
            SetPropriete(Me.TB_Mdp, "Enabled", True)
        Else

            SetPropriete(Me.BT_Envoi, "Enabled", True) 'Bouton permettant l'envoi de message
            SetPropriete(Me.TB_Message, "Enabled", True) 'Textbox pour entrer le message

            SetPropriete(Me.BT_Connect, "text", "Déconnexion") 'Et on change le texte
            SetPropriete(Me.TB_IP, "Enabled", False)
            SetPropriete(Me.TB_Port, "Enabled", False)
            SetPropriete(Me.TB_Pseudo, "Enabled", False)
            SetPropriete(Me.TB_Mdp, "Enabled", False)
        End If
    End Sub

    Dim VariableLock_redemarrer_thread = New Object()

    Private Sub redemarrer_thread(ByRef thread As Thread, ByVal type_thread As String)
        SyncLock VariableLock_redemarrer_thread
            'On ne culd'sac pas l'opération si plusieurs traitements suivent. 
            If thread Is Nothing Or (thread.ThreadState <> System.Threading.ThreadState.Running And thread.ThreadState <> System.Threading.ThreadState.Background) Then

                'Détection du type de thread
                Select Case type_thread

                    Case "reception"
                        thread = New Thread(AddressOf BackgroundThread_reception)
                        Exit Select
                    Case "deconnexion"
                        thread = New Thread(AddressOf BackgroundThread_deconnexion)
                        Exit Select
                    Case Else
                        'Type de thread non défini
                        If debug Then _
                        MsgBox("Type de thread inconnu")

                End Select

                thread.IsBackground = True
                thread.Start()

            End If
        End SyncLock
    End Sub

    '
    ' Fonction de réception de données !
    '

    Private Sub BackgroundThread_reception()

        'Variable permettant de vérifier que la connexion au serveur est toujours de ce monde.
        Dim check_connexion_ok As Boolean = True

        'On alloue de la mémoire uniquement pour le Header, puisque qu'on sait que pour l'instant, il ne contient que du Utrf8
        Dim tampon_reception() As Byte = New [Byte](taille_header - 1) {}
        Dim receptionHeader_type As String = Nothing
        Dim receptionHeader_taille As Integer = 0
        Dim receptionHeader_param As String = Nothing
        Dim receptionHeader_utf8 As String = Nothing
        Dim receptionHeader_type_tableau As String = Nothing
        Dim data_recue_xml As String = Nothing
        Dim data_recue_utf8 As String = Nothing

        Dim nom_fichier As String = Nothing
        Dim nom_fichier_renomme As String = Nothing
        Dim cptr_affichage_avancement As Integer = 0


        Dim compteur_reception As Integer = 0
        Dim Controle_header_utf8 As Boolean = True

        Dim FileDestination As FileStream = Nothing
        'Décodeur UTF-8 de la réception : un caractère coupé entre deux morceaux reçus est gardé pour le morceau suivant
        Dim decodeur As Decoder = System.Text.Encoding.UTF8.GetDecoder()

        Try


            Dim taille_fichier_lecture As Integer = 0

            'On boucle tant que la connexion est active. Le serveur nous déconnecte (ferme la connexion) quand le transfert est terminé.
            While (check_connexion_ok = True And MonSocketClient.Connected)

                Dim bytesRead As Integer = MonSocketClient.Receive(tampon_reception)
                'Le header peut arriver en plusieurs morceaux : on attend tous ses octets avant de le lire
                While Controle_header_utf8 And bytesRead > 0 And bytesRead < taille_header
                    Dim suite_header As Integer = MonSocketClient.Receive(tampon_reception, bytesRead, taille_header - bytesRead, SocketFlags.None)
                    If suite_header = 0 Then bytesRead = 0 Else bytesRead += suite_header
                End While
                If bytesRead = 0 Then
                    'Le serveur a fermé la connexion : on se déconnecte et on sort de la boucle !
                    deconnexion()
                    Exit While
                End If

                If Controle_header_utf8 = True Then
                    'Le header est pour l'instant en utf-8
                    receptionHeader_utf8 = System.Text.Encoding.UTF8.GetString(tampon_reception)
                    'Ici, sous condition, il faudrait décoder le header si on veut lui ajouter un techno de systeme d'integrité ou autre.
                    receptionHeader_type = ""
                    receptionHeader_taille = 0
                    receptionHeader_param = ""
                    receptionHeader_type_tableau = ""
                    'Et on récupère les valeurs du header
                    receptionHeader_type = receptionHeader_utf8.Split("|")(0)
                End If

                Select Case receptionHeader_type

                    'Réception normale. Le client lit seul le fichier
                    Case "donnees"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            receptionHeader_param = receptionHeader_utf8.Split("|")(2)
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs("Données | " & receptionHeader_taille & " | " & receptionHeader_param)
                            End If
                        End If
                        If Controle_header_utf8 = True Then

                            'On démarre la lecture du fichier pour obtenir sa taille et son nom
                            nom_fichier = renommer_fichier(receptionHeader_param)
                            FileDestination = New FileStream(ini_downloads_path & "\" & nom_fichier, FileMode.Create)
                            taille_fichier_lecture = bytesRead - taille_header
                            FileDestination.Write(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                            MAJ_status_dl(compteur_reception, receptionHeader_taille)
                            save_chat_msg("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ")" & " en cours du serveur ...")
                            MAJ_Logs("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ")" & " en cours du serveur ...")
                        Else

                            'On écrit dans le fichier.
                            FileDestination.Write(tampon_reception, 0, bytesRead)
                            compteur_reception = compteur_reception + bytesRead

                        End If

                        cptr_affichage_avancement = cptr_affichage_avancement + 1
                        If cptr_affichage_avancement = 4000 Then
                            MAJ_status_dl(compteur_reception, receptionHeader_taille)
                            cptr_affichage_avancement = 0
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            MAJ_status_dl(compteur_reception, receptionHeader_taille)
                            cptr_affichage_avancement = 0
                            FileDestination.Close()
                            save_chat_msg("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ") terminée.")
                            MAJ_Logs("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ") terminée.")
                            Me.programmer_envoi("fin_dl", receptionHeader_param & "|" & receptionHeader_taille)
                        End If

                        Exit Select

                    'Le serveur redistribue un fichier (après avoir reçu le fichier d'un des autres clients)
                    Case "distrib_donnees"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            receptionHeader_param = receptionHeader_utf8.Split("|")(3)
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs("Données | " & receptionHeader_taille & " | " & receptionHeader_param)
                            End If
                        End If

                        If Controle_header_utf8 = True Then

                            'On démarre la lecture du fichier pour obtenir sa taille et son nom
                            nom_fichier = renommer_fichier(receptionHeader_param)
                            FileDestination = New FileStream(ini_downloads_path & "\" & nom_fichier, FileMode.Create)
                            taille_fichier_lecture = bytesRead - taille_header
                            FileDestination.Write(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                            save_chat_msg("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ")" & " en cours du serveur ...")
                            MAJ_Logs("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ")" & " en cours du serveur ...")

                        Else

                            'On écrit dans le fichier
                            FileDestination.Write(tampon_reception, 0, bytesRead)
                            compteur_reception = compteur_reception + bytesRead

                        End If

                        cptr_affichage_avancement = cptr_affichage_avancement + 1
                        If cptr_affichage_avancement = 4000 Then
                            MAJ_status_dl(compteur_reception, receptionHeader_taille)
                            cptr_affichage_avancement = 0
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            MAJ_status_dl(compteur_reception, receptionHeader_taille)
                            cptr_affichage_avancement = 0
                            FileDestination.Close()
                            save_chat_msg("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ") terminée.")
                            MAJ_Logs("Réception du fichier """ & nom_fichier & """" & " (" & detect_appropriate_size(receptionHeader_taille, 2) & ") terminée.")
                            Me.programmer_envoi("fin_dl", receptionHeader_param & "|" & receptionHeader_taille)
                        End If

                        Exit Select

                    Case "fin_dl"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs(receptionHeader_type & " | " & receptionHeader_taille)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_utf8 &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_utf8 &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            Dim split_infos_fichier_informatique() As String = data_recue_utf8.Split("|")
                            MAJ_status_up(split_infos_fichier_informatique(0), 0, False)
                            save_chat_msg("Envoi du fichier """ & split_infos_fichier_informatique(0) & """" & " (" & detect_appropriate_size(split_infos_fichier_informatique(1), 2) & ")" & " terminé")
                            Me.activer_bt_envoi_fichiers(True)
                        End If
                        Exit Select

                    Case "texte"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs(receptionHeader_type & " | " & receptionHeader_taille)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_utf8 &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_utf8 &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            save_chat_msg("Serveur : " & data_recue_utf8)
                        End If
                        Exit Select

                    Case "redistrib_texte"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs(receptionHeader_type & " | " & receptionHeader_taille)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_utf8 &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_utf8 &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            Dim split_data_recue() As String = data_recue_utf8.Split(New Char() {"|"c}, 2) 'Le nom, puis le message entier (qui peut contenir "|")
                            save_chat_msg(split_data_recue(0) & " : " & split_data_recue(1))
                            If debug Then MAJ_Logs("Réception du message redistribué : " & data_recue_utf8)
                        End If
                        Exit Select

                    Case "auth_error"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs(receptionHeader_type & " | " & receptionHeader_taille)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_utf8 &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_utf8 &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            MAJ_Logs("Echec d'authentification : " & data_recue_utf8)
                            desactiver_ui(True)
                            maj_status("Déconnecté", My.Resources.check_no)
                            MsgBox(data_recue_utf8, MsgBoxStyle.Exclamation, "Echec d'authentification")
                            deconnexion()
                        End If
                        Exit Select

                    Case "auth_ok"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs(receptionHeader_type & " | " & receptionHeader_taille)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_utf8 &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_utf8 &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            MAJ_Logs(data_recue_utf8)
                        End If
                        Exit Select

                    Case "maj_liste_clients"

                        If Controle_header_utf8 = True Then
                            receptionHeader_taille = Integer.Parse(receptionHeader_utf8.Split("|")(1))
                            receptionHeader_param = receptionHeader_utf8.Split("|")(2)
                            receptionHeader_type_tableau = receptionHeader_utf8.Split("|")(3)
                            If debug Then
                                MAJ_Logs("Header : " & receptionHeader_utf8)
                                MAJ_Logs("Données | " & receptionHeader_taille & " | " & receptionHeader_param & " | " & receptionHeader_type_tableau)
                            End If
                        End If

                        If Controle_header_utf8 = True Then
                            taille_fichier_lecture = bytesRead - taille_header
                            data_recue_xml &= System.Text.Encoding.UTF8.GetString(tampon_reception, taille_header, taille_fichier_lecture)
                            compteur_reception = compteur_reception + taille_fichier_lecture
                        Else
                            data_recue_xml &= decoder_utf8(decodeur, tampon_reception, bytesRead)
                            compteur_reception = compteur_reception + bytesRead
                        End If

                        If compteur_reception = receptionHeader_taille Then 'Si on a lu tout le fichier
                            Dim liste_clients() As String = infos_client_from_xml(data_recue_xml, receptionHeader_type_tableau) 'On utilise cette fonction pour convertir le xml en tableau de string (on est conscient de la redondance très contre productive avec le parsing de la variable receptionHeader_type_tableau ci-dessus ...)
                            maj_liste_clients(liste_clients)
                            If receptionHeader_param = "demandee" Then
                                MsgBox("Mise à jour de la liste des clients effectuée", MsgBoxStyle.Information)
                            End If
                        End If

                        'Maintenant que toutes les données sont lues, on allou la mémoire en prévision de réception de données destinées à voir le jour ...
                        tampon_reception = New [Byte](33) {}

                        Exit Select

                    Case Else
                        MsgBox("Type de données inconnu !" & vbCrLf & "Etes-vous sûr d'utiliser le client ""LorsaVex Chat"" pour communiquer avec le serveur ?", MsgBoxStyle.Exclamation, "Type de données inconnu")

                End Select


                'C'est plus approprié de réinitaliser la taille des variables pour stocker le fichier ici plutot qu'à chaque début de boucle sans condition (car appel à l'architecture 30s/mn)
                'Permet ainsi de réaliser une architecture plus rapide, sans toutefois réduire la vitesse de l'uplann
                If compteur_reception = receptionHeader_taille Then
                    tampon_reception = New [Byte](taille_header - 1) {}
                Else

                    If Controle_header_utf8 = True Then
                        If receptionHeader_taille >= 256 Then
                            tampon_reception = New [Byte](256 - 1) {}
                        Else
                            tampon_reception = New [Byte](receptionHeader_taille - 1) {}
                        End If
                    Else
                        If (receptionHeader_taille - compteur_reception) >= 256 Then
                            tampon_reception = New [Byte](256 - 1) {}
                        Else
                            tampon_reception = New [Byte]((receptionHeader_taille - compteur_reception) - 1) {}
                        End If
                    End If

                End If

                Controle_header_utf8 = False

                'C'est bon, tout le fichier est reçu, inutile de passer par la condition "TailleFichier > 3184"
                If (compteur_reception = receptionHeader_taille) Then
                    If debug Then MAJ_Logs("Etat : " & compteur_reception & " / " & receptionHeader_taille)
                    Controle_header_utf8 = True
                    FileDestination = Nothing
                    compteur_reception = 0
                    bytesRead = 0
                    receptionHeader_utf8 = ""
                    receptionHeader_type = ""
                    receptionHeader_taille = 0
                    receptionHeader_param = ""
                    data_recue_utf8 = ""
                    data_recue_xml = ""
                    nom_fichier = ""
                End If

            End While

        Catch ex As Exception
            'Erreur lors de la réception de données. Probablement que le serveur a été arreté ou que le réseau local a du s'éteindre.
            If Me.deconnexion_lancee = False Then 'On vérifie que la déconnexion n'est pas passée ici avant de balancer une msgbox ...
                Dim msg_erreur As String = ex.Message
                If msg_erreur <> "Le thread a été abandonné." Then
                    If msg_erreur = "Une connexion existante a dû être fermée par l’hôte distant" OrElse (TypeOf ex Is SocketException AndAlso CType(ex, SocketException).SocketErrorCode = SocketError.ConnectionReset) Then
                        deconnexion()
                        MsgBox("La connexion au serveur a été perdue")
                    Else
                        MsgBox("Erreur lors de la réception des données")
                    End If
                End If
            End If
        Finally
            'Un fichier en cours de réception est refermé si la connexion s'arrête
            If FileDestination IsNot Nothing Then FileDestination.Close()
        End Try

    End Sub


    '
    ' Fonction de gestion d'envoi de données
    '

    Private Sub BT_Envoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Envoi.Click
        Me.programmer_envoi("texte", Me.TB_Message.Text)
        Me.TB_Message.Text = ""
    End Sub

    Private Sub TB_Chat_msg_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Chat_msg.TextChanged
        'Permet d'avoir le scroll en bas automatique de la textbox multiligne
        Me.TB_Chat_msg.SelectionStart = Me.TB_Chat_msg.Text.Length
        Me.TB_Chat_msg.SelectionLength = Me.TB_Chat_msg.Text.Length
        Me.TB_Chat_msg.ScrollToCaret()
        Me.TB_Chat_msg.Refresh()
    End Sub

    Private Sub TB_Message_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TB_Message.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            BT_Envoi_Click(Nothing, Nothing)
        End If
    End Sub

    Public Sub envoi_infos(ByVal header_type As String, ByVal params As String)
        'Fonction permettant de démarrer l'envoi et la transmission des données aux clients
        'Une gestion plus intelligente de la vitesse en lecture combinée à une décomposition poussée en Threads multiples permettrait certainement une meilleure gestion du débit d'envois de fichiers.
        'Le cas est probablement identique pour l'envoi de données.

        'On peut s'amuser à mettre un paramètre spécifiant la valeur du header
        'Chaque bout de mémoire est remplie avec "_"
        'Comme ça, ça simplifie grandement la récupération (pas besoin d'extraire des données, il est directement fixe)
        'Le code est d'ailleurs ainsi bien plus lisible.


        Try

            Dim taille_params As Integer = 0
            Dim header As String = ""
            Dim header_normalise As String = ""
            Dim send_msg As Byte() = Nothing
            Dim taille_fichier As Integer = 0


            Select Case header_type

                Case "donnees"

                    Dim envoiHeader As Byte()
                    Dim envoiHeader_info_data As Byte()

                    If debug Then MAJ_Logs("Envoi de données")
                    Dim FichierAEnvoyer = params
                    Dim Infos_fichier As New FileInfo(FichierAEnvoyer)
                    taille_fichier = Infos_fichier.Length
                    taille_params = Infos_fichier.Length
                    Dim info_fichier As String = Path.GetFileName(FichierAEnvoyer)

                    header = header_type & "|" & taille_params & "|" & info_fichier & "|"
                    header_normalise = normaliser_header(header)


                    MAJ_status_up(info_fichier, taille_fichier, True)
                    save_chat_msg("Envoi du fichier """ & info_fichier & """" & " (" & detect_appropriate_size(taille_fichier, 2) & ") au serveur en cours ...")

                    If debug Then MAJ_Logs("Taille header : " & header_normalise.Length & " Bytes")
                    envoiHeader = System.Text.Encoding.UTF8.GetBytes(header_normalise) 'On décompose le header
                    envoiHeader_info_data = System.IO.File.ReadAllBytes(FichierAEnvoyer) 'On décompose les données
                    send_msg = envoiHeader.Concat(envoiHeader_info_data).ToArray() 'On les combine
                    MAJ_Logs("Envoi du fichier """ & info_fichier & """" & " (" & detect_appropriate_size(taille_fichier, 2) & ")")

                Case "infos_client"

                    MAJ_Logs("Authentification en cours ...")
                    Dim infos_client() As String = recup_infos_client()
                    Dim infos_client_converties_xml As Object = tableau_string_to_xml(infos_client)
                    Dim infos_client_header_xml As String = infos_client.GetType.ToString

                    Dim envoiDonnees As Byte() = System.Text.Encoding.UTF8.GetBytes(infos_client_converties_xml) 'On encode en Utf8 pour permettre le support du double octet
                    'On compte la taille des données à envoyer
                    taille_params = envoiDonnees.Length
                    'Ici, sous condition, il faudrait encoder le header si on veut lui ajouter un techno de systeme d'integrité ou autre.
                    header = header_type & "|" & taille_params & "|" & infos_client_header_xml & "|"
                    header_normalise = normaliser_header(header)
                    Dim envoiHeader As Byte() = System.Text.Encoding.UTF8.GetBytes(header_normalise)
                    send_msg = envoiHeader.Concat(envoiDonnees).ToArray()

                Case "texte"

                    Dim envoiHeader_info_data As Byte()

                    save_chat_msg(Pseudo & " (vous) : " & params)
                    If debug Then MAJ_Logs("Envoi du message : " & params)

                    'Ici, sous condition, il faudrait encoder les données si on veut lui ajouter un techno de systeme d'integrité ou autre.
                    envoiHeader_info_data = System.Text.Encoding.UTF8.GetBytes(params) 'On décompose les données
                    taille_params = envoiHeader_info_data.Length
                    header = header_type & "|" & taille_params & "|"
                    header_normalise = normaliser_header(header)
                    Dim envoiHeader As Byte() = System.Text.Encoding.UTF8.GetBytes(header_normalise) 'On décompose le header
                    send_msg = envoiHeader.Concat(envoiHeader_info_data).ToArray()

                Case "fin_dl"

                    If debug Then MAJ_Logs("Envoi de la notification de fin de téléchargement")
                    Dim envoiHeader_info_data As Byte()
                    'Ici, sous condition, il faudrait encoder les données si on veut lui ajouter un techno de systeme d'integrité ou autre.
                    envoiHeader_info_data = System.Text.Encoding.UTF8.GetBytes(params) 'On décompose les données
                    taille_params = envoiHeader_info_data.Length
                    header = header_type & "|" & taille_params & "|" & params & "|"
                    header_normalise = normaliser_header(header) 'On normalise la taille du header
                    Dim envoiHeader As Byte() = System.Text.Encoding.UTF8.GetBytes(header_normalise) 'On décompose le header
                    send_msg = envoiHeader.Concat(envoiHeader_info_data).ToArray() 'On fusionne le tout

                Case "ask_maj_liste_clients"

                    MAJ_Logs("Envoi de la demande de mise a jour de la liste de clients")
                    Dim envoiHeader_info_data As Byte()
                    'Ici, sous condition, il faudrait encoder les données si on veut lui ajouter un techno de systeme d'integrité ou autre.
                    envoiHeader_info_data = System.Text.Encoding.UTF8.GetBytes(params) 'On décompose les données
                    taille_params = envoiHeader_info_data.Length
                    header = header_type & "|" & taille_params & "|" & params & "|"
                    header_normalise = normaliser_header(header) 'On normalise la taille du header
                    Dim envoiHeader As Byte() = System.Text.Encoding.UTF8.GetBytes(header_normalise) 'On décompose le header
                    send_msg = envoiHeader.Concat(envoiHeader_info_data).ToArray() 'On fusionne le tout

                Case Else
                    MsgBox("Type de données inconnu !" & vbCrLf & "Etes-vous sûr d'utiliser le client ""LorsaVex Chat"" pour communiquer avec le serveur ?", MsgBoxStyle.Exclamation, "Type de données inconnu")

            End Select

            If debug Then MAJ_Logs("envoi en cours au serveur")
            Me.MonSocketClient.Send(send_msg)
            If debug Then MAJ_Logs("envoi terminé")

        Catch ex As Exception
            If Me.deconnexion_lancee = False Then 'On vérifie que la déconnexion n'est pas passée ici avant de balancer une msgbox ...
                MsgBox("Erreur lors de l'envoi du message " & header_type & " au serveur.", MsgBoxStyle.Critical)
            End If
        End Try

    End Sub

    'Fonction de normalisation de la taille des headers
    Public Function normaliser_header(ByVal header As String)
        Dim nouveau_header_variable As String = header
        While System.Text.Encoding.UTF8.GetByteCount(nouveau_header_variable) < taille_header
            nouveau_header_variable &= "_"
        End While
        Return nouveau_header_variable
    End Function

    'Décode les octets reçus ; le décodeur garde la fin d'un caractère coupé pour le morceau suivant
    Private Function decoder_utf8(ByVal decodeur As Decoder, ByVal octets As Byte(), ByVal nombre As Integer) As String
        Dim caracteres(decodeur.GetCharCount(octets, 0, nombre) - 1) As Char
        decodeur.GetChars(octets, 0, nombre, caracteres, 0)
        Return New String(caracteres)
    End Function

    'Fonction permettant d'activer ou désactiver les composants pour envoyet un fichier au serveur
    Private Sub activer_bt_envoi_fichiers(ByVal activer As Boolean)
        If activer = True Then 'Connexion établie
            SetPropriete(Me.BT_Envoi, "Enabled", True)
            SetPropriete(Me.TB_Message, "Enabled", True)
            SetPropriete(Me.BT_Parcourir_envoi, "Enabled", True)
            SetPropriete(Me.BT_envoi_fichier, "Enabled", True)
            SetPropriete(Me.TB_Fichier_a_envoyer, "Enabled", True)
        Else
            SetPropriete(Me.BT_Envoi, "Enabled", False)
            SetPropriete(Me.TB_Message, "Enabled", False)
            SetPropriete(Me.BT_Parcourir_envoi, "Enabled", False)
            SetPropriete(Me.BT_envoi_fichier, "Enabled", False)
            SetPropriete(Me.TB_Fichier_a_envoyer, "Enabled", False)
        End If
    End Sub

    'Gestion du redémarrage automatique du thread d'envoi


    Private Sub redemarrer_thread_envoi()
        SyncLock VariableLock
            'On ne course pas l'opération si plusieurs traitements suivent (un thread en vie, même bloqué ou en attente, continue la liste).
            If Thread_envoi Is Nothing OrElse Not Thread_envoi.IsAlive Then
                Me.Thread_envoi = New Thread(AddressOf BackgroundThread_envois)
                Me.Thread_envoi.IsBackground = True
                Me.Thread_envoi.Start()
            End If
        End SyncLock
    End Sub

    'OPERATION CHOISIE POUR L'ENVOI ET RECEPTION DES FICHIERS :
    'A l'ancienne. La liste sera construite sour forme de pile et ne sera pas effacée tant que les données seront envoyée
    '   (possibilité de l'envoi d'"effacer" les données -> vider la pile).
    'L'affichage des erreurs et du status de transmission sera donc amandé et améliappartiendra à ce système de "supression dans la pile"

    Private Sub BackgroundThread_envois()

reprise:
        While Me.envoi_en_cours < Me.liste_envoi_bis.Length And Me.envoi_en_cours <> Me.liste_envoi_bis.Length

            If Me.liste_envoi_bis Is Nothing Then 'Rien à envoyer ? On sort de ce thread immédiatement.
                Exit Sub
            End If

            If Me.envoi_en_cours < Me.liste_envoi_bis.Length And Me.envoi_en_cours <> Me.liste_envoi_bis.Length Then
                'Il reste des envois à effectuer
            Else
                Exit Sub
            End If

            If Me.envoi_en_cours < Me.liste_envoi_bis.Length And Me.envoi_en_cours <> Me.liste_envoi_bis.Length Then
                Dim cible_envoi As envoi
                SyncLock VariableLock 'L'élément est lu une fois rempli par programmer_envoi
                    cible_envoi = Me.liste_envoi_bis(Me.envoi_en_cours) 'Notre pile pour l'envoi ...
                End SyncLock
                envoi_infos(cible_envoi.header_type, cible_envoi.params)
                Me.envoi_en_cours = Me.envoi_en_cours + 1
            End If
        End While

        'Sous le même verrou que redemarrer_thread_envoi : un envoi ajouté pendant la fin de la boucle part encore ici ;
        'sinon le thread se libère et le prochain ajout en démarre un nouveau.
        SyncLock VariableLock
            If Me.envoi_en_cours < Me.liste_envoi_bis.Length Then GoTo reprise
            Me.Thread_envoi = Nothing
        End SyncLock
    End Sub

    'La liste d'envois, content pour chaque élément deux variables (type de thread et donnée)
    Private liste_envoi_bis() As envoi
    Private liste_envoi_bis_cptr As Integer = 0

    'Fonction d'ajout dans la liste d'envois
    Public Sub programmer_envoi(ByVal header_type As String, ByVal params As String)
        If header_type = "donnees" Or header_type = "distrib_donnees" Then
            Me.activer_bt_envoi_fichiers(False) 'On ne veut pas permettre d'envoyer un fichier si un est déjà en cours d'envois
        End If
        SyncLock VariableLock 'Les threads de l'interface, de connexion et de réception ajoutent à la même liste
            ReDim Preserve liste_envoi_bis(liste_envoi_bis_cptr)
            Dim nouvel_envoi As New envoi
            nouvel_envoi.header_type = header_type
            nouvel_envoi.params = params
            liste_envoi_bis(liste_envoi_bis_cptr) = nouvel_envoi
            liste_envoi_bis_cptr = liste_envoi_bis_cptr + 1
        End SyncLock
        redemarrer_thread_envoi()
    End Sub

    Public Function detect_appropriate_size(ByVal taille As Double, Optional ByVal arrondi As Integer = 0)
        'Affiche la taille à adopter
        'Arrondi : entier
        'Taille : valeur en octets à convertir en unité compréhensible par la majorité des citoyens lambdas, i.e. la plus grande approprié.
        Dim tailleAffichageLegende As String = "Octets"
        If taille >= 1000 Then
            taille = taille / 1024
            tailleAffichageLegende = "Ko"
        End If
        If taille >= 1000 Then
            taille = taille / 1024
            tailleAffichageLegende = "Mo"
        End If
        If taille >= 1000 Then
            taille = taille / 1024
            tailleAffichageLegende = "Go"
        End If
        If taille >= 1000 Then
            taille = taille / 1024
            tailleAffichageLegende = "To"
        End If
        If arrondi <> 0 Then
            taille = Math.Round(taille, arrondi)
        End If
        Return taille & " " & tailleAffichageLegende
    End Function

    Private Function isConnected_socket(ByVal socket As Socket)
        'Du code trouvé sur un forum, pour vérifier si la connexion serveur-client est toujours active, cette fonction permettant de voir si le
        'socket est connecté. Retourne True si connexion toujours active ou false si connexion perdue.
        If socket.Poll(1, SelectMode.SelectRead) And socket.Available = 0 Then
            Me.desactiver_ui(True)
            Return False
        Else
            Return True
        End If
    End Function

    Private Function renommer_fichier(ByVal nom_fichier As String)
        'Renvoie un nom de fichier encore libre dans le dossier de réception
        Dim num_test As Integer = 1

        'Seul le nom du fichier est conservé (sans aucun dossier), pour rester dans le dossier de réception
        nom_fichier = Path.GetFileName(nom_fichier)
        If nom_fichier = "" Or nom_fichier = "." Or nom_fichier = ".." Then
            Throw New ArgumentException("Nom de fichier invalide")
        End If

        Dim info_fichier As String = Path.GetFileNameWithoutExtension(ini_downloads_path & "\" & nom_fichier)
        Dim info_extension_fichier As String = Path.GetExtension(ini_downloads_path & "\" & nom_fichier)

        If System.IO.File.Exists(ini_downloads_path & "\" & nom_fichier) = True Then
            While System.IO.File.Exists(ini_downloads_path & "\" & info_fichier & " (" & num_test & ")" & info_extension_fichier) = True
                num_test = num_test + 1
            End While
            Return info_fichier & " (" & num_test & ")" & info_extension_fichier
        Else
            Return nom_fichier
        End If


    End Function

    '
    ' Autres opérations de gestion de l'UI : MAJ de la liste des clients, connexion / déconnexion d'un client, etc.
    '

    Private Sub BT_MAJ_Liste_clients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_MAJ_Liste_clients.Click
        Me.programmer_envoi("ask_maj_liste_clients", "ask_maj_liste_clients")
    End Sub

    Private Delegate Sub _maj_liste_clients(ByVal liste_clients_recue() As String)
    Private Sub maj_liste_clients(ByVal liste_clients_recue() As String)
        If Me.LV_Clients.InvokeRequired = True Then
            'Opération pour gérer les cross-thread operations
            Dim d As New _maj_liste_clients(AddressOf maj_liste_clients)
            Me.Invoke(d, New Object() {liste_clients_recue})
        Else
            'Opération classique
            Me.LV_Clients.Items.Clear()
            For Each liste_client As String In liste_clients_recue
                Me.LV_Clients.Items.Add(liste_client)
            Next
        End If
    End Sub


    '
    ' Gestion du browser dialog pour le choix des dossiers par défaut
    '

    'Fonctions de gestion des browser dialog
    Private Sub BT_Parcourir_dossier_envois_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Parcourir_dossier_envois.Click
        selection_dossier("envoi")
    End Sub

    Private Sub BT_Parcourir_dossier_reception_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Parcourir_dossier_reception.Click
        selection_dossier("reception")
    End Sub

    Private Sub BT_Dossier_uploads_identique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Dossier_uploads_identique.Click
        Me.TB_INI_Dossier_envoi.Text = Me.TB_INI_Dossier_reception.Text
    End Sub


    Private Sub BT_Dossier_downloads_identique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Dossier_downloads_identique.Click
        Me.TB_INI_Dossier_reception.Text = Me.TB_INI_Dossier_envoi.Text
    End Sub

    '
    ' Bouton permettant de sauvegarder les paramètres
    '


    Private Sub BT_Save_params_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Save_params.Click
        sauvegarder_ini()
    End Sub

    '
    ' Fonction de gestion de cryptage md5
    '

    Function crypte_md5(ByVal chaine_crypter As String) As String
        Dim source As Byte() = Encoding.ASCII.GetBytes(chaine_crypter)
        Dim md5 = New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim hash As Byte() = md5.ComputeHash(source)
        Dim destination As New StringBuilder
        For i As Integer = 0 To hash.Length - 1
            destination.AppendFormat("{0:X2}", hash(i))
        Next
        Return destination.ToString.ToLower
    End Function

    Private Function detect_md5_crypt(ByVal valeur As String)
        If valeur.Length = 32 Then
            Return True
        Else
            Return False
        End If
    End Function

    '
    ' Fonction d'envoi de donnée : Textbox
    '
    Private Sub LinkLB_plus_infos_envoi_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLB_plus_infos_envoi.LinkClicked
        MsgBox("Etant donné qu'il n'existe qu'une seule connexion entre vous et le serveur, il vous sera pour le moment impossible d'envoyer des messages au serveur tant que le transfert du fichier ne sera pas terminé." & vbCrLf & vbCrLf & "Néanmoins, les messages envoyés par le serveur et par les clients vous seront automatiquement envoyés une fois ce transfert terminé.", MsgBoxStyle.Information, "Informations sur la limitation pour les transferts de fichiers")
    End Sub


    '
    ' Gestion de l'envoi de fichiers
    '

    Private Sub BT_Parcourir_envoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Parcourir_envoi.Click
        'Opérations pour parcourir le disque dur et sélection du fichier à envoyer
        If Me.TB_Fichier_a_envoyer.Text = "" Then
            Me.OFD_Choix_envoi_fichier.InitialDirectory = Me.ini_uploads_path
        Else
            Me.OFD_Choix_envoi_fichier.InitialDirectory = System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)
        End If
        Dim resultat_fichier_a_envoyer As DialogResult = Me.OFD_Choix_envoi_fichier.ShowDialog()
        If resultat_fichier_a_envoyer = Windows.Forms.DialogResult.OK Then
            Me.TB_Fichier_a_envoyer.Text = Me.OFD_Choix_envoi_fichier.FileName
            Me.OFD_Choix_envoi_fichier.InitialDirectory = System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)
        End If
    End Sub

    Private Sub BT_envoi_fichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_envoi_fichier.Click
        'Opérations pour programmer l'envoi du fichier choisi. Suivra alors l'actiation du thread d'envoi
        If Me.TB_Fichier_a_envoyer.Text = "" Then
            MsgBox("Aucun fichier à envoyer", MsgBoxStyle.Exclamation)
        Else
            'Doit êtres appliqué pour app à distance
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)) Then
                If System.IO.File.Exists(Me.TB_Fichier_a_envoyer.Text) Then
                    programmer_envoi("donnees", Me.TB_Fichier_a_envoyer.Text)
                    Me.TB_Fichier_a_envoyer.Text = ""
                Else
                    MsgBox("Le fichier sélectionné n'existe pas", MsgBoxStyle.Exclamation, "Le fichier n'existe pas")
                End If
            Else
                MsgBox("Le fichier sélectionné n'existe pas", MsgBoxStyle.Exclamation, "Le fichier n'existe pas")
            End If
        End If
    End Sub

    '
    ' Affichage de la fenetre À Propos
    '
    Private Sub PB_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PB_About.Click
        Aproposde.Show()
    End Sub

    '
    ' Variables partagées contenant la socket client et les differents threads (connexion / réception / envoi)
    '

    Dim VariableLock As New Object()


End Class

Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Management
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Security.Cryptography


Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

    '------------------------------
    '--- Gestion fichier .cfg.ini
    '------------------------------

    Private Function ini_lire(ByVal path As String, ByVal nom_cle As String) As String
        ' Returns the text after the first "=" on the first line whose key before it equals
        ' nom_cle exactly, untrimmed: "port=8080" gives "8080", but "port = 8080" never matches.
        ' Lines without "=", like "[downloads]", are skipped.
        If File.Exists(path) Then
            Dim lines = File.ReadLines(path)

            For Each line In lines
                If line.Contains("=") Then
                    If line.Split("=")(0) = nom_cle Then
                        ' Split cuts at every "=", so only the part up to a second "=" is
                        ' returned: "a=b=c" gives "b".
                        Return line.Split("=")(1)
                    End If
                End If

            Next
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Loads the ini_* fields from the config file; with no file, it runs the first-run folder
    ''' prompts, saves through sauvegarder_ini and reloads. Both paths end by copying the loaded
    ''' values into the connection and settings boxes.
    ''' </summary>
    Private Sub charger_ini()
        Dim fichier_existe As Boolean = File.Exists(ini_path_fichier_config)
        If fichier_existe Then
            ini_uploads_path = ini_lire(ini_path_fichier_config, "uploads_path")
            ini_downloads_path = ini_lire(ini_path_fichier_config, "downloads_path")
            ini_host = ini_lire(ini_path_fichier_config, "host")
            ini_port = ini_lire(ini_path_fichier_config, "port")
            ini_login = ini_lire(ini_path_fichier_config, "login")
            ini_password = ini_lire(ini_path_fichier_config, "password")

        Else
            ' Yes lets the user pick both folders one after the other; No creates and uses both
            ' default folders.
            Dim msgbox_create_ini As MsgBoxResult = MsgBox("Vu qu'il s'agit de votre première utilisation d'LorsaVex Chat, vous devez définir un dossier pour l'envoi et la réception de fichiers :" & vbNewLine & " - Si vous souhaitez utilisez des dossiers personnalisés pour ces transferts de fichiers, veuillez cliquez sur Oui." & vbNewLine & " - Sinon, cliquez sur Non pour utiliser les dossiers par défauts suivants :" & vbNewLine & "   a) Envoi de fichiers : " & vbNewLine & ini_uploads_path_default & vbNewLine & "   a) Réception de fichiers : " & vbNewLine & ini_downloads_path_default, vbInformation + vbYesNo, "Première utilisation d'LorsaVex Chat")

            If msgbox_create_ini = MsgBoxResult.Yes Then
                Dim dossier_valide As Boolean = False
                ' The loop only ends once selection_dossier reports a valid folder or the default
                ' is accepted; refusing the default reopens the picker.
                While dossier_valide = False
                    dossier_valide = selection_dossier("envoi")
                    If dossier_valide = True Then
                        TB_INI_Dossier_envoi.Text = FBD_Envoi.SelectedPath
                    Else
                        Dim msgbox_default_dossier_envoi As MsgBoxResult = MsgBox("Souhaitez-vous utiliser le dossier par défaut pour les envois de fichiers : " & vbNewLine & ini_uploads_path_default, MsgBoxStyle.Question + vbYesNo)
                        If msgbox_default_dossier_envoi = MsgBoxResult.Yes Then
                            creation_dossiers_default("envoi")
                            FBD_Envoi.SelectedPath = ini_uploads_path_default
                            TB_INI_Dossier_envoi.Text = ini_uploads_path_default
                            dossier_valide = True
                        End If
                    End If

                End While

                Dim dossier_valide2 As Boolean = False
                While dossier_valide2 = False
                    dossier_valide2 = selection_dossier("reception")
                    If dossier_valide2 = True Then
                        TB_INI_Dossier_reception.Text = FBD_Reception.SelectedPath
                    Else
                        Dim msgbox_default_dossier_reception As MsgBoxResult = MsgBox("Souhaitez-vous utiliser le dossier par défaut pour les téléchargements de fichiers  : " & vbNewLine & ini_downloads_path_default, MsgBoxStyle.Question + vbYesNo)
                        If msgbox_default_dossier_reception = MsgBoxResult.Yes Then
                            creation_dossiers_default("reception")
                            FBD_Reception.SelectedPath = ini_downloads_path_default
                            TB_INI_Dossier_reception.Text = ini_downloads_path_default
                            dossier_valide2 = True
                        End If
                    End If
                End While

            Else
                creation_dossiers_default("")
                FBD_Envoi.SelectedPath = ini_uploads_path_default
                TB_INI_Dossier_envoi.Text = ini_uploads_path_default

                FBD_Reception.SelectedPath = ini_downloads_path_default
                TB_INI_Dossier_reception.Text = ini_downloads_path_default
            End If
            ' sauvegarder_ini writes the file and already reloads it through charger_ini; the
            ' check below reads it once more. If writing fails the file stays absent, and no
            ' second round of prompts starts.
            sauvegarder_ini()
            ' Sans fichier (sauvegarde impossible), on ne redemande pas les dossiers en boucle
            If File.Exists(ini_path_fichier_config) Then charger_ini()
        End If

        ' When a key is missing, ini_lire gave "" and the matching boxes are emptied. TB_Mdp
        ' receives the stored form of the password, which may already be an MD5 string.
        TB_Port.Text = ini_port
        TB_Mdp.Text = ini_password
        TB_INI_Dossier_envoi.Text = ini_uploads_path
        TB_INI_Dossier_reception.Text = ini_downloads_path
        TB_INI_Port.Text = ini_port
        TB_INI_Password.Text = ini_password
    End Sub

    ''' <summary>
    ''' Rebuilds the whole file from the settings boxes, overwrites it, then reloads it so fields
    ''' and boxes match what was written. afficher_msg_ok = False hides only the success box.
    ''' </summary>
    Private Sub sauvegarder_ini(Optional ByVal afficher_msg_ok As Boolean = True)
        Try
            Dim fichier_texte As String = ""
            Dim msg_ok As String = "Les paramètres ont bien été sauvegardés."

            fichier_texte &= "[downloads]" & vbNewLine
            fichier_texte &= "uploads_path=" & TB_INI_Dossier_envoi.Text & vbNewLine
            fichier_texte &= "downloads_path=" & TB_INI_Dossier_reception.Text & vbNewLine

            ' host and login are read by charger_ini but not written here, so after a save they
            ' load as "".
            fichier_texte &= "[connection]" & vbNewLine
            fichier_texte &= "port=" & TB_INI_Port.Text & vbNewLine
            ' A password detect_md5_crypt already recognises is kept as is, so saving again does
            ' not hash the hash; an empty one stays empty; any other text is replaced by
            ' crypte_md5 of it.
            If detect_md5_crypt(TB_INI_Password.Text) Then
                fichier_texte &= "password=" & TB_INI_Password.Text & vbNewLine
            ElseIf TB_INI_Password.Text = "" Then
                fichier_texte &= "password=" & vbNewLine
            Else
                fichier_texte &= "password=" & crypte_md5(TB_INI_Password.Text) & vbNewLine
                msg_ok += vbNewLine & vbNewLine & "Note : Le mot de passe a été crypté dans le fichier de configuration."
            End If

            File.WriteAllText(ini_path_fichier_config, fichier_texte)
            ' Reached only after the write succeeded, so charger_ini finds the file and takes its
            ' reading branch, not the first-run prompts.
            charger_ini()

            If afficher_msg_ok = True Then MsgBox(msg_ok, vbInformation, "Sauvegarde des paramètres effectuée")
        Catch ex As Exception
            MsgBox("Erreur lors de la sauvegardes des paramètres", vbExclamation, "Erreur lors de la sauvegardes des paramètres")
        End Try
    End Sub

    ''' <summary>
    ''' With the box checked, copies the typed port and password into the settings boxes and saves
    ''' silently. The save reloads TB_Mdp with the stored, possibly hashed, password.
    ''' </summary>
    Private Sub se_souvenir_des_identifiants()
        If CBOX_Souvenir_identifiants.Checked = True Then
            TB_INI_Port.Text = TB_Port.Text
            TB_INI_Password.Text = TB_Mdp.Text

            sauvegarder_ini(False)
        End If
    End Sub

    ''' <summary>
    ''' "envoi" creates only the uploads default, "reception" only the downloads default, "" both;
    ''' any other value creates nothing. CreateDirectory leaves an existing folder as it is.
    ''' </summary>
    Private Sub creation_dossiers_default(Optional ByVal dossier_a_creer As String = "")
        Try
            If dossier_a_creer = "envoi" Or dossier_a_creer = "" Then Directory.CreateDirectory(ini_uploads_path_default)
            If dossier_a_creer = "reception" Or dossier_a_creer = "" Then Directory.CreateDirectory(ini_downloads_path_default)
        Catch ex As Exception
            MsgBox("Une erreur s'est produite lors de la création des dossiers pour les transferts de fichiers", vbExclamation)
        End Try
    End Sub

    Private Sub Serveur_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Runs before the form is shown, so the first-run prompts come first and the boxes are
        ' filled when it appears.
        charger_ini()
        TSSSLB_IPv4_serveur.Text = "IPv4(s) / Port du serveur : "
        recup_IPs()
    End Sub

    ''' <summary>
    ''' Only an empty port box is rejected; the message is shown here and False tells the caller to
    ''' stop.
    ''' </summary>
    Private Function verif_form_connect()
        Dim input_manquant As String = ""
        Dim test_ok As Boolean = True
        If TB_Port.Text = "" Then
            input_manquant = input_manquant & "Port du serveur non spécifiée"
            test_ok = False
        End If

        If test_ok = False Then MsgBox(input_manquant, vbCritical)
        Return test_ok
    End Function

    Private Sub BT_Start_Click(sender As System.Object, e As System.EventArgs) Handles BT_Start.Click
        ' The button caption holds the state: this exact caption starts the server, any other
        ' caption stops it.
        If BT_Start.Text = "Démarrer le serveur" Then
            Try
                ' Runs before validation, so with the remember box checked an empty port is saved
                ' to the file before the check rejects it.
                se_souvenir_des_identifiants()
                If Not verif_form_connect() Then Exit Sub
                ' Read after se_souvenir_des_identifiants, so when that saved, mdp holds the
                ' password as reloaded from the file, possibly already hashed.
                mdp = TB_Mdp.Text
                MonSocketServeur = New Net.Sockets.Socket(Net.Sockets.AddressFamily.InterNetwork, Net.Sockets.SocketType.Stream, Net.Sockets.ProtocolType.Tcp)

                ' le serveur n'a pas été arrêter manuellement
                arret_lancer = False

                port = TB_Port.Text
                ' IPAddress.Any listens on every local IPv4 address; Bind throws when the port is
                ' taken, and the Catch reports it.
                Dim MonAdresseEtNumeroDePort As New System.Net.IPEndPoint(Net.IPAddress.Any, port)
                MonSocketServeur.Bind(MonAdresseEtNumeroDePort)
                ' A backlog of 1 sets how many connections may wait for Accept; the accept thread
                ' takes them one at a time.
                MonSocketServeur.Listen(1)

                LBX_Logs.Items.Add("Serveur démarré.")

                thread_accept = New Thread(AddressOf thread_acceptation_clients)
                thread_accept.IsBackground = True
                thread_accept.Start()

                desactiver_ui(False)

                maj_selection_destinataire()

                TSSLB_Listen_Port.Text = "/ " & port.ToString

            Catch ex As Exception
                Dim message As String
                message = "Une erreur est survenue lors du démarrage du serveur. Veuillez vérifier que le port souhaité n'est pas déjà utilisé par un autre programme."
                LBX_Logs.Items.Add(message)
                If MonSocketServeur IsNot Nothing Then MonSocketServeur.Close() ' le port reste libre pour un nouvel essai
                MsgBox(message, vbCritical, "Erreur lors du démarrage du serveur")
            End Try
        Else
            ' Arrêt manuel du serveur
            arret_lancer = True
            ' arret_lancer set just above keeps the accept thread's Catch from showing its error
            ' box when closing the listener ends Accept.
            arreter_serveur()

            desactiver_ui(True)
        End If
    End Sub

    ''' <summary>
    ''' Re-enters on the UI thread because it clears the ListViews; stops every thread, closes
    ''' client and listening sockets, then resets the per-client arrays. FormClosing calls it even
    ''' if the server never started.
    ''' </summary>
    Private Sub arreter_serveur()
        If LV_Clients_light.InvokeRequired Then
            Dim MyDelegate As New _arreter_serveur(AddressOf arreter_serveur)
            Me.Invoke(MyDelegate)
        Else
            Try
                ' thread_accept is Nothing when the server never started or was already stopped;
                ' the exception from IsAlive is swallowed here.
                If thread_accept.IsAlive Then thread_accept.Abort()
            Catch ex As Exception
            End Try

            ' Slot 0 left empty by the ReDim below is Nothing, and Abort on it throws; each
            ' failure is ignored so the other threads are still stopped.
            For Each thread_envoi As Thread In thread_envois
                Try
                    thread_envoi.Abort()
                Catch ex As Exception

                End Try
            Next

            For Each thread_reception As Thread In thread_recept
                Try
                    thread_reception.Abort()
                Catch ex As Exception

                End Try
            Next

            ' Tag(0) is the socket stored by enregistrer_infos_client, so only clients listed in
            ' LV_Clients_light have their socket closed here.
            For i As Integer = 0 To LV_Clients_light.Items.Count - 1
                Try
                    LV_Clients_light.Items(i).Tag(0).Close()
                Catch ex As Exception

                End Try
            Next
            Try
                MonSocketServeur.Close()
            Catch ex As Exception

            End Try

            thread_accept = Nothing

            ' ReDim without Preserve leaves one empty slot 0; after a restart the first accepted
            ' client gets index 1 again.
            ReDim thread_envois(0)
            ReDim thread_recept(0)
            ReDim envoi_en_cours(0)

            ' Both lists hold copies of each client item, so both are emptied for client_existe
            ' and the send loops.
            LV_Clients.Items.Clear()
            LV_Clients_light.Items.Clear()
        End If
    End Sub

    Private Sub Serveur_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        fermeture_lancee = True
        arreter_serveur()
    End Sub


    '------------------------------
    '--- Thread d'acceptation
    '------------------------------

    Private Sub thread_acceptation_clients()
        ' The loop never exits normally; an exception, usually from Accept or Abort during
        ' arreter_serveur, ends it through the Catch.
        Try
            While True

                Dim socket_client As System.Net.Sockets.Socket
                socket_client = MonSocketServeur.Accept() 'Bloqué ici sous le thread en attendant la prochaine connexion
                acceptation_clients(socket_client.RemoteEndPoint.ToString, socket_client)

                ' Each client grows envoi_en_cours, thread_recept and thread_envois by one, so the
                ' three share one index per client: from Length 1, the first client gets index 1.
                ReDim Preserve envoi_en_cours(envoi_en_cours.Length)
                envoi_en_cours(envoi_en_cours.Length - 1) = 0

                ReDim Preserve thread_recept(thread_recept.Length)
                thread_recept(thread_recept.Length - 1) = New Thread(AddressOf BackgroundThread_reception)
                thread_recept(thread_recept.Length - 1).IsBackground = True

                thread_recept(thread_recept.Length - 1).Start(New Object() {socket_client, thread_recept.Length - 1})

                ReDim Preserve thread_envois(thread_envois.Length)
                thread_envois(thread_envois.Length - 1) = New Thread(AddressOf BackgroundThread_envois)
                thread_envois(thread_envois.Length - 1).IsBackground = True
            End While

        Catch ex As Exception
            ' "And" checks both flags, so the box appears only when neither a manual stop nor
            ' closing caused the exception.
            If arret_lancer = False And fermeture_lancee = False Then MsgBox("Erreur lors du démarrage du thread d'acceptation des clients.", vbCritical)
        End Try
    End Sub

    Private Sub acceptation_clients(ByVal nom As String, ByVal socket As System.Net.Sockets.Socket)
        If Me.InvokeRequired Then
            Dim MyDelegate As New _acceptation_clients(AddressOf acceptation_clients)
            Me.Invoke(MyDelegate, New Object() {nom, socket})
        Else
            LBX_Logs.Items.Add("Le client " & nom & " vient de se connecter")
        End If
    End Sub

    ''' <summary>
    ''' Expects the XML XmlSerializer writes for a String() array; malformed input makes Deserialize
    ''' throw to the caller.
    ''' </summary>
    Public Function infos_client_from_xml(ByVal donnees_xml As String, ByVal sys_type As String) As String()
        Dim reader As New StringReader(donnees_xml)
        Dim serializer As New XmlSerializer(GetType(String()))
        Dim infos_client_recept As String()
        infos_client_recept = CType(serializer.Deserialize(reader), String())
        reader.Close()
        Return infos_client_recept
    End Function

    Private Sub enregistrer_infos_client(ByVal infos_client As String(), ByVal socket_client As System.Net.Sockets.Socket, ByVal case_num As Integer)
        If Me.InvokeRequired Then
            Dim MyDelegate As New _enregistrer_infos_client(AddressOf enregistrer_infos_client)
            Me.Invoke(MyDelegate, New Object() {infos_client, socket_client, case_num})
        Else
            Dim erreur_inscription As Boolean = False
            Dim erreur_inscription_contenu = "Une ou plusieurs erreurs se sont produites lors de l'authentification au serveur :"
            ' infos_client(6) must equal mdp either as is or as crypte_md5(mdp); "And" evaluates
            ' both sides. An array with fewer than seven entries throws here.
            If mdp <> infos_client(6) And crypte_md5(mdp) <> infos_client(6) Then
                erreur_inscription = True
                erreur_inscription_contenu += vbNewLine & " - Le mot de passe spécifié est incorrect"
            End If

            ' client_existe is declared As String, so its Boolean comes back as "True" or "False"
            ' and If converts it back.
            If client_existe(infos_client(0), LV_Clients) Then
                erreur_inscription = True
                erreur_inscription_contenu += vbNewLine & " - Ce pseudo est déjà utilisé par un autre client"
            End If


            If erreur_inscription = False Then
                ' notif_form grows by one per accepted client and keeps every window;
                ' notif_compteur is the next free index.
                ReDim Preserve notif_form(notif_compteur)
                notif_form(notif_compteur) = New Form_Notif()
                notif_form(notif_compteur).LB_IP.Text = infos_client(1)
                notif_form(notif_compteur).LB_Nom.Text = notif_form(notif_compteur).LB_Nom.Text.Replace("[Nom]", infos_client(0))
                notif_form(notif_compteur).LB_OS.Text = infos_client(3) & " " & infos_client(5)
                notif_form(notif_compteur).Text = "LorsaVex Chat Notification"
                notif_form(notif_compteur).Show()
                notif_compteur += 1

                ' Two separate items with the same columns and the same Tag {socket, case_num},
                ' since one ListViewItem can belong to only one ListView.
                Dim infos_lvitem As New ListViewItem(infos_client)
                infos_lvitem.Tag = New Object() {socket_client, case_num}
                LV_Clients_light.Items.Add(infos_lvitem)

                Dim infos_lvitem2 As New ListViewItem(infos_client)
                infos_lvitem2.Tag = New Object() {socket_client, case_num}
                LV_Clients.Items.Add(infos_lvitem2)

                ' Queued after the client is listed, so the list sent to everyone next already
                ' includes it.
                programmer_envoi("auth_ok", "Authentification réussie", socket_client, case_num)

                ' 0 "login", 1 "ip", 2 "os_type", 3 "os_name", 4 "os_version_num", 5 "os_version_type"
                distribution_liste_clients()

            Else
                MAJ_Logs("Erreur d'authentification pour le client """ & infos_client(0) & """ (" & infos_client(1) & ")")
                programmer_envoi("auth_error", erreur_inscription_contenu, socket_client, case_num)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first column of the item whose Tag(0) is this same Socket object, or "" when
    ''' none matches.
    ''' </summary>
    Private Function recup_nom_client_from_LV_via_socket(ByVal socket_client As Net.Sockets.Socket, ByVal LV As ListView)
        Dim nom_client_trouve As String = ""

        If Me.InvokeRequired Then
            Dim MyDelegate As Object = New _recup_nom_client_from_LV_via_socket(AddressOf recup_nom_client_from_LV_via_socket)
            Return Me.Invoke(MyDelegate, New Object() {socket_client, LV})
        End If

        Try
            For Each elm As ListViewItem In LV.Items
                If elm.Tag(0) Is socket_client Then
                    nom_client_trouve = elm.SubItems(0).Text
                    Return nom_client_trouve
                End If
            Next
            Return nom_client_trouve
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Shared, so it takes the ListView as argument; compares each item's first column with the
    ''' pseudo.
    ''' </summary>
    Public Shared Function client_existe(ByVal pseudo As String, ByVal liste_clients As ListView) As String
        If liste_clients.InvokeRequired Then
            Return DirectCast(liste_clients.Invoke(New Func(Of String)(Function() client_existe(pseudo, liste_clients))), String)
        Else
            Dim existe = False

            ' The loop does not stop at the first match; any match leaves existe True.
            For Each elm As ListViewItem In liste_clients.Items
                If elm.Text = pseudo Then
                    existe = True
                End If
            Next
            Return existe
        End If
    End Function

    Private Sub MAJ_Logs(ByVal texte As String)
        If Me.InvokeRequired Then
            Dim MyDelegate As New _MAJ_Logs(AddressOf MAJ_Logs)
            Me.Invoke(MyDelegate, New Object() {texte})
        Else
            LBX_Logs.Items.Add(texte)
        End If
    End Sub

    Private Sub save_chat_msg(ByVal texte As String)
        If Me.InvokeRequired Then
            Dim MyDelegate As New _save_chat_msg(AddressOf save_chat_msg)
            Me.Invoke(MyDelegate, New Object() {texte})

        Else
            ' A line break goes only between messages, so the chat never starts with a blank line.
            If TB_Chat_msg.Text <> "" Then TB_Chat_msg.Text &= vbNewLine
            TB_Chat_msg.Text &= texte
        End If
    End Sub

End Class

Imports System.Text
Imports System.IO
Imports System.IO.Directory
Imports System.Net.Sockets
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Resources

Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread and drives the download part of the status bar from two byte counts.
    ''' The reception thread calls it every 4000 chunks and once more when a file is complete, and
    ''' that last call, with transferer equal to total, puts the bar back to its idle state.
    ''' </summary>
    Public Sub MAJ_status_dl(ByVal transferer As Long, ByVal total As Long)

        ' Invoke re-enters this same method on the form's thread and blocks the caller until it
        ' returns, so a receiving thread waits for each update.
        If InvokeRequired Then
            Invoke(New _MAJ_status_dl(AddressOf MAJ_status_dl), transferer, total)
        Else
            TSSLB_dl_status.ToolTipText = "Etat : " & detect_appropriate_size(transferer, 2) & " / " & detect_appropriate_size(total, 2)

            If transferer < total Then

                ' A disabled label marks that no download is on display yet. Only that first call
                ' sets Maximum to the file size; later calls just move Value, which stays below
                ' Maximum because transferer < total in this branch.
                If TSSLB_dl_status.Enabled = False Then
                    TSSLB_dl_status.Enabled = True
                    TSSLB_dl_mask.Visible = False
                    TSPBR_dl_progress.Visible = True

                    TSPBR_dl_progress.Maximum = total
                End If

                TSPBR_dl_progress.Value = transferer
            Else

                ' Reached when transferer >= total: the tooltip is cleared, the bar is hidden and
                ' reset to 0 of 100, and the label is disabled again, so the next download goes
                ' through the first-call branch above.
                TSSLB_dl_status.ToolTipText = ""
                TSSLB_dl_status.Enabled = False
                TSSLB_dl_mask.Visible = True
                TSPBR_dl_progress.Visible = False

                TSPBR_dl_progress.Maximum = 100
                TSPBR_dl_progress.Value = 0

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows or hides the upload indicator for one file. With status_envoi True it shows the name
    ''' and size in the tooltip; with False it clears the tooltip and hides the bar. The receiver
    ''' calls it with False when a client sends fin_dl.
    ''' </summary>
    Public Sub MAJ_status_up(ByVal nom_fichier As String, ByVal total As Long, ByVal status_envoi As Boolean)
        If InvokeRequired Then
            Invoke(New _MAJ_status_up(AddressOf MAJ_status_up), nom_fichier, total, status_envoi)
        Else
            TSSLB_up_status.ToolTipText = "Envoi du fichier " & """" & nom_fichier & """" & " (" & detect_appropriate_size(total, 2) & ")"

            If status_envoi = True Then

                TSSLB_up_status.Enabled = True
                TSPBR_up_progress.Visible = True

            Else

                TSSLB_up_status.ToolTipText = ""
                TSSLB_up_status.Enabled = False
                TSPBR_up_progress.Visible = False

            End If
        End If
    End Sub

    '============================================================================================================================================

    Private Sub desactiver_ui(ByVal oui_ou_non As Boolean)
        ' True puts the form in its stopped state: message entry off, port and password editable,
        ' listen label hidden and client list timer stopped. False puts it in its running state.
        ' isConnected_socket calls it with True when it finds a closed socket.
        If InvokeRequired Then

            Dim MAJ_desactiver_ui As New _desactiver_ui(AddressOf desactiver_ui)
            Me.Invoke(MAJ_desactiver_ui, oui_ou_non)

        Else

            If oui_ou_non = True Then

                TB_Message.Enabled = False
                BT_Envoi.Enabled = False

                BT_Start.Text = "Démarrer le serveur"

                TB_Port.Enabled = True
                TB_Mdp.Enabled = True
                TSSLB_Listen_Port.Visible = False

                Timer_MAJ_liste_clients.Stop()
            Else

                TB_Message.Enabled = True
                BT_Envoi.Enabled = True

                BT_Start.Text = "Arrêter le serveur"

                TB_Port.Enabled = False
                TB_Mdp.Enabled = False
                TSSLB_Listen_Port.Visible = True

                Timer_MAJ_liste_clients.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts file sends in progress: each call with True counts one start and each call with False
    ''' one end, and the label shows starts minus ends; for example, three starts and one end show
    ''' "(2)".
    ''' </summary>
    Private Sub desactiver_ui_envoi_fichier(ByVal envoi_fichier_en_cours As Boolean)
        If InvokeRequired Then

            Dim MAJ_desactiver_ui_envoi_fichier As New _desactiver_ui_envoi_fichier(AddressOf desactiver_ui_envoi_fichier)
            Me.Invoke(MAJ_desactiver_ui_envoi_fichier, envoi_fichier_en_cours)

        Else

            ' Both counters only ever grow and are shared by every send, so they are changed and
            ' read under this lock.
            SyncLock VariableLock_desactiver_ui_envoi_fichier

                If envoi_fichier_en_cours = True Then
                    nbr_envois_fichiers_en_cours += 1
                Else
                    nbr_envois_fichiers_terminer += 1
                End If

                Dim nbr_envois_fichiers_en_cours_net As Integer = 0

                ' More ends than starts would give a negative count, so it is held at 0, which
                ' hides the label.
                If nbr_envois_fichiers_en_cours - nbr_envois_fichiers_terminer <= 0 Then

                    nbr_envois_fichiers_en_cours_net = 0
                Else

                    nbr_envois_fichiers_en_cours_net = nbr_envois_fichiers_en_cours - nbr_envois_fichiers_terminer
                End If

                If nbr_envois_fichiers_en_cours_net > 0 Then

                    TSSLB_up_status.Visible = True
                    TSSLB_up_status.Text = "Envoi de fichiers en cours (" & nbr_envois_fichiers_en_cours_net & ") ..."
                Else

                    TSSLB_up_status.Visible = False
                    TSSLB_up_status.Text = "Envoi de fichiers terminé(s) ..."
                End If

            End SyncLock

        End If
    End Sub

    '============================================================================================================================================


    Private Sub DeconnecterCeClientToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeconnecterCeClientToolStripMenuItem.Click

        ' One context menu serves both client lists. SourceControl tells which list was
        ' right-clicked, and each selected row's Tag(0) holds that client's socket. A menu opened
        ' from any other control does nothing.
        Dim controle_source As Control = CMS_gestion_clients.SourceControl

        If controle_source Is LV_Clients Then

            For Each Item As ListViewItem In LV_Clients.SelectedItems

                supprimer_client(Item.Tag(0))
            Next

        ElseIf controle_source Is LV_Clients_light Then

            For Each Item As ListViewItem In LV_Clients_light.SelectedItems

                supprimer_client(Item.Tag(0))
            Next
        Else
        End If

    End Sub

    ''' <summary>
    ''' Poll with SelectRead is true when data is waiting or the connection is closed. With no byte
    ''' Available only the closed case is left, and then the form is switched to its stopped state
    ''' and False is returned.
    ''' </summary>
    Private Function isConnected_socket(ByVal socket As Socket)

        If ((socket.Poll(1, SelectMode.SelectRead) And (socket.Available = 0))) Then

            desactiver_ui(True)

            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Removes every row holding this socket from both lists. The socket is closed only when a row
    ''' in LV_Clients_light matches it, and an exception from Close is swallowed, so the rows are
    ''' still removed.
    ''' </summary>
    Private Sub supprimer_client(ByVal socket As Socket)

        If LV_Clients_light.InvokeRequired Then

            Dim sc As New _supprimer_client(AddressOf supprimer_client)
            Me.Invoke(sc, socket)

        Else

            For Each Item As ListViewItem In LV_Clients_light.Items

                If Item.Tag(0) Is socket Then

                    LV_Clients_light.Items.Remove(Item)

                    Try
                        socket.Close()
                    Catch ex As Exception

                    End Try
                End If

            Next

            For Each Item As ListViewItem In LV_Clients.Items

                If Item.Tag(0) Is socket Then

                    LV_Clients.Items.Remove(Item)
                End If

            Next

        End If
    End Sub

    ''' <summary>
    ''' Shows a notification window for a client that left. It reads the client's rows in both
    ''' lists, so the receive loop calls it before supprimer_client removes them.
    ''' </summary>
    Private Sub deconnexion_du_client(ByVal socket_client As Socket)

        If InvokeRequired Then

            Dim dc As New _deconnexion_du_client(AddressOf deconnexion_du_client)
            Me.Invoke(dc, socket_client)

        Else

            Dim infos_client As String() = recup_infos_client_from_socket(socket_client, LV_Clients)

            ' notif_form grows by one slot per disconnection and keeps every window shown;
            ' notif_compteur is the next free index.
            ReDim Preserve notif_form(notif_compteur)
            notif_form(notif_compteur) = New Form_Notif

            ' Fields 1, 3 and 5 of the client's info array fill the address label and, joined with
            ' a space, the OS label.
            notif_form(notif_compteur).LB_IP.Text = infos_client(1)
            notif_form(notif_compteur).LB_Nom.Text = recup_nom_client_from_socket(socket_client, LV_Clients_light) & " s'est déconnecté"
            notif_form(notif_compteur).LB_OS.Text = infos_client(3) & " " & infos_client(5)
            notif_form(notif_compteur).Text = "LorsaVex Chat Notification"

            notif_form(notif_compteur).BackgroundImage = My.Resources.notif_3D_red_150pix
            notif_form(notif_compteur).Show()

            notif_compteur += 1
        End If

    End Sub

    ''' <summary>
    ''' Receive loop for one client, run on its own thread with parametres(0) the client socket and
    ''' parametres(1) its index. Each message is a header of exactly taille_header bytes, holding
    ''' UTF-8 text "type|body size|extra", followed by a body of that many bytes. The buffer is
    ''' resized after each read so that a Receive never takes bytes past the current message, which
    ''' keeps the next header at the start of the buffer.
    ''' </summary>
    Private Sub BackgroundThread_reception(ByVal parametres As Object)

        Dim MonSocketClient As Socket = parametres(0)
        Dim IndexSocketClient As Integer = parametres(1)
        ' The first read of each message uses a buffer exactly the header's size, so it holds the
        ' header and no body bytes.
        Dim tampon_reception(taille_header - 1) As Byte
        Dim transfert_en_cours As Boolean = True

        Dim status_header As String = Nothing
        Dim status_body As Integer = 0

        ' Infos fichier
        Dim nom_du_fichier As String = Nothing
        Dim nom_du_fichier_reception As String = Nothing
        Dim FichierRecu As System.IO.FileStream
        Dim total_reception As Integer = 0

        'Infos texte
        Dim message_recu_client As String = Nothing

        'Divers
        Dim ajouter_pause As Integer = 0
        Dim parametre_infos_client As String = Nothing
        Dim infos_client_xml As String = Nothing
        Dim header_recu_client As String = Nothing
        Dim premier_paquet As Boolean = True
        ' Décodeur UTF-8 de la réception : un caractère coupé entre deux morceaux reçus est gardé pour le morceau suivant
        Dim decodeur As Decoder = Encoding.UTF8.GetDecoder()

        Try


            Dim bytesRecus As Integer

            MAJ_Logs("Prêt à recevoir les messages des clients")

            While transfert_en_cours And MonSocketClient.Connected

                bytesRecus = MonSocketClient.Receive(tampon_reception)

                ' L'entête peut arriver en plusieurs morceaux : on attend tous ses octets avant de le lire
                While premier_paquet And bytesRecus > 0 And bytesRecus < taille_header
                    ' Reads the missing header bytes into the same buffer, after the bytes already
                    ' received. A 0 from this call also means the client closed, and it is passed
                    ' on as bytesRecus = 0.
                    Dim suite_entete As Integer = MonSocketClient.Receive(tampon_reception, bytesRecus, taille_header - bytesRecus, SocketFlags.None)
                    If suite_entete = 0 Then bytesRecus = 0 Else bytesRecus += suite_entete
                End While

                ' Receive returns 0 when the peer shuts the connection. The notification is shown
                ' only if client_connecter returns True for this socket in LV_Clients. Exit Sub
                ' still runs the Finally block, which closes a half-written file.
                If bytesRecus = 0 Then ' le client a fermé la connexion : on le retire, puis on quitte
                    If client_connecter(MonSocketClient, LV_Clients) Then deconnexion_du_client(MonSocketClient)
                    supprimer_client(MonSocketClient)
                    Exit Sub
                End If

                If premier_paquet = True Then

                    ' The whole buffer is decoded, and field 0, before the first "|", chooses the
                    ' case below. The header is parsed only on a message's first read; later reads
                    ' are body bytes.
                    header_recu_client = Encoding.UTF8.GetString(tampon_reception)
                    status_header = ""
                    status_body = 0
                    nom_du_fichier = ""
                    parametre_infos_client = ""
                    status_header = header_recu_client.Split("|")(0)

                End If

                ' A type not listed here reads no body. status_body stays 0, which equals
                ' total_reception, so the state is reset below and the next read is taken as a new
                ' header.
                Select Case status_header

                    Case "donnees"

                        ' Lecture de l'entête et capture de la taille des données

                        If premier_paquet = True Then

                            ' Int32.Parse throws on a malformed size field, which lands in the
                            ' Catch below as Case Else.
                            status_body = Int32.Parse(header_recu_client.Split("|")(1))
                            nom_du_fichier = header_recu_client.Split("|")(2)

                        End If

                        If premier_paquet = True Then

                            ' Path.GetFileName drops any folder part of the name the client sent,
                            ' so the file goes straight into ini_downloads_path. FileMode.Create
                            ' overwrites an existing file of the same name.
                            nom_du_fichier_reception = renommer_fichier(Path.GetFileName(nom_du_fichier))
                            FichierRecu = New System.IO.FileStream(ini_downloads_path & "\" & nom_du_fichier_reception, FileMode.Create)

                            ' With the header-sized first buffer this is 0, so the count starts at
                            ' 0 and the file gets its bytes from the reads that follow.
                            Dim taille_premier_paquet_fichier As Integer = bytesRecus - taille_header

                            FichierRecu.Write(tampon_reception, taille_header, taille_premier_paquet_fichier)
                            total_reception += taille_premier_paquet_fichier

                            save_chat_msg("Réception du fichier " & """" & nom_du_fichier_reception & """" & " (" & detect_appropriate_size(status_body, 2) & ") en cours de : " & recup_nom_client_from_socket(MonSocketClient, LV_Clients_light))
                            MAJ_Logs("Réception du fichier " & """" & nom_du_fichier_reception & """" & " (" & detect_appropriate_size(status_body, 2) & ") en cours de : " & recup_nom_client_from_socket(MonSocketClient, LV_Clients_light))

                        Else
                            FichierRecu.Write(tampon_reception, 0, bytesRecus)
                            total_reception += bytesRecus
                        End If

                        ' Progress is sent only every 4000 chunks because each call blocks on the
                        ' UI thread. With full 256-byte chunks that is one update per 1,024,000
                        ' bytes.
                        ajouter_pause += 1
                        If ajouter_pause = 4000 Then

                            MAJ_status_dl(total_reception, status_body)
                            ajouter_pause = 0


                        End If

                        ' Si tous les paquets ont été correctement reçu 
                        If total_reception = status_body Then

                            ' Called with total_reception equal to status_body, so the download
                            ' bar goes back to its idle state.
                            MAJ_status_dl(total_reception, status_body)
                            ajouter_pause = 0

                            FichierRecu.Close()

                            save_chat_msg("Réception du fichier " & """" & nom_du_fichier_reception & """" & " (" & detect_appropriate_size(status_body, 2) & ") terminée.")
                            MAJ_Logs("Réception du fichier " & """" & nom_du_fichier_reception & """" & " (" & detect_appropriate_size(status_body, 2) & ") terminée.")

                            ' The client is told the file arrived by a fin_dl message whose body
                            ' is "sent name|size", the same shape the fin_dl case below reads from
                            ' clients.
                            programmer_envoi("fin_dl", nom_du_fichier & "|" & status_body, MonSocketClient, IndexSocketClient)

                        End If

                    Case "infos_client"

                        ' Lecture de l'entête et capture de la taille des données
                        If premier_paquet = True Then
                            ' Field 2 of the header is passed, with the XML body, to
                            ' infos_client_from_xml once the body is complete.
                            status_body = Int32.Parse(header_recu_client.Split("|")(1))
                            parametre_infos_client = header_recu_client.Split("|")(2)

                        End If

                        ' Capture des données "dynamique" partie 1 car comporte entête
                        If premier_paquet = True Then

                            Dim taille_premier_paquet_texte As Integer = bytesRecus - taille_header
                            infos_client_xml += Encoding.UTF8.GetString(tampon_reception, taille_header, taille_premier_paquet_texte)

                            total_reception += taille_premier_paquet_texte ' Ajoute la taille du premier tampon reçu pour cette itération, au total reçu

                        Else

                            ' Capture des données "dynamique" partie 2 car sans entête
                            infos_client_xml += decoder_utf8(decodeur, tampon_reception, bytesRecus)

                            total_reception += bytesRecus
                        End If

                        If total_reception = status_body Then

                            ' Runs only once the whole body has been counted, so the XML is parsed
                            ' in one piece.
                            Dim infos_client As String() = infos_client_from_xml(infos_client_xml, parametre_infos_client)
                            enregistrer_infos_client(infos_client, MonSocketClient, IndexSocketClient)
                        End If

                        tampon_reception = New Byte(33) {}

                    Case "texte"


                        ' Lecture de l'entête et capture de la taille des données
                        If premier_paquet = True Then

                            status_body = Int32.Parse(header_recu_client.Split("|")(1))

                        End If

                        ' Réception du texte
                        If premier_paquet = True Then

                            Dim taille_premier_paquet_texte As Integer = bytesRecus - taille_header
                            ' The first chunk is empty here. Body chunks that follow go through
                            ' decodeur instead of GetString, so a multi-byte character split
                            ' across two reads is rebuilt instead of being decoded as two broken
                            ' halves.
                            message_recu_client += Encoding.UTF8.GetString(tampon_reception, taille_header, taille_premier_paquet_texte)

                            total_reception += taille_premier_paquet_texte ' Ajoute la taille du premier tampon reçu pour cette itération, au total reçu

                        Else

                            ' Capture des données "dynamique" partie 2 car sans entête
                            message_recu_client += decoder_utf8(decodeur, tampon_reception, bytesRecus)

                            total_reception += bytesRecus
                        End If

                        If total_reception = status_body Then

                            ' The line is saved with the sender's name from LV_Clients.
                            ' redistribution_msg then gets the sending socket and False, whereas
                            ' the server's own broadcast passes MonSocketServeur and True.
                            save_chat_msg(recup_nom_client_from_socket(MonSocketClient, LV_Clients) & " : " & message_recu_client)


                            redistribution_msg(MonSocketClient, message_recu_client, False)
                        End If

                    Case "fin_dl"

                        ' Lecture de l'entête et capture de la taille des données
                        If premier_paquet = True Then

                            status_body = Int32.Parse(header_recu_client.Split("|")(1))

                        End If

                        ' Réception du texte
                        If premier_paquet = True Then

                            Dim taille_premier_paquet_texte As Integer = bytesRecus - taille_header
                            message_recu_client += Encoding.UTF8.GetString(tampon_reception, taille_header, taille_premier_paquet_texte)

                            total_reception += taille_premier_paquet_texte ' Ajoute la taille du premier tampon reçu pour cette itération, au total reçu

                        Else

                            ' Capture des données "dynamique" partie 2 car sans entête
                            message_recu_client += decoder_utf8(decodeur, tampon_reception, bytesRecus)

                            total_reception += bytesRecus
                        End If

                        If total_reception = status_body Then

                            ' The body is "file name|size", the shape the server itself sends in
                            ' fin_dl after a download. Field 0 and field 1 name the file in the
                            ' chat line and then hide the upload indicator.
                            Dim message_recu_client_split As String() = message_recu_client.Split("|")

                            save_chat_msg("Envoi du fichier " & """" & message_recu_client_split(0) & """" & " (" & detect_appropriate_size(message_recu_client_split(1), 2) & ") terminé")

                            MAJ_status_up(message_recu_client_split(0), message_recu_client_split(1), False)
                        End If

                    Case "ask_maj_liste_clients"

                        ' Lecture de l'entête et capture de la taille des données
                        If premier_paquet = True Then

                            status_body = Int32.Parse(header_recu_client.Split("|")(1))

                        End If

                        ' Réception du texte
                        If premier_paquet = True Then

                            Dim taille_premier_paquet_texte As Integer = bytesRecus - taille_header
                            message_recu_client += Encoding.UTF8.GetString(tampon_reception, taille_header, taille_premier_paquet_texte)

                            total_reception += taille_premier_paquet_texte ' Ajoute la taille du premier tampon reçu pour cette itération, au total reçu

                        Else

                            ' Capture des données "dynamique" partie 2 car sans entête
                            message_recu_client += decoder_utf8(decodeur, tampon_reception, bytesRecus)

                            total_reception += bytesRecus
                        End If


                        ' The body is read only to keep the stream aligned; its content is not
                        ' used. Once it is complete, the client gets a maj_liste_clients reply.
                        If total_reception = status_body Then
                            programmer_envoi("maj_liste_clients", "from_ask_maj_liste_clients", MonSocketClient, IndexSocketClient)
                        End If


                End Select

                ' Redimentionnement du tableau avant traitement du nouveau socket
                If total_reception = status_body Then
                    ' The message is complete, so the next read must again take exactly one
                    ' header.
                    tampon_reception = New Byte(taille_header - 1) {} ' Elément générique

                Else
                    If premier_paquet = True Then

                        ' The next read takes at most 256 bytes and never more than what is left
                        ' of the body. For a 300-byte body the reads take 256 bytes, then 44. A
                        ' read that returns fewer bytes just leaves a smaller remainder for the
                        ' next buffer.
                        If status_body >= 256 Then
                            tampon_reception = New Byte(255) {} ' Option A : plus adapté aux connection à petit débit
                        Else
                            ' Only reached with a body of 1 to 255 bytes, since a 0-byte body
                            ' already counts as complete above.
                            tampon_reception = New Byte(status_body - 1) {} ' Option B : plus performante mais pas encore testé pour un serveur
                        End If
                    Else

                        If status_body - total_reception >= 256 Then
                            tampon_reception = New Byte(255) {} ' Option A : plus adapté aux connection à petit débit
                        Else

                            tampon_reception = New Byte(status_body - total_reception - 1) {} ' Option B
                        End If

                    End If
                End If

                premier_paquet = False

                ' Resets the state for the next message. Setting FichierRecu to Nothing keeps the
                ' Finally block from closing a finished file a second time.
                If total_reception = status_body Then

                    ' Un nouveau en tête est arrivé, donc premier_paquet = True pour la prise en charge du nouveau header
                    premier_paquet = True

                    FichierRecu = Nothing
                    total_reception = 0
                    bytesRecus = 0
                    header_recu_client = ""
                    status_header = ""
                    status_body = 0
                    infos_client_xml = ""
                    nom_du_fichier = ""
                    message_recu_client = ""


                Else
                End If

            End While

        Catch ex As Exception
            ' arret_lancer marks a stop requested by the server itself; errors are not reported
            ' then.
            If Not arret_lancer Then
                Dim erreur_recuperer As String = ex.Message
                ' Une connexion coupée (par le client ou en route) se reconnaît aussi à son code, quelle que soit la langue du système
                If TypeOf ex Is SocketException AndAlso {SocketError.ConnectionReset, SocketError.ConnectionAborted}.Contains(CType(ex, SocketException).SocketErrorCode) Then erreur_recuperer = "Une connexion existante a dû être fermée par l’hôte distant"
                ' Errors are told apart by their message text, which is in the system's language.
                ' The line above turns reset and aborted connections into the French text, so they
                ' reach the cleanup case.
                Select Case erreur_recuperer
                    Case "Le thread a été abandonné."

                    Case "Une connexion existante a dû être fermée par l’hôte distant"

                        ' Same cleanup as a 0-byte Receive: notify, then remove the rows and close
                        ' the socket.
                        If client_connecter(MonSocketClient, LV_Clients) Then
                            deconnexion_du_client(MonSocketClient)

                        Else

                        End If

                        supprimer_client(MonSocketClient)

                    Case "Une connexion établie a été abandonnée par un logiciel de votre ordinateur hôte"

                    Case Else
                        ' Any other error, a malformed header included, shows this box and ends
                        ' this client's thread.
                        MsgBox("Erreur lors de la réception des données")
                End Select

            End If

        Finally
            ' Un fichier en cours de réception est refermé si la connexion s'arrête
            If FichierRecu IsNot Nothing Then FichierRecu.Close()
        End Try

    End Sub

    ' Décode les octets reçus ; le décodeur garde la fin d'un caractère coupé pour le morceau suivant
    Private Function decoder_utf8(ByVal decodeur As Decoder, ByVal octets As Byte(), ByVal nombre As Integer) As String
        ' GetCharCount leaves the decoder's state unchanged and GetChars updates it, so the bytes
        ' of an incomplete trailing character stay inside decodeur and are joined to the start of
        ' the next call. For example, a 256-byte chunk holding "a" followed by two-byte "é"
        ' characters ends on the first byte of an "é". This call returns "a" and 127 "é", and the
        ' next call starts with the completed "é".
        Dim caracteres(decodeur.GetCharCount(octets, 0, nombre) - 1) As Char
        decodeur.GetChars(octets, 0, nombre, caracteres, 0)
        Return New String(caracteres)
    End Function

    Private Sub BT_Envoi_Click(sender As System.Object, e As System.EventArgs) Handles BT_Envoi.Click


        ' The text is sent even when empty. With broadcast checked it goes to every client through
        ' redistribution_msg; otherwise it goes only to the first selected row, whose Tag(0) is
        ' the socket and Tag(1) the index passed to programmer_envoi. The box is cleared only when
        ' something was sent.
        Dim contenu_a_envoyer As String = TB_Message.Text

        ' With no client row, the message box is shown and the text is kept.
        If LV_Clients_light.Items.Count <= 0 Then
            MsgBox("Impossible d'envoyer ce message car aucun client n'est actuellement connecté à votre serveur", MsgBoxStyle.Exclamation, "Aucun client n'est connecté au serveur")

        Else

            If CBOX_Envoi_broadcast.Checked = True Then

                redistribution_msg(MonSocketServeur, contenu_a_envoyer, True)
                TB_Message.Text = ""
            Else


                If LV_Clients_light.SelectedItems.Count > 0 Then

                    programmer_envoi("texte", contenu_a_envoyer, LV_Clients_light.SelectedItems(0).Tag(0), LV_Clients_light.SelectedItems(0).Tag(1))
                    TB_Message.Text = ""

                Else
                    MsgBox("Veuillez sélectionner un client avant d'envoyer un message")
                End If
            End If
        End If

    End Sub


    Private Sub TB_Chat_msg_TextChanged(sender As System.Object, e As System.EventArgs) Handles TB_Chat_msg.TextChanged

        ' Moving the selection to the end and scrolling to the caret keeps the newest chat line in
        ' view after each change.
        TB_Chat_msg.SelectionStart = TB_Chat_msg.Text.Length
        TB_Chat_msg.SelectionLength = TB_Chat_msg.Text.Length

        TB_Chat_msg.ScrollToCaret()
        TB_Chat_msg.Refresh()

    End Sub

    Private Sub TB_Message_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TB_Message.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SuppressKeyPress keeps Enter from reaching the text box. The click handler ignores
            ' its arguments, so Nothing is passed for both.
            e.SuppressKeyPress = True
            BT_Envoi_Click(Nothing, Nothing)
        End If
    End Sub


End Class

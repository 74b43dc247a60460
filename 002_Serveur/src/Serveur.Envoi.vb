' Builds and sends the server's framed messages, and runs the send-side controls of the form.
' envoi_infos turns a type and its parameters into one buffer: a UTF-8 header of "|"-separated
' fields, starting with the type and the payload byte count and padded with underscores by
' normaliser_header, followed by the payload bytes. That buffer goes out in one Socket.Send. The
' list, message and file distribution methods walk LV_Clients on the UI thread and pass a type,
' the parameters, and each item's Tag(0) socket and Tag(1) to programmer_envoi; message and file
' distribution skip the source socket. The checkbox, list and button handlers keep broadcast and a
' selection in LV_Clients_light exclusive of each other, and enable the send controls only when
' there is a target.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Management

Partial Public Class Serveur
    Inherits System.Windows.Forms.Form


#Region "Fonctions et sous routines liées à l'envoi d'informations"

    ''' <summary>
    ''' Builds one buffer of padded header bytes followed by payload bytes and sends it with a
    ''' single Send on client_socket; client_nom is used only in debug logs. Any exception, from
    ''' reading the file to the send, is caught and only reported by a message box, so callers get
    ''' no sign of failure.
    ''' </summary>
    Sub envoi_infos(ByVal header_type As String, ByVal params As String, ByVal client_socket As Socket, ByVal client_nom As String)

        Dim header As String
        Dim tampon_arrondie As String
        Dim taille_final As Integer = 0
        Dim octets() As Byte
        Dim octets2() As Byte
        Dim final_buffer() As Byte

        Try
            taille_final = 0
            header = ""
            tampon_arrondie = ""
            final_buffer = Nothing

            ' Each branch sets header (used for logs), tampon_arrondie (the padded header) and
            ' final_buffer; only final_buffer is sent.
            Select Case header_type

                Case "donnees"
                    If debug = True Then
                        MAJ_Logs("envoi de données")
                    End If

                    Dim fichier As String = ""
                    fichier = params
                    Dim myFileInfo As FileInfo = New FileInfo(fichier)
                    ' CInt throws OverflowException for a file longer than Integer.MaxValue bytes,
                    ' which the Catch below turns into the generic error box, and nothing is sent.
                    Dim taille_octet As Integer = CInt(myFileInfo.Length)
                    taille_final = CInt(myFileInfo.Length)
                    Dim nomFichier As String = Path.GetFileName(fichier)
                    ' Example: a 1200-byte C:\docs\a.txt gives "donnees|1200|a.txt|" before
                    ' padding; only the file name, not its folder, is put in the header.
                    header = header_type & "|" & taille_final & "|" & nomFichier & "|"
                    tampon_arrondie = normaliser_header(header)

                    ' Status and chat are updated before the file is read, so they still show the
                    ' transfer if reading fails afterwards.
                    MAJ_status_up(nomFichier, taille_octet, True)
                    save_chat_msg("Envoi du fichier """ & nomFichier & """" & " (" & detect_appropriate_size(taille_octet, 2) & ") à " & recup_nom_client_from_socket(client_socket, Me.LV_Clients_light) & " en cours ...")

                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    ' The whole file is read into memory and copied again behind the header, so
                    ' about twice the file size is held during the send.
                    octets2 = File.ReadAllBytes(fichier)
                    final_buffer = octets.Concat(octets2).ToArray
                    MAJ_Logs("Envoi du fichier """ & nomFichier & """" & " (" & detect_appropriate_size(taille_octet, 2) & ")")


                Case "distrib_donnees"
                    If debug = True Then
                        MAJ_Logs("envoi de données (distribution)")
                    End If

                    Dim fichier As String = ""
                    Dim dossier_nom As String = ""
                    ' params must be "label|path": index 0 becomes an extra header field and index
                    ' 1 is the file to read. distribution_fichier passes "Serveur|C:\x\a.txt",
                    ' giving "distrib_donnees|<size>|Serveur|a.txt|". A params with no "|" makes
                    ' index 1 throw IndexOutOfRangeException, which is caught below.
                    fichier = params.Split("|")(1)
                    dossier_nom = params.Split("|")(0) + "|"
                    Dim myFileInfo As FileInfo = New FileInfo(fichier)
                    Dim taille_octet As Integer = CInt(myFileInfo.Length)
                    taille_final = CInt(myFileInfo.Length)
                    Dim nomFichier As String = Path.GetFileName(fichier)
                    header = header_type & "|" & taille_final & "|" & dossier_nom & nomFichier & "|"
                    tampon_arrondie = normaliser_header(header)

                    MAJ_status_up(nomFichier, taille_octet, True)
                    save_chat_msg("Envoi du fichier """ & nomFichier & """" & " (" & detect_appropriate_size(taille_octet, 2) & ") à " & recup_nom_client_from_socket(client_socket, Me.LV_Clients_light) & " en cours ...")

                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    octets2 = File.ReadAllBytes(fichier)
                    final_buffer = octets.Concat(octets2).ToArray
                    MAJ_Logs("Envoi du fichier """ & nomFichier & """" & " (" & detect_appropriate_size(taille_octet, 2) & ") à " & recup_nom_client_from_socket(client_socket, Me.LV_Clients_light) & " en cours ...")


                Case "fin_dl"
                    If debug = True Then
                        MAJ_Logs("Envoi de la notification de fin de téléchargement")
                    End If

                    ' params is sent twice, as a header field and as the payload whose UTF-8 byte
                    ' count is the size field: params "a.txt" gives a header starting
                    ' "fin_dl|5|a.txt|".
                    octets2 = Encoding.UTF8.GetBytes(params)
                    taille_final = octets2.Length
                    header = header_type & "|" & taille_final & "|" & params & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray


                Case "texte"
                    save_chat_msg("Serveur : " & params)
                    If debug = True Then
                        MAJ_Logs("Envoi du message : " & params)
                    End If

                    ' The size field is the UTF-8 byte count, not the character count: "été" gives
                    ' 5, not 3.
                    octets2 = Encoding.UTF8.GetBytes(params)
                    taille_final = octets2.Length
                    ' The header carries the type and the size; the text is the payload only.
                    header = header_type & "|" & taille_final & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray


                Case "redistrib_texte"
                    If debug = True Then
                        MAJ_Logs("Redistribution du message : " & params)
                    End If

                    ' For redistribution, params is "sender name|text". Both parts go into the
                    ' payload; the header carries the type and the size.
                    octets2 = Encoding.UTF8.GetBytes(params)
                    ' Example: "Serveur|salut" gives size 13 and the header "redistrib_texte|13|"
                    ' before padding.
                    taille_final = octets2.Length
                    header = header_type & "|" & taille_final & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray

                Case "auth_error"
                    If debug = True Then
                        MAJ_Logs("Envoi du message : " & params)
                    End If

                    ' Same layout as fin_dl: params is both a header field and the payload.
                    octets2 = Encoding.UTF8.GetBytes(params)
                    taille_final = octets2.Length
                    header = header_type & "|" & taille_final & "|" & params & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray

                Case "auth_ok"
                    If debug = True Then
                        MAJ_Logs("Envoi du message : " & params)
                    End If

                    ' Same layout as fin_dl and auth_error.
                    octets2 = Encoding.UTF8.GetBytes(params)
                    taille_final = octets2.Length
                    header = header_type & "|" & taille_final & "|" & params & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray

                Case "maj_liste_clients"
                    If debug = True Then
                        MAJ_Logs("Envoi de la liste des clients")
                    End If

                    ' The list read from LV_Clients is sent as the XML text from
                    ' tableau_string_to_xml, and the size field counts that XML's UTF-8 bytes.
                    Dim le_tableau() As String = recup_liste_clients(Me.LV_Clients)
                    Dim mon_tableau_xml = tableau_string_to_xml(le_tableau)

                    ' GetType.ToString on a String array yields "System.String[]", which becomes
                    ' the fourth header field.
                    Dim type_du_tableau As String = le_tableau.GetType.ToString
                    Dim requete_type_du_tableau = ""
                    ' Only the exact value "from_ask_maj_liste_clients" marks the list "demandee";
                    ' any other params, including what distribution_liste_clients passes, marks it
                    ' "transparente".
                    If params = "from_ask_maj_liste_clients" Then
                        requete_type_du_tableau = "demandee"
                    Else
                        requete_type_du_tableau = "transparente"
                    End If

                    octets2 = Encoding.UTF8.GetBytes(mon_tableau_xml)
                    taille_final = octets2.Length

                    header = header_type & "|" & taille_final & "|" & requete_type_du_tableau & "|" & type_du_tableau & "|"
                    tampon_arrondie = normaliser_header(header)
                    octets = Encoding.UTF8.GetBytes(tampon_arrondie)
                    final_buffer = octets.Concat(octets2).ToArray


                Case Else
                    ' An unknown type only shows this box and leaves final_buffer as Nothing
                    ' before the send below.
                    MsgBox("Type de données inconnu !" & vbCrLf & "Etes-vous sûr d'utiliser le serveur ""LorsaVex Chat"" pour communiquer avec le client ?", MsgBoxStyle.Exclamation, "Type de données inconnu")

            End Select

            ' The logged header is the unpadded one, so logs show the fields without underscores.
            If debug = True Then
                MAJ_Logs("envoi en cours " & header & " au client : " & client_nom)
            End If
            ' One Send per message: header and payload travel in the same buffer, the payload
            ' directly after the padded header.
            client_socket.Send(final_buffer)

            If debug = True Then
                MAJ_Logs("envoi " & header & " terminé")
            End If

        Catch ex As Exception
            MsgBox("Erreur lors de l'envoi du message au client.")

        End Try

    End Sub

    ''' <summary>
    ''' Parameterless delegate used to re-call distribution_liste_clients through Me.Invoke.
    ''' </summary>
    Private Delegate Sub _distribution_liste_clients()
    ''' <summary>
    ''' Re-enters itself on the UI thread because it walks LV_Clients.Items. Each item's Tag holds
    ''' the client socket at index 0 and its send slot number at index 1.
    ''' </summary>
    Private Sub distribution_liste_clients()
        If Me.LV_Clients.InvokeRequired Then
            Dim d As New _distribution_liste_clients(AddressOf distribution_liste_clients)
            ' Invoke blocks the calling thread until the UI-thread call returns.
            Me.Invoke(d, New Object() {})
        Else

            For Each item_client As ListViewItem In Me.LV_Clients.Items
                ' Every item in LV_Clients is scheduled, with no source socket skipped.
                programmer_envoi("maj_liste_clients", "", item_client.Tag(0), item_client.Tag(1))
            Next

        End If
    End Sub

    ''' <summary>
    ''' The delegate carries serveur_source explicitly, because the method's Optional default does
    ''' not apply when it is called through Invoke.
    ''' </summary>
    Private Delegate Sub _redistribution_msg(ByVal socket_source As Socket, ByVal texte_recu As String, ByVal serveur_source As Boolean)
    ''' <summary>
    ''' Sends texte_recu to every client except the one holding socket_source. A server message is
    ''' written to the chat once and labelled "Serveur"; a client message is labelled with the
    ''' sender's name looked up in LV_Clients.
    ''' </summary>
    Private Sub redistribution_msg(ByVal socket_source As Socket, ByVal texte_recu As String, Optional ByVal serveur_source As Boolean = False)
        If Me.LV_Clients.InvokeRequired Then
            Dim d As New _redistribution_msg(AddressOf redistribution_msg)
            Me.Invoke(d, New Object() {socket_source, texte_recu, serveur_source})
        Else

            If serveur_source = True Then
                save_chat_msg("Serveur : " & texte_recu)
            End If

            For Each item_client As ListViewItem In Me.LV_Clients.Items
                ' IsNot compares references, so only the item holding the very Socket object of
                ' the sender is skipped; a socket that matches no item lets every client receive
                ' the text.
                If item_client.Tag(0) IsNot socket_source Then

                    If serveur_source = True Then
                        programmer_envoi("redistrib_texte", "Serveur|" & texte_recu, item_client.Tag(0), item_client.Tag(1))
                    Else
                        ' Example: a client listed as "PC1" sending "salut" is scheduled as
                        ' "PC1|salut".
                        programmer_envoi("redistrib_texte", recup_nom_client_from_socket(socket_source, Me.LV_Clients) & "|" & texte_recu, item_client.Tag(0), item_client.Tag(1))
                    End If

                End If
            Next

        End If
    End Sub

    Private Delegate Sub _distribution_fichier(ByVal socket_source As Socket, ByVal chemin_fichier As String, ByVal serveur_source As Boolean)
    ''' <summary>
    ''' Only server-originated files are scheduled, as "distrib_donnees" labelled "Serveur". With
    ''' serveur_source False, the message box appears once for each client other than the source and
    ''' nothing is scheduled.
    ''' </summary>
    Private Sub distribution_fichier(ByVal socket_source As Socket, ByVal chemin_fichier As String, Optional ByVal serveur_source As Boolean = False)
        If Me.LV_Clients.InvokeRequired Then
            Dim d As New _distribution_fichier(AddressOf distribution_fichier)
            Me.Invoke(d, New Object() {socket_source, chemin_fichier, serveur_source})
        Else
            For Each item_client As ListViewItem In Me.LV_Clients.Items
                ' When called from BT_envoi_fichier_Click the source is MonSocketServeur, so only
                ' an item holding that same Socket object would be skipped.
                If item_client.Tag(0) IsNot socket_source Then
                    If serveur_source = True Then
                        programmer_envoi("distrib_donnees", "Serveur" & "|" & chemin_fichier, item_client.Tag(0), item_client.Tag(1))
                    Else
                        MsgBox("La redistribution de fichiers n'est pas implémentée pour des raisons de sécurité")
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub LV_Clients_light_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LV_Clients_light.SelectedIndexChanged
        maj_selection_destinataire()
    End Sub

    ''' <summary>
    ''' Checking broadcast clears any selection, which raises SelectedIndexChanged and runs
    ''' maj_selection_destinataire once before the call below.
    ''' </summary>
    Private Sub CBOX_Envoi_broadcast_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBOX_Envoi_broadcast.CheckedChanged
        If CBOX_Envoi_broadcast.Checked = True Then
            Me.LV_Clients_light.SelectedItems.Clear()
        End If
        maj_selection_destinataire()
    End Sub

    ''' <summary>
    ''' A selection wins over broadcast and unchecks it; the send controls are then enabled for
    ''' broadcast or a selection, and disabled when there is neither.
    ''' </summary>
    Private Sub maj_selection_destinataire()
        Dim texte As String = "     "

        If Me.LV_Clients_light.SelectedItems.Count > 0 Then
            ' When broadcast was checked, unchecking it raises CheckedChanged, which calls this
            ' method again; that nested run sees a selection and sets the targeted state, and this
            ' run then sets the same state. Setting Checked to False when it is already False
            ' raises no event, so the recursion stops there.
            Me.CBOX_Envoi_broadcast.Checked = False
        End If

        If Me.CBOX_Envoi_broadcast.Checked = True Then
            Me.BT_Envoi.Enabled = True
            Me.TB_Message.Enabled = True
            Me.BT_Parcourir_envoi.Enabled = True
            Me.BT_envoi_fichier.Enabled = True
            Me.TB_Fichier_a_envoyer.Enabled = True


            Me.LB_msg_envoyer_a.Text = texte & "Ce message sera envoyé à tout le monde"
            Me.LB_msg_envoyer_a.Image = My.Resources._public
            Me.LB_fichier_envoyer_a.Text = texte & "Ce fichier sera envoyé à tout le monde"
            Me.LB_fichier_envoyer_a.Image = My.Resources._public

        Else
            If Me.LV_Clients_light.SelectedItems.Count = 0 Then
                Me.BT_Envoi.Enabled = False
                Me.TB_Message.Enabled = False
                Me.BT_Parcourir_envoi.Enabled = False
                Me.BT_envoi_fichier.Enabled = False
                Me.TB_Fichier_a_envoyer.Enabled = False

                Me.LB_msg_envoyer_a.Text = texte & "Aucun destinataire sélectionné"
                Me.LB_msg_envoyer_a.Image = My.Resources.check_no
                Me.LB_fichier_envoyer_a.Text = texte & "Aucun destinataire sélectionné"
                Me.LB_fichier_envoyer_a.Image = My.Resources.check_no
            Else
                Me.BT_Envoi.Enabled = True
                Me.TB_Message.Enabled = True
                Me.BT_Parcourir_envoi.Enabled = True
                Me.BT_envoi_fichier.Enabled = True
                Me.TB_Fichier_a_envoyer.Enabled = True

                ' Only the first selected item is named, matching BT_envoi_fichier_Click, which
                ' sends to SelectedItems(0) alone.
                Me.LB_msg_envoyer_a.Text = texte & "Ce message sera envoyé uniquement à : " & Me.LV_Clients_light.SelectedItems.Item(0).Text
                Me.LB_msg_envoyer_a.Image = My.Resources.attention
                Me.LB_fichier_envoyer_a.Text = texte & "Ce fichier sera envoyé uniquement à : " & Me.LV_Clients_light.SelectedItems.Item(0).Text
                Me.LB_fichier_envoyer_a.Image = My.Resources.attention
            End If
        End If

    End Sub

    Private Sub LinkLB_plus_infos_envoi_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLB_plus_infos_envoi.LinkClicked
        MsgBox("Etant donné qu'il n'existe qu'une seule connexion pour chaque client, il est pour le moment impossible d'envoyer des messages au(x) client(s) concerné(s) tant que le transfert du fichier n'est pas terminé." & vbCrLf & vbCrLf & "Néanmoins, il vous sera toujours possible de communiquer avec les autres clients connectés à votre serveur." & vbCrLf & "Les messages envoyés par le serveur et par les clients seront automatiquement envoyés au(x) client(s) concerné(s) par le transfert de fichier, une fois ce transfert terminé.", vbInformation + vbOKOnly, "Informations sur la limitation pour les transferts de fichiers")
    End Sub

    Private Sub BT_Parcourir_envoi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Parcourir_envoi.Click
        If TB_Fichier_a_envoyer.Text = "" Then
            ' With no file chosen yet the dialog opens in ini_uploads_path; otherwise it opens in
            ' the folder of the current path.
            OFD_Choix_envoi_fichier.InitialDirectory = ini_uploads_path
        Else
            OFD_Choix_envoi_fichier.InitialDirectory = System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)
        End If

        Dim retour As DialogResult = OFD_Choix_envoi_fichier.ShowDialog

        If retour = Windows.Forms.DialogResult.OK Then
            TB_Fichier_a_envoyer.Text = OFD_Choix_envoi_fichier.FileName
            OFD_Choix_envoi_fichier.InitialDirectory = System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)
        End If
    End Sub

    ''' <summary>
    ''' Checks in order: at least one client in LV_Clients_light, a non-empty path, an existing
    ''' folder and an existing file. The path box is cleared only after the file has been passed on,
    ''' so after any error message the user keeps the typed path.
    ''' </summary>
    Private Sub BT_envoi_fichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_envoi_fichier.Click
        If Me.LV_Clients_light.Items.Count <= 0 Then
            MsgBox("Impossible d'envoyer un fichier car aucun client n'est actuellement connecté à votre serveur.", vbOKOnly + vbExclamation, "Aucun client n'est connecté au serveur")
        ElseIf Me.TB_Fichier_a_envoyer.Text = "" Then
            MsgBox("Aucun fichier à envoyer", vbOKOnly + vbExclamation, "Aucun fichier à envoyer")
        Else
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Me.TB_Fichier_a_envoyer.Text)) Then
                If File.Exists(Me.TB_Fichier_a_envoyer.Text) Then
                    Dim fichier_a_envoyer As String = Me.TB_Fichier_a_envoyer.Text

                    If Me.CBOX_Envoi_broadcast.Checked = True Then
                        ' Broadcast goes through distribution_fichier with serveur_source True,
                        ' which walks LV_Clients rather than LV_Clients_light.
                        distribution_fichier(MonSocketServeur, fichier_a_envoyer, True)
                        TB_Fichier_a_envoyer.Text = ""
                    Else
                        If Me.LV_Clients_light.SelectedItems.Count > 0 Then
                            ' The selected item's Tag(0) socket and Tag(1) are passed as they are.
                            programmer_envoi("donnees", fichier_a_envoyer, Me.LV_Clients_light.SelectedItems(0).Tag(0), Me.LV_Clients_light.SelectedItems(0).Tag(1))
                            TB_Fichier_a_envoyer.Text = ""
                        Else
                            MsgBox("Veuillez sélectionner le client auquel vous souhaitez envoyer ce fichier", vbOKOnly + vbExclamation, "Aucun client sélectionné")
                        End If
                    End If

                Else
                    MsgBox("Le fichier sélectionné n'existe pas", vbOKOnly + vbExclamation, "Le fichier n'existe pas")
                End If
            Else
                MsgBox("Le fichier sélectionné n'existe pas", vbOKOnly + vbExclamation, "Le fichier n'existe pas")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a file name, not a full path, that does not yet exist in ini_downloads_path. For
    ''' example, if "photo.jpg" and "photo (1).jpg" exist, it returns "photo (2).jpg".
    ''' </summary>
    Private Function renommer_fichier(ByVal nom_fichier As String)
        Dim nom_modifie As String = ""
        Dim mon_compteur As Integer = 1
        ' Name and extension are split from the joined path; GetExtension keeps only the part
        ' after the last dot, so "archive.tar.gz" becomes "archive.tar (1).gz".
        Dim nom_sans_extension As String = System.IO.Path.GetFileNameWithoutExtension(ini_downloads_path & "\" & nom_fichier)
        Dim extension As String = System.IO.Path.GetExtension(ini_downloads_path & "\" & nom_fichier)

        ' A name not yet present is returned unchanged; otherwise the counter starts at 1 and
        ' rises, with no upper limit, until a free " (n)" name is found.
        If System.IO.File.Exists(ini_downloads_path & "\" & nom_fichier) Then
            While System.IO.File.Exists(ini_downloads_path & "\" & nom_sans_extension & " (" & mon_compteur & ")" & extension)
                mon_compteur = mon_compteur + 1
            End While
            nom_modifie = nom_sans_extension & " (" & mon_compteur & ")" & extension
        Else
            nom_modifie = nom_fichier
        End If

        Return nom_modifie
    End Function


    ''' <summary>
    ''' Pads the header with "_" until it is at least taille_header UTF-8 bytes. Each "_" is one
    ''' byte, so a shorter header ends at exactly 223 bytes. For example, "texte|5|" is 8
    ''' bytes and gets 215 underscores. A header already 223 bytes or longer is returned unchanged.
    ''' </summary>
    Public Function normaliser_header(ByVal header As String)
        Dim testheader As String = header
        ' Counts UTF-8 bytes, not characters, so non-ASCII names pad correctly:
        ' "donnees|10|é.txt|" is 17 characters but 18 bytes.
        Dim longheader As Integer = Encoding.UTF8.GetByteCount(testheader)


        ' The whole string is recounted after each added "_". Because envoi_infos encodes the
        ' result with the same UTF-8 encoding, the header bytes it sends equal this count.
        While (longheader < taille_header)
            testheader = testheader & "_"
            longheader = Encoding.UTF8.GetByteCount(testheader)
        End While

        Return testheader
    End Function


#End Region

End Class

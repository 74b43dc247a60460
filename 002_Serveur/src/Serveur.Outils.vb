Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices
Imports System.Media
Imports System.Net.NetworkInformation
Imports System.Management
Imports System.Security.Cryptography

Partial Public Class Serveur
    Inherits System.Windows.Forms.Form

#Region " gestion des threads "


    Private Sub redemarrer_thread_envoi(ByVal socket As  Socket, ByVal case_num As Integer)
        ' Holding the lock makes the check of the slot's thread and its replacement one step for
        ' all callers.
        SyncLock VariableLock
            'sert a savoir si un thread est en cours ou non (si oui, il evite de lancer la fonction)
            If thread_envois(case_num) Is Nothing OrElse Not thread_envois(case_num).IsAlive Then
                thread_envois(case_num) = New Thread(AddressOf BackgroundThread_envois)
                thread_envois(case_num).IsBackground = True
                ' The socket and slot are passed in one array. BackgroundThread_envois reads them
                ' back by position 0 and 1, so the order must match.
                thread_envois(case_num).Start(New Object() {socket, case_num})
            End If
        End SyncLock
    End Sub

    '------------ THREAD ENVOI ----------------------
    'thread d'envois
    Private Sub BackgroundThread_envois(ByVal parametres As Object)
        Dim socket_client As System.Net.Sockets.Socket = parametres(0)
        Dim case_num As Integer = parametres(1)

        ' Each slot keeps its own cursor into the one shared queue, and the loop runs until that
        ' cursor reaches the queue's length. The length is read again on every pass, so tasks
        ' appended while this thread runs are still sent.
reprise:
        Do While (envoi_en_cours(case_num) < liste_envoi_bis.Length) And (envoi_en_cours(case_num) <> liste_envoi_bis.Length)
            If liste_envoi_bis Is Nothing Then
                Return
            End If

            If (envoi_en_cours(case_num) < liste_envoi_bis.Length) And (envoi_en_cours(case_num) <> liste_envoi_bis.Length) Then
            Else
                Return
            End If

            If (envoi_en_cours(case_num) < liste_envoi_bis.Length) And (envoi_en_cours(case_num) <> liste_envoi_bis.Length) Then
                Dim une_tache As envoi
                SyncLock VariableLock ' la tâche est lue une fois remplie par programmer_envoi
                    une_tache = liste_envoi_bis(envoi_en_cours(case_num))
                End SyncLock

                ' Every slot's thread walks the whole queue and sends only the tasks queued for
                ' its own socket. Tasks for other clients are passed over.
                If (socket_client Is une_tache.socket_client) Then
                    envoi_infos(une_tache.header_type, une_tache.params, une_tache.socket_client, une_tache.nom_client)

                    envoi_en_cours(case_num) += 1
                Else
                    ' The cursor moves on in both branches, so a task for another socket is not
                    ' looked at again by this slot.
                    envoi_en_cours(case_num) += 1
                End If
            End If

        Loop

        ' Sous le même verrou que redemarrer_thread_envoi : une tâche ajoutée pendant la fin de la boucle est
        ' encore envoyée ici ; sinon l'emplacement est libéré et le prochain ajout démarre un nouveau thread.
        SyncLock VariableLock
            If envoi_en_cours(case_num) < liste_envoi_bis.Length Then GoTo reprise
            thread_envois(case_num) = Nothing
        End SyncLock

        'temporiser pour eviter les blocages d'affichage de LB_Logs (thread "pratiquement" droppé et la console du serveur se fige)
        System.Threading.Thread.Sleep(1000)
    End Sub

    Delegate Sub _programmer_envoi(ByVal header_type As String, ByVal params As String, ByVal socket_client As System.Net.Sockets.Socket, ByVal case_num As Integer)
    Public Sub programmer_envoi(ByVal header_type As String, ByVal params As String, ByVal socket_client As System.Net.Sockets.Socket, ByVal case_num As Integer)
        If Me.InvokeRequired Then
            ' Appending runs on the UI thread, so calls from several threads are applied one at a
            ' time, and the ListView is read on its own thread.
            Me.Invoke(New _programmer_envoi(AddressOf programmer_envoi), header_type, params, socket_client, case_num)
        Else
            ' The queue grows by one entry per call and is not shrunk here. This keeps each slot's
            ' cursor in envoi_en_cours pointing at the same tasks. The send threads read the new
            ' entry under the same lock, so never before it is filled.
            SyncLock VariableLock
                ReDim Preserve liste_envoi_bis(liste_envoi_bis_cptr)
                Dim temp_envoi As New envoi

                temp_envoi.header_type = header_type
                temp_envoi.params = params
                temp_envoi.socket_client = socket_client
                ' The client name is stored with the task when it is queued, and the send uses that
                ' stored name.
                temp_envoi.nom_client = recup_nom_client_from_LV_via_socket(socket_client, LV_Clients_light)

                liste_envoi_bis(liste_envoi_bis_cptr) = temp_envoi
                liste_envoi_bis_cptr += 1
            End SyncLock

            redemarrer_thread_envoi(socket_client, case_num)
        End If
    End Sub

#End Region

    'octets -> vers taille lisible
    Public Function detect_appropriate_size(ByVal taille As Double, Optional ByVal arrondi As Integer = 0)
        Dim type As String = "Octets"

        ' The threshold is 1000 but the divisor is 1024. For example, 1,500,000 bytes gives
        ' 1464.84 Ko, then 1.43 Mo, and 1000 bytes shows as 0.98 Ko.
        If taille >= 1000 Then
            taille /= 1024
            type = "Ko"
        End If

        If taille >= 1000 Then
            taille /= 1024
            type = "Mo"
        End If

        If taille >= 1000 Then
            taille /= 1024
            type = "Go"
        End If

        ' To is the last unit, so larger sizes stay in To with a value of 1000 or more.
        If taille >= 1000 Then
            taille /= 1024
            type = "To"
        End If

        ' An arrondi of 0 means no rounding at all, not rounding to whole numbers.
        If (arrondi <> 0) Then
            taille = Math.Round(taille, arrondi)
        End If

        ' CStr uses the current culture, so the decimal separator follows the machine's settings.
        Return CStr(taille) + " " + type
    End Function

#Region "Manipulations des clients (recup infos, dispatcher)"
    ''' <summary>
    ''' avec le socket d'un client, recuperer les textes de sa ligne dans la liste
    ''' </summary>
    ''' <param name="socket"></param>
    ''' <param name="liste_clients"></param>
    ''' <returns>tableau des infos du client, ou Nothing si pas trouve</returns>
    ''' <remarks></remarks>
    Public Shared Function recup_infos_client_from_socket(ByVal socket As Socket, ByVal liste_clients As ListView)
        If liste_clients.InvokeRequired Then
            Return CType(liste_clients.Invoke(New Func(Of Object)(Function() recup_infos_client_from_socket(socket, liste_clients))), String())
        Else
            Dim infos_client() As String = Nothing
            Dim info_client_cptr As Integer = 0

            For Each item As ListViewItem In liste_clients.Items
                ' Tag is indexed and its first element must be the socket. The match is by
                ' reference, not by address. If several rows match, their texts are joined into
                ' one array.
                If item.Tag(0) Is socket Then
                    For Each subitem As ListViewItem.ListViewSubItem In item.SubItems
                        ReDim Preserve infos_client(info_client_cptr)
                        infos_client(info_client_cptr) = subitem.Text
                        info_client_cptr += 1
                    Next
                End If
            Next

            ' Nothing is returned when no row matches, not an empty array.
            Return infos_client
        End If
    End Function

    ''' <summary>
    ''' Trouver le nom d'un client avec son socket 
    ''' </summary>
    ''' <param name="socket"></param>
    ''' <returns>nom du client si succes, ou "" si pas trouve</returns>
    ''' <remarks></remarks>
    Public Shared Function recup_nom_client_from_socket(ByVal socket As Socket, ByVal liste_clients As ListView) As String
        If liste_clients.InvokeRequired Then
            Return CType(liste_clients.Invoke(New Func(Of String)(Function() recup_nom_client_from_socket(socket, liste_clients))), String)
        Else
            Dim nom_client As String = ""
            For Each item As ListViewItem In liste_clients.Items
                ' If several rows match, the last one wins.
                If item.Tag(0) Is socket Then
                    nom_client = item.Text
                End If
            Next

            Return nom_client
        End If
    End Function

    ''' <summary>
    ''' verifie si un client est déja connecté en se basant sur son socket
    ''' </summary>
    ''' <param name="socket"></param>
    ''' <returns>true si déja connecté sinon false</returns>
    ''' <remarks></remarks>
    Public Shared Function client_connecter(ByVal socket As Socket, ByVal liste_clients As ListView) As String
        If liste_clients.InvokeRequired Then
            Return CType(liste_clients.Invoke(New Func(Of String)(Function() client_connecter(socket, liste_clients))), String)
        Else
            Dim existe As Boolean = False
            For Each item As ListViewItem In liste_clients.Items
                If item.Tag(0) Is socket Then
                    existe = True
                End If
            Next
            Return existe
        End If
    End Function

    ''' <summary>
    ''' Cette fonction sert a récuperer la liste des clients
    ''' </summary>
    ''' <returns>[client1,...,client2]</returns>
    ''' <remarks></remarks>
    Public Shared Function recup_liste_clients(ByVal liste_clients As ListView) As String()
        If liste_clients.InvokeRequired Then
            Return CType(liste_clients.Invoke(New Func(Of String())(Function() recup_liste_clients(liste_clients))), String())
        Else
            Dim client() As String = Nothing
            Dim client_cptr As Integer = 0

            For Each item As ListViewItem In liste_clients.Items
                ReDim Preserve client(client_cptr)
                client(client_cptr) = item.Text
                client_cptr += 1
            Next

            ' An empty list returns Nothing, not an empty array.
            Return client
        End If
    End Function

#End Region

#Region "Recupere les IPs"

    Public Function get_ipv4()
        For Each ipa As IPAddress In Dns.GetHostAddresses(My.Computer.Name)
            ' "InterNetwork" is the name of AddressFamily.InterNetwork, so only the first IPv4
            ' address of the host is returned.
            If ipa.AddressFamily.ToString() = "InterNetwork" Then
                Return ipa.ToString()
            End If
        Next

        Return "Inconnue"
    End Function

    Private Sub recup_IPs()
        ' Assigning True to this Integer stores -1. Any nonzero value counts as found, and the
        ' check at the end tests for 0.
        Dim deja_trouve As Integer = 0

        Dim local_id As String = find_interface_id("local")
        Dim IPs As Object = Nothing
        ' As for the wireless adapter below, "False" from a failed lookup skips the search.
        If local_id Then IPs = find_ip_by_interface_id(local_id)

        If IPs IsNot Nothing Then
            For Each ip As Object In IPs
                If detect_is_valide_ipv4(ip) Then
                    If deja_trouve Then TSSSLB_IPv4_serveur.Text += " - "
                    ' Text is appended to whatever the label already holds. Wired addresses come
                    ' before wireless ones, joined by " - ".
                    TSSSLB_IPv4_serveur.Text += ip & " (Câble)"
                    deja_trouve = True
                End If
            Next
        End If

        Dim sans_fil_id As String = find_interface_id("sans fil")
        ' The id string is converted to Boolean. "False" from a failed lookup skips the wireless
        ' search, and a nonzero numeric index enters it.
        If sans_fil_id Then
            Dim IPs_sans_fil As Object = find_ip_by_interface_id(sans_fil_id)

            If IPs_sans_fil IsNot Nothing Then
                For Each ip As Object In IPs_sans_fil
                    If detect_is_valide_ipv4(ip) Then
                        If deja_trouve Then TSSSLB_IPv4_serveur.Text += " - "
                        TSSSLB_IPv4_serveur.Text += ip & " (Wifi)"
                        deja_trouve = True
                    End If
                Next
            End If
        End If

        ' The DNS-based address is used only when neither adapter gave a valid IPv4.
        If deja_trouve = 0 Then
            TSSSLB_IPv4_serveur.Text += get_ipv4()
        End If
    End Sub

    Private Function find_interface_id(ByVal type_connection As String) As String
        For Each Nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            Dim Properties As IPInterfaceProperties
            Properties = Nic.GetIPProperties
            ' Adapters are matched by their Windows display names, and the IPv4 interface index is
            ' returned.
            If Nic.Name = "Connexion au réseau local" And type_connection = "local" Then
                Return Properties.GetIPv4Properties.Index
            ElseIf Nic.Name = "Connexion réseau sans fil" And type_connection = "sans fil" Then
                Return Properties.GetIPv4Properties.Index
            End If
        Next
        Return False
    End Function

    Private Function find_ip_by_interface_id(ByVal interface_id As String)
        Try
            ' Backslashes and single quotes are escaped so the id stays inside the quoted WQL
            ' literal.
            Dim interface_id_echappe As String = Replace(Replace(interface_id, "\", "\\"), "'", "\'")
            Dim searcher As New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_NetworkAdapterConfiguration WHERE InterfaceIndex='" + interface_id_echappe + "'")

            Dim queryCollection As ManagementObjectCollection = searcher.Get()
            For Each m As ManagementObject In queryCollection
                ' Only the first matching configuration is read. Nothing is returned when it has
                ' no addresses.
                If m("IPAddress") Is Nothing Then Return Nothing
                ' This array can also hold IPv6 entries, which is why callers filter each entry
                ' with detect_is_valide_ipv4.
                Return DirectCast(m("IPAddress"), String())
            Next
        Catch err As ManagementException
            MsgBox("An error occurred while querying for WMI data: " + err.Message)
        End Try
    End Function

    Private Function detect_is_valide_ipv4(ByVal chaine_a_tester As String) As String
        ' The pattern is not anchored, so it matches four dotted digit groups anywhere in the
        ' string. An entry like "fe80::1" does not match.
        Dim pattern As String = "([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})\.([0-9]{1,3})"
        Dim myRegex As Regex = New Regex(pattern)

        If myRegex.IsMatch(chaine_a_tester) Then
            If ipv4_valide(chaine_a_tester) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Private Function ipv4_valide(ByVal ip As String) As Boolean
        Dim correct As Boolean = True
        Dim objmatch As Match
        objmatch = Regex.Match(ip, "[0-9]{1,3}")
        Do While objmatch.Success
            If Not (CDbl(objmatch.Value) >= 0 And CDbl(objmatch.Value) <= 255) Then
                correct = False
            End If
            objmatch = objmatch.NextMatch()
        Loop

        If correct Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region " Fonction et Evènements de l'IHM "

    ''' <summary>
    ''' Transfert les infos d'un match dans un xml afin de les envoyer facilement
    ''' </summary>
    Public Function tableau_string_to_xml(ByVal infos_client() As String)
        Dim writer = New StringWriter()
        ' With a StringWriter the XML declaration says utf-16, and the root element is
        ' ArrayOfString.
        Dim ser = New XmlSerializer(infos_client.GetType())

        ser.Serialize(writer, infos_client)
        writer.Close()

        Return writer.ToString()
    End Function

#Region "Gestion du bouton 'parcourir'"
    Private Sub BT_Parcourir_dossier_envois_Click(sender As Object, e As EventArgs) Handles BT_Parcourir_dossier_envois.Click
        selection_dossier("envoi")
    End Sub
    Private Sub BT_Parcourir_dossier_reception_Click(sender As Object, e As EventArgs) Handles BT_Parcourir_dossier_reception.Click
        selection_dossier("reception")
    End Sub

    Private Function selection_dossier(ByVal envoi_ou_reception As String)
        Select Case envoi_ou_reception
            Case "envoi"
                ' The dialog opens on the current folder if it still exists, otherwise on My
                ' Documents.
                If (TB_INI_Dossier_envoi.Text <> "") And IO.Directory.Exists(TB_INI_Dossier_envoi.Text) Then
                    FBD_Envoi.SelectedPath = TB_INI_Dossier_envoi.Text
                Else
                    FBD_Envoi.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If

                Dim resultat_choix As DialogResult = FBD_Envoi.ShowDialog()

                ' True is returned only on OK. Cancelling leaves the text box unchanged, and an
                ' unknown keyword returns False.
                If resultat_choix = DialogResult.OK Then
                    TB_INI_Dossier_envoi.Text = FBD_Envoi.SelectedPath
                    Return True
                End If
            Case "reception"
                If (TB_INI_Dossier_reception.Text <> "") And IO.Directory.Exists(TB_INI_Dossier_reception.Text) Then
                    FBD_Reception.SelectedPath = TB_INI_Dossier_reception.Text
                Else
                    FBD_Reception.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                End If
                Dim resultat_choix As DialogResult = FBD_Reception.ShowDialog()

                If resultat_choix = DialogResult.OK Then
                    TB_INI_Dossier_reception.Text = FBD_Reception.SelectedPath
                    Return True
                End If
            Case Else
        End Select

        Return False
    End Function

#Region "Download identique upload"
    Private Sub BT_Dossier_uploads_identique_Click(sender As Object, e As EventArgs) Handles BT_Dossier_uploads_identique.Click
        TB_INI_Dossier_envoi.Text = TB_INI_Dossier_reception.Text
    End Sub

    Private Sub BT_Dossier_downloads_identique_Click(sender As Object, e As EventArgs) Handles BT_Dossier_downloads_identique.Click
        TB_INI_Dossier_reception.Text = TB_INI_Dossier_envoi.Text
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Gestion du bouton "Sauvegarder les modifs"
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BT_Save_params_Click(sender As Object, e As EventArgs) Handles BT_Save_params.Click
        sauvegarder_ini(True)
    End Sub

    'Retour Cryptage MD5 (ne pas pouvoir le lire facilement / c'est un a-cote mais ca reste plus pro)
    Function crypte_md5(ByVal chaine_crypter As String) As String
        ' ASCII encoding turns non-ASCII characters into '?' before hashing, so strings that
        ' differ only in such characters give the same hash.
        Dim asciiBytes() As Byte = System.Text.Encoding.ASCII.GetBytes(chaine_crypter)
        Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider
        asciiBytes = md5Obj.ComputeHash(asciiBytes)
        Dim sb As New StringBuilder()
        Dim i As Integer
        For i = 0 To asciiBytes.Length - 1
            sb.AppendFormat("{0:X2}", asciiBytes(i))
        Next i
        ' The result is always 32 lowercase hex characters, which is the length detect_md5_crypt
        ' checks for.
        'On considère que cette fonction recoit les chaines uniquement si elle doivent eg. la fonction checkera donc le type de valeur
        Return sb.ToString().ToLower
    End Function

    ''' <summary>
    ''' controle si une valeur est un hash md5
    ''' </summary>
    ''' <param name="valeur"></param>
    ''' <returns>true si la valeur est md5, sinon false</returns>
    ''' <remarks></remarks>
    Private Function detect_md5_crypt(ByVal valeur As String)
        ' Only the length is tested, so any 32-character value is treated as a hash.
        If valeur.Length = 32 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Gere a maj des clients connecté ainsi que leurs statistiques
    ''' </summary>
    Private Sub Timer_MAJ_liste_clients_Tick(sender As Object, e As EventArgs) Handles Timer_MAJ_liste_clients.Tick
        distribution_liste_clients()
    End Sub

    Private Sub PB_About_Click(sender As Object, e As EventArgs) Handles PB_About.Click
        Aproposde.Show()
    End Sub

#End Region

End Class

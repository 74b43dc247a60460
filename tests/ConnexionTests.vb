Imports System.Security.Cryptography
Imports System.Text

' Authentification, liste des clients et déconnexion
Public Class ConnexionTests
    Inherits Harness

    ''' <summary>
    ''' Hashes the ASCII bytes of the text with MD5 and joins each byte as two lower-case hex
    ''' digits, giving 32 characters that a server below takes as its ini password.
    ''' </summary>
    Private Shared Function EnMd5(ByVal texte As String) As String
        Return String.Concat(System.Security.Cryptography.MD5.Create.ComputeHash(Encoding.ASCII.GetBytes(texte)).Select(Function(b) b.ToString("x2")))
    End Function

    <Fact>
    Public Sub Un_client_se_connecte_au_serveur()
        Dim serveur = NouveauServeur()
        Dim client = ClientConnecte(serveur, "alice")
        ' The light list is checked as well as the detailed one, since the server adds the client
        ' to both.
        Assert.Equal({"alice"}, Noms(serveur.LV_Clients_light))
        ' The ListView is read on the UI thread through Sur; the first row holds one cell per
        ' column.
        Dim ligne As String() = Sur(Function() serveur.LV_Clients.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text).ToArray)
        Assert.Equal({"alice", "127.0.0.1", My.Computer.Name}, ligne.Take(3))
        ' The sixth column holds the client's bitness, either 32 or 64.
        Assert.Matches("^(32|64) Bits$", ligne(5))
        Assert.Equal("alice s'est connecté", Sur(Function() Ouvertes.OfType(Of Global.Serveur.Form_Notif).Single.LB_Nom.Text))
        Assert.StartsWith("Etat : Connecté au serveur : 127.0.0.1", Sur(Function() client.TSSLB_Status.Text))
        ' Un client dont l'entête arrive en deux morceaux
        Dim xml As New IO.StringWriter
        ' A second client, written by hand, serialises its seven description fields as an XML
        ' string array, the payload the server reads after the header.
        Call New Xml.Serialization.XmlSerializer(GetType(String())).Serialize(xml, New String() {"bob", "127.0.0.1", "pc", "Linux", "---", "64 Bits", ""})
        Dim donnees As Byte() = Encoding.UTF8.GetBytes(xml.ToString)
        ' The header gives the message kind, the payload length in bytes and its type, padded with
        ' underscores to 223 characters; all are ASCII, so the header is also 223 bytes.
        Dim entete As Byte() = Encoding.UTF8.GetBytes(("infos_client|" & donnees.Length & "|System.String[]|").PadRight(223, "_"c))
        Using bob As New Net.Sockets.TcpClient("127.0.0.1", CInt(Sur(Function() serveur.TB_Port.Text)))
            ' Only the first 100 header bytes go out, and the pause lets the server read them
            ' alone, so it must wait for the other 123 before parsing.
            bob.Client.Send(entete, 100, Net.Sockets.SocketFlags.None)
            Threading.Thread.Sleep(300)
            bob.Client.Send(entete.Skip(100).Concat(donnees).ToArray)
            ' Polling is needed because bob is added asynchronously; leaving the Using block then
            ' closes bob's socket.
            Attendre(Function() Noms(serveur.LV_Clients).Contains("bob"), "bob, dont l'entête est arrivée en deux morceaux")
        End Using
    End Sub

    <Fact>
    Public Sub Le_serveur_refuse_un_mauvais_mot_de_passe_et_un_pseudo_deja_pris()
        Dim serveur = NouveauServeur("secret")
        ClientConnecte(serveur, "alice", "secret")
        Dim intrus = NouveauClient(serveur, "bob", "faux")
        ' The click can be awaited because the refusal box is not shown by the click handler
        ' itself; MsgBoxSuivante then waits for it.
        Cliquer(intrus.BT_Connect)
        Dim raisons As String = MsgBoxSuivante()
        Assert.Contains(" - Le mot de passe spécifié est incorrect", raisons)
        ' bob's name is free, so only the password reason may appear.
        Assert.DoesNotContain("pseudo", raisons)
        ' The refused client is dropped, and its button returns to "Connexion" before the next
        ' attempt.
        Attendre(Function() intrus.BT_Connect.Text = "Connexion", "la déconnexion du client refusé")
        Dim doublon = NouveauClient(serveur, "alice", "secret")
        Cliquer(doublon.BT_Connect)
        raisons = MsgBoxSuivante()
        ' The right password with a taken name yields only the name reason.
        Assert.Contains(" - Ce pseudo est déjà utilisé par un autre client", raisons)
        Assert.DoesNotContain("mot de passe", raisons)
        ' Neither refused attempt may leave a row in either server list.
        Assert.Equal({"alice"}, Noms(serveur.LV_Clients))
        Assert.Equal({"alice"}, Noms(serveur.LV_Clients_light))
        ' Le serveur peut aussi garder le mot de passe en MD5
        ClientConnecte(NouveauServeur(EnMd5("secret")), "carol", "secret")
    End Sub

    <Fact>
    Public Sub Chaque_client_recoit_la_liste_des_clients()
        Dim serveur = NouveauServeur()
        Dim alice = ClientConnecte(serveur, "alice")
        ClientConnecte(serveur, "bob")
        ' bob reaches alice's list through a push from the server, so the test polls rather than
        ' asserting at once.
        Attendre(Function() Noms(alice.LV_Clients).SequenceEqual({"alice", "bob"}), "bob dans la liste d'alice")
        ' Sur demande, avec confirmation
        Sur(Sub() alice.LV_Clients.Items.Clear())
        ' The refresh button shows a confirmation, read and closed here before the list is
        ' checked.
        Cliquer(alice.BT_MAJ_Liste_clients)
        Assert.Equal("Mise à jour de la liste des clients effectuée", MsgBoxSuivante())
        Assert.Equal({"alice", "bob"}, Noms(alice.LV_Clients))
        ' Et à chaque tour de la minuterie (2 minutes, raccourcies ici), sans confirmation
        Assert.Equal(120000, Sur(Function() serveur.Timer_MAJ_liste_clients.Interval))
        Sur(Sub() alice.LV_Clients.Items.Clear())
        ' With 100 ms the next tick comes almost at once, and this time no MsgBox is expected.
        Sur(Sub() serveur.Timer_MAJ_liste_clients.Interval = 100)
        Attendre(Function() Noms(alice.LV_Clients).SequenceEqual({"alice", "bob"}), "la liste envoyée par la minuterie")
    End Sub

    <Fact>
    Public Sub Le_serveur_deconnecte_le_client_choisi()
        Dim serveur = NouveauServeur()
        ClientConnecte(serveur, "alice")
        ClientConnecte(serveur, "bob")
        ' All steps run in one UI-thread call, so the tab, the selection and the menu stay as set
        ' between them.
        Sur(Sub()
                serveur.TabControl1.SelectedTab = serveur.TabPage2
                serveur.LV_Clients.Items(0).Selected = True
                ' Le clic droit : Windows envoie WM_CONTEXTMENU à la liste, qui ouvre son menu
                Dim clic_droit As Object() = {Message.Create(serveur.LV_Clients.Handle, &H7B, serveur.LV_Clients.Handle, New IntPtr(&H100010))}
                ' WndProc is protected, hence reflection; the lParam packs the screen point with x
                ' in the low word and y in the high word, here 16 and 16.
                GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(serveur.LV_Clients, clic_droit)
                ' The menu item acts on the selected row, alice's, since she connected first.
                serveur.DeconnecterCeClientToolStripMenuItem.PerformClick()
            End Sub)
        ' No wait is needed: the removal is done before the click returns.
        Assert.Equal({"bob"}, Noms(serveur.LV_Clients))
        Assert.Equal({"bob"}, Noms(serveur.LV_Clients_light))
    End Sub

    <Fact>
    Public Sub Le_client_se_deconnecte_par_le_meme_bouton()
        Dim serveur = NouveauServeur()
        Dim client = ClientConnecte(serveur, "alice")
        ' The same button connects and disconnects; its label tells which.
        Cliquer(client.BT_Connect)
        Attendre(Function() client.BT_Connect.Text = "Connexion", "la déconnexion")
        Attendre(Function() client.LBX_Logs.Items.Contains("Vous avez été déconnecté"), "le message de déconnexion")
        Assert.Equal("Etat : Déconnecté", Sur(Function() client.TSSLB_Status.Text))
        ' Le serveur le retire de ses listes et le signale
        Attendre(Function() serveur.LV_Clients.Items.Count = 0 And serveur.LV_Clients_light.Items.Count = 0, "le retrait d'alice chez le serveur")
        ' Several notification windows can be open, so the texts of all of them are searched.
        Assert.Contains("alice s'est déconnecté", Sur(Function() Ouvertes.OfType(Of Global.Serveur.Form_Notif).Select(Function(f) f.LB_Nom.Text).ToArray))
    End Sub

End Class

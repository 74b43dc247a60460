Imports System.IO

' Envoi et réception de fichiers, dans les deux sens
Public Class FichiersTests
    Inherits Harness

    Private Shared Function Fichier(ByVal chemin As String) As Byte()
        ' An upper bound of 300000 gives 300001 random bytes.
        Dim contenu(300000) As Byte
        Call New Random().NextBytes(contenu)
        File.WriteAllBytes(chemin, contenu)
        Return contenu
    End Function

    Private Shared Function Termines(ByVal chat As TextBox, ByVal nom As String) As Integer
        ' Counts chat lines that report the end of sending the named file, whatever the
        ' parentheses hold.
        Return Sur(Function() chat.Lines.Count(Function(l) l.StartsWith("Envoi du fichier """ & nom & """ (") And l.EndsWith(") terminé")))
    End Function

    <Fact>
    Public Sub Le_client_envoie_un_fichier_au_serveur()
        Dim serveur = NouveauServeur()
        Dim alice = ClientConnecte(serveur, "alice")
        Dim a_envoyer As String = Path.Combine(Sur(Function() alice.TB_INI_Dossier_envoi.Text), "notes.txt")
        Dim contenu As Byte() = Fichier(a_envoyer)
        Dim recus As String = Sur(Function() serveur.TB_INI_Dossier_reception.Text)
        ' The same file is sent twice; the second copy must be received under a numbered name.
        For Each nom As String In {"notes.txt", "notes (1).txt"}
            ' Not awaited, since the open-file dialog blocks the UI thread until Choisir fills and
            ' validates it.
            Cliquer(alice.BT_Parcourir_envoi, False)
            Choisir(alice.OFD_Choix_envoi_fichier, a_envoyer)
            Assert.Equal(a_envoyer, Sur(Function() alice.TB_Fichier_a_envoyer.Text))
            Cliquer(alice.BT_envoi_fichier)
            ' Les contrôles de fichier restent inactifs jusqu'à l'accusé de réception du serveur
            Dim attendus As Integer = Array.IndexOf({"notes.txt", "notes (1).txt"}, nom) + 1
            ' The sender's chat names the source file, notes.txt, whatever name the server saved
            ' it under.
            Attendre(Function() Termines(alice.TB_Chat_msg, "notes.txt") = attendus, "l'accusé de réception de " & nom)
            ' Once the acknowledgement has arrived, the send button is usable again and the upload
            ' status is disabled.
            Assert.True(Sur(Function() alice.BT_envoi_fichier.Enabled))
            Assert.False(Sur(Function() alice.TSSLB_up_status.Enabled))
            ' The received copy must match byte for byte.
            Assert.Equal(contenu, File.ReadAllBytes(Path.Combine(recus, nom)))
        Next
        ' The server's own chat reports the renamed reception.
        Assert.Contains(Sur(Function() serveur.TB_Chat_msg.Lines), Function(l) l.StartsWith("Réception du fichier ""notes (1).txt"" (") And l.EndsWith(") terminée."))
    End Sub

    <Fact>
    Public Sub Le_client_refuse_un_envoi_sans_fichier_ou_d_un_fichier_absent()
        Dim alice = ClientConnecte(NouveauServeur(), "alice")
        ' Each refusal opens a MsgBox, so the click is not awaited.
        Cliquer(alice.BT_envoi_fichier, False)
        Assert.Equal("Aucun fichier à envoyer", MsgBoxSuivante())
        ' A path in a fresh empty folder names a file that does not exist.
        Sur(Sub() alice.TB_Fichier_a_envoyer.Text = Path.Combine(NouveauDossier(), "absent.txt"))
        Cliquer(alice.BT_envoi_fichier, False)
        Assert.Equal("Le fichier sélectionné n'existe pas", MsgBoxSuivante())
    End Sub

    <Fact>
    Public Sub Le_serveur_envoie_un_fichier_au_client_choisi_puis_a_tous()
        Dim serveur = NouveauServeur()
        Dim alice = ClientConnecte(serveur, "alice")
        Dim bob = ClientConnecte(serveur, "bob")
        Dim a_envoyer As String = Path.Combine(Sur(Function() serveur.TB_INI_Dossier_envoi.Text), "photo.bin")
        Dim contenu As Byte() = Fichier(a_envoyer)
        Dim recus_alice As String = Sur(Function() alice.TB_INI_Dossier_reception.Text)
        Dim recus_bob As String = Sur(Function() bob.TB_INI_Dossier_reception.Text)
        ' bob connected second, so he is row 1; selecting him restricts the send to him, as the
        ' label states.
        Sur(Sub() serveur.LV_Clients_light.Items(1).Selected = True)
        Assert.Equal("     Ce fichier sera envoyé uniquement à : bob", Sur(Function() serveur.LB_fichier_envoyer_a.Text))
        Cliquer(serveur.BT_Parcourir_envoi, False)
        Choisir(serveur.OFD_Choix_envoi_fichier, a_envoyer)
        Assert.Equal(a_envoyer, Sur(Function() serveur.TB_Fichier_a_envoyer.Text))
        Cliquer(serveur.BT_envoi_fichier)
        Attendre(Function() Termines(serveur.TB_Chat_msg, "photo.bin") = 1, "l'accusé de réception de bob")
        Assert.False(Sur(Function() serveur.TSSLB_up_status.Enabled))
        ' Only bob's folder receives the file.
        Assert.Equal(contenu, File.ReadAllBytes(Path.Combine(recus_bob, "photo.bin")))
        Assert.Empty(Directory.GetFiles(recus_alice))
        ' À tout le monde : bob a déjà ce nom, sa copie est renommée
        Sur(Sub() serveur.CBOX_Envoi_broadcast.Checked = True)
        Sur(Sub() serveur.TB_Fichier_a_envoyer.Text = a_envoyer)
        Cliquer(serveur.BT_envoi_fichier)
        ' Two more completion lines, one per client, on top of the first, make three.
        Attendre(Function() Termines(serveur.TB_Chat_msg, "photo.bin") = 3, "les accusés de réception d'alice et bob")
        Assert.Equal(contenu, File.ReadAllBytes(Path.Combine(recus_alice, "photo.bin")))
        ' bob already holds photo.bin, so his second copy is renamed.
        Assert.Equal(contenu, File.ReadAllBytes(Path.Combine(recus_bob, "photo (1).bin")))
    End Sub

    <Fact>
    Public Sub Le_serveur_signale_ce_qui_empeche_un_envoi()
        Dim serveur = NouveauServeur()
        ' With no client connected the send is refused before the file field is looked at.
        Cliquer(serveur.BT_envoi_fichier, False)
        Assert.StartsWith("Impossible d'envoyer un fichier car aucun client", MsgBoxSuivante())
        ClientConnecte(serveur, "alice")
        Cliquer(serveur.BT_envoi_fichier, False)
        Assert.Equal("Aucun fichier à envoyer", MsgBoxSuivante())
        Sur(Sub() serveur.TB_Fichier_a_envoyer.Text = Path.Combine(NouveauDossier(), "absent.txt"))
        Cliquer(serveur.BT_envoi_fichier, False)
        Assert.Equal("Le fichier sélectionné n'existe pas", MsgBoxSuivante())
        ' The link only shows an explanation box, hence not awaited.
        Declencher(serveur.LinkLB_plus_infos_envoi, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(serveur.LinkLB_plus_infos_envoi.Links(0)), False)
        Assert.StartsWith("Etant donné qu'il n'existe qu'une seule connexion pour chaque client", MsgBoxSuivante())
    End Sub

End Class

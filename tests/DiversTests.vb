Imports System.IO
Imports System.Net.NetworkInformation

' Fenêtre A propos et adresses du serveur
Public Class DiversTests
    Inherits Harness

    <Fact>
    Public Sub La_fenetre_A_propos_confie_le_lien_a_explorer()
        ' Un explorer de test, en tête du PATH, note l'adresse qu'on lui donne
        Dim dossier_explorer As String = NouveauDossier()
        ' The fake explorer is a shell script that writes its arguments into this file.
        Dim note As String = Path.Combine(dossier_explorer, "adresse")
        File.WriteAllText(Path.Combine(dossier_explorer, "explorer"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & note & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dossier_explorer, "explorer")).WaitForExit()
        ' Prepending with a colon, the Unix path separator, makes this explorer the one found
        ' first.
        Environment.SetEnvironmentVariable("PATH", dossier_explorer & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim serveur = NouveauServeur(demarrer:=False)
        ' OnClick is protected, so Declencher calls it by reflection, as a click would.
        Declencher(serveur.PB_About, "OnClick", EventArgs.Empty)
        Dim apropos = Sur(Function() Application.OpenForms.OfType(Of Global.Serveur.Aproposde).Single)
        Declencher(apropos.LINKLB_Verif_MAJ, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(apropos.LINKLB_Verif_MAJ.Links(0)))
        Attendre(Function() File.Exists(note) AndAlso File.ReadAllText(note) <> "", "l'adresse passée à explorer")
        ' The address handed over must be an http link to an .html page.
        Assert.Matches("^http://\S+\.html$", File.ReadAllText(note).Trim)
        ' The client's About window opens from its own picture box.
        Dim client = NouveauClient(serveur, "alice")
        Declencher(client.PB_About, "OnClick", EventArgs.Empty)
        Assert.True(Sur(Function() Application.OpenForms.OfType(Of Global.Client.Aproposde).Single.Visible))
    End Sub

    <Fact>
    Public Sub La_barre_d_etat_du_serveur_donne_une_adresse_de_cette_machine()
        Dim serveur = NouveauServeur(demarrer:=False)
        Dim texte As String = Sur(Function() serveur.TSSSLB_IPv4_serveur.Text)
        Assert.StartsWith("IPv4(s) / Port du serveur : ", texte)
        Dim adresses = NetworkInterface.GetAllNetworkInterfaces.SelectMany(Function(i) i.GetIPProperties.UnicastAddresses).Select(Function(a) a.Address.ToString)
        ' Split on spaces, the address is token 6: IPv4(s), /, Port, du, serveur and the colon
        ' come first; it must be one of this machine's unicast addresses.
        Assert.Contains(texte.Split(" "c)(6), adresses)
    End Sub

End Class

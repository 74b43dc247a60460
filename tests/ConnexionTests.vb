Public Class ConnexionTests
    Inherits Harness

    <Fact>
    Public Sub Un_client_se_connecte_au_serveur()
        Dim serveur = NouveauServeur()
        Dim client = ClientConnecte(serveur, "alice")
        Assert.Equal({"alice"}, Noms(serveur.LV_Clients))
        Assert.Equal({"alice"}, Noms(serveur.LV_Clients_light))
    End Sub

End Class

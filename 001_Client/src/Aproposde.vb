''' <summary>
''' Form whose close button dismisses it and whose link label hands a fixed web address to Windows
''' Explorer.
''' </summary>
Public Class Aproposde

    Private Sub BT_Fermer_Click(sender As System.Object, e As System.EventArgs) Handles BT_Fermer.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LINKLB_Verif_MAJ.LinkClicked

        ' Shell starts explorer without waiting, so the form stays responsive while the address
        ' opens.
        Shell("explorer http://www.lorsavex.example/vbnet/3--lorsavex-chat-client-serveur.html")

    End Sub

End Class

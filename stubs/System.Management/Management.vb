' Stand-in for WMI (System.Management), which Linux lacks and Mono does not implement.
' It answers only the query the server makes:
'   SELECT * FROM Win32_NetworkAdapterConfiguration WHERE InterfaceIndex='N'
' from this machine's network interfaces (System.Net.NetworkInformation).
Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions

Namespace System.Management

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ManagementObject
        Private ReadOnly adresses As String()

        Friend Sub New(ByVal interface_reseau As NetworkInterface)
            Dim liste As New List(Of String)
            For Each adresse As UnicastIPAddressInformation In interface_reseau.GetIPProperties.UnicastAddresses
                liste.Add(adresse.Address.ToString)
            Next
            ' WMI gives no address list for an adapter without any address.
            If liste.Count > 0 Then adresses = liste.ToArray
        End Sub

        Default Public ReadOnly Property Item(ByVal nom As String) As Object
            Get
                If nom <> "IPAddress" Then Throw New ManagementException("Not found")
                Return adresses
            End Get
        End Property
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable

        Friend ReadOnly objets As New List(Of ManagementObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return objets.GetEnumerator
        End Function
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly requete As String

        ''' <summary>
        ''' The scope argument is ignored here; the real searcher uses it to choose the WMI
        ''' namespace.
        ''' </summary>
        Public Sub New(ByVal scope As String, ByVal query As String)
            requete = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim correspondance As Match = Regex.Match(requete, "^SELECT \* FROM Win32_NetworkAdapterConfiguration WHERE InterfaceIndex='(.*)'$", RegexOptions.IgnoreCase)
            ' Any query of another shape fails here, whereas WMI answers any valid WQL query.
            If Not correspondance.Success Then Throw New ManagementException("Invalid query")
            Dim resultat As New ManagementObjectCollection
            For Each interface_reseau As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
                If Not interface_reseau.Supports(NetworkInterfaceComponent.IPv4) Then Continue For
                If interface_reseau.GetIPProperties.GetIPv4Properties.Index.ToString = correspondance.Groups(1).Value Then
                    resultat.objets.Add(New ManagementObject(interface_reseau))
                End If
            Next
            Return resultat
        End Function
    End Class

End Namespace

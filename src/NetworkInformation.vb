''' <summary>
''' Facts about this computer's place on the network; obnov reads the domain it belongs to.
''' </summary>
Public Class NetworkInformation
    Public Shared ReadOnly Property LocalComputer() As NetworkInformation
        Get
            Return New NetworkInformation
        End Get
    End Property

    ''' <summary>The DNS domain of this computer, empty outside a domain.</summary>
    Public ReadOnly Property DomainName() As String
        Get
            Return System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().DomainName
        End Get
    End Property
End Class

' The SMS web-service reference's generated types that SendSoap.vb names: the client, the string
' list, and one request and one response message per operation (their bodies are not used here).

Namespace WebOneSMS

    ''' <summary>
    ''' The data-contract attribute makes this list serialize as an ArrayOfString element in the
    ''' tempuri.org namespace, with each entry written as a string element, matching the names the
    ''' service's contract uses.
    ''' </summary>
    <System.Runtime.Serialization.CollectionDataContract(Name:="ArrayOfString", Namespace:="http://tempuri.org/", ItemName:="string")>
    Public Class ArrayOfString
        Inherits System.Collections.Generic.List(Of String)
    End Class

    ''' <summary>
    ''' Each operation of SendSoap pairs a request class with a response class of the same name;
    ''' these carry no members here.
    ''' </summary>
    Public Class SendSimpleSMSRequest
    End Class
    Public Class SendSimpleSMSResponse
    End Class
    Public Class SendSimpleSMS2Request
    End Class
    Public Class SendSimpleSMS2Response
    End Class
    Public Class SendSmsRequest
    End Class
    Public Class SendSmsResponse
    End Class
    Public Class SendWithDomainRequest
    End Class
    Public Class SendWithDomainResponse
    End Class
    Public Class GetSmsPriceRequest
    End Class
    Public Class GetSmsPriceResponse
    End Class
    Public Class GetCreditRequest
    End Class
    Public Class GetCreditResponse
    End Class
    Public Class GetDelivery2Request
    End Class
    Public Class GetDelivery2Response
    End Class
    Public Class GetMultiDeliveryRequest
    End Class
    Public Class GetMultiDeliveryResponse
    End Class
    Public Class GetMultiDelivery2Request
    End Class
    Public Class GetMultiDelivery2Response
    End Class
    Public Class GetInboxCountRequest
    End Class
    Public Class GetInboxCountResponse
    End Class
    Public Class getMessagesRequest
    End Class
    Public Class getMessagesResponse
    End Class

    ''' <summary>
    ''' Every operation below forwards its argument to Channel, the proxy that ClientBase builds for
    ''' the SendSoap contract, and returns the service's reply unchanged.
    ''' </summary>
    Public Class SendSoapClient
        Inherits System.ServiceModel.ClientBase(Of SendSoap)
        Implements SendSoap

        ''' <summary>
        ''' The parameterless constructor lets ClientBase take the endpoint for SendSoap from the
        ''' application configuration, so the call fails if none is configured.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Uses the given binding and address directly, without reading the endpoint from
        ''' configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function SendSimpleSMS(ByVal request As SendSimpleSMSRequest) As SendSimpleSMSResponse Implements SendSoap.SendSimpleSMS
            Return Channel.SendSimpleSMS(request)
        End Function

        Public Function SendSimpleSMS2(ByVal request As SendSimpleSMS2Request) As SendSimpleSMS2Response Implements SendSoap.SendSimpleSMS2
            Return Channel.SendSimpleSMS2(request)
        End Function

        Public Function SendSms(ByVal request As SendSmsRequest) As SendSmsResponse Implements SendSoap.SendSms
            Return Channel.SendSms(request)
        End Function

        Public Function SendWithDomain(ByVal request As SendWithDomainRequest) As SendWithDomainResponse Implements SendSoap.SendWithDomain
            Return Channel.SendWithDomain(request)
        End Function

        Public Function GetSmsPrice(ByVal request As GetSmsPriceRequest) As GetSmsPriceResponse Implements SendSoap.GetSmsPrice
            Return Channel.GetSmsPrice(request)
        End Function

        Public Function GetCredit(ByVal request As GetCreditRequest) As GetCreditResponse Implements SendSoap.GetCredit
            Return Channel.GetCredit(request)
        End Function

        Public Function GetDelivery2(ByVal request As GetDelivery2Request) As GetDelivery2Response Implements SendSoap.GetDelivery2
            Return Channel.GetDelivery2(request)
        End Function

        Public Function GetMultiDelivery(ByVal request As GetMultiDeliveryRequest) As GetMultiDeliveryResponse Implements SendSoap.GetMultiDelivery
            Return Channel.GetMultiDelivery(request)
        End Function

        Public Function GetMultiDelivery2(ByVal request As GetMultiDelivery2Request) As GetMultiDelivery2Response Implements SendSoap.GetMultiDelivery2
            Return Channel.GetMultiDelivery2(request)
        End Function

        Public Function GetInboxCount(ByVal request As GetInboxCountRequest) As GetInboxCountResponse Implements SendSoap.GetInboxCount
            Return Channel.GetInboxCount(request)
        End Function

        Public Function getMessages(ByVal request As getMessagesRequest) As getMessagesResponse Implements SendSoap.getMessages
            Return Channel.getMessages(request)
        End Function

        ''' <summary>
        ''' The only operation taking a plain value, a Long record id, and returning an Integer
        ''' instead of a message class.
        ''' </summary>
        Public Function GetDelivery(ByVal recId As Long) As Integer Implements SendSoap.GetDelivery
            Return Channel.GetDelivery(recId)
        End Function

    End Class

End Namespace

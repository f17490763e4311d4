' Declares the client-side WCF service contract for a SOAP SMS web service, with operations for
' sending messages, reading prices, credit and delivery status, and reading received messages.
' Each method is bound to a SOAP action URI under the same namespace, and WCF uses that URI to
' route the call to the matching server operation. Almost every operation exchanges a dedicated
' request and response wrapper object. GetDelivery is the exception: it takes a plain Long and
' returns a plain Integer.
Option Strict On
Option Explicit On


Namespace WebOneSMS
    
    ''' <summary>
    ''' ConfigurationName is the contract name that a client endpoint in the application
    ''' configuration must reference for WCF to attach an address and binding to this interface.
    ''' </summary>
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="WebOneSMS.SendSoap"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Interface SendSoap
        
        ''' <summary>
        ''' The Action string must match the SOAP action the service expects exactly. ReplyAction
        ''' "*" lets WCF accept the reply whatever action header it carries.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendSimpleSMS", ReplyAction:="*")>  _
        Function SendSimpleSMS(ByVal request As SendSimpleSMSRequest) As SendSimpleSMSResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendSimpleSMS2", ReplyAction:="*")>  _
        Function SendSimpleSMS2(ByVal request As SendSimpleSMS2Request) As SendSimpleSMS2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendSms", ReplyAction:="*")>  _
        Function SendSms(ByVal request As SendSmsRequest) As SendSmsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendWithDomain", ReplyAction:="*")>  _
        Function SendWithDomain(ByVal request As SendWithDomainRequest) As SendWithDomainResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetSmsPrice", ReplyAction:="*")>  _
        Function GetSmsPrice(ByVal request As GetSmsPriceRequest) As GetSmsPriceResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetCredit", ReplyAction:="*")>  _
        Function GetCredit(ByVal request As GetCreditRequest) As GetCreditResponse
        
        ''' <summary>
        ''' Unlike its neighbours, this operation passes its argument and result as bare values
        ''' rather than wrapper objects, so WCF builds the message body from recId directly.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetDelivery", ReplyAction:="*")>  _
        Function GetDelivery(ByVal recId As Long) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetDelivery2", ReplyAction:="*")>  _
        Function GetDelivery2(ByVal request As GetDelivery2Request) As GetDelivery2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMultiDelivery", ReplyAction:="*")>  _
        Function GetMultiDelivery(ByVal request As GetMultiDeliveryRequest) As GetMultiDeliveryResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetMultiDelivery2", ReplyAction:="*")>  _
        Function GetMultiDelivery2(ByVal request As GetMultiDelivery2Request) As GetMultiDelivery2Response
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/GetInboxCount", ReplyAction:="*")>  _
        Function GetInboxCount(ByVal request As GetInboxCountRequest) As GetInboxCountResponse
        
        ''' <summary>
        ''' Actions are matched case-sensitively, so the lowercase "getMessages" must stay as
        ''' written to reach the server operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getMessages", ReplyAction:="*")>  _
        Function getMessages(ByVal request As getMessagesRequest) As getMessagesResponse
    End Interface
    
End Namespace

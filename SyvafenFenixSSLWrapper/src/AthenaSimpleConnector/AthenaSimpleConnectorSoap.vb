' Defines the client-side contract for a SOAP service with ten request/response operations,
' exchanged through System.ServiceModel. Each operation takes one request object and returns one
' response object, and its SOAP Action is the contract namespace followed by "/" and the operation
' name. Every operation is serialized with XmlSerializer rather than the default
' DataContractSerializer, and each declares the same four known types. Callers use a channel or
' client built over this interface; the interface holds no state and imposes no order on its
' calls.
Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' ConfigurationName is the string that an endpoint's contract setting in the application
    ''' configuration must match. Renaming the interface does not change it, but editing this string
    ''' breaks that lookup until the configuration is updated too. The contract Namespace is the
    ''' prefix reused in every Action below, so changing one without the others makes the Actions
    ''' inconsistent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", ConfigurationName:="AthenaSimpleConnector.AthenaSimpleConnectorSoap")>  _
    Public Interface AthenaSimpleConnectorSoap
        
        ''' <summary>
        ''' For AppInfo the Action is the contract namespace plus "/AppInfo", and the service
        ''' dispatches on that exact string. ReplyAction "*" means the reply's Action header is not
        ''' checked against a fixed value. SupportFaults:=true lets SOAP fault details be read with
        ''' XmlSerializer as well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/AppInfo", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function AppInfo(ByVal request As AppInfoRequest) As AppInfoResponse
        
        ''' <summary>
        ''' The four ServiceKnownType entries tell the serializer which concrete types it may meet
        ''' in a message beyond those declared. They are attached to each operation separately, so a
        ''' type added to one operation is not known to the others.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Contact_Find_DataBox", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Contact_Find_DataBox(ByVal request As Contact_Find_DataBoxRequest) As Contact_Find_DataBoxResponse
        
        ''' <summary>
        ''' The method is synchronous, so the calling thread blocks until the response arrives or
        ''' the channel faults or times out.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Dokument_New_Pisemnost", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Dokument_New_Pisemnost(ByVal request As Dokument_New_PisemnostRequest) As Dokument_New_PisemnostResponse
        
        ''' <summary>
        ''' The request and response types are whole message objects, so the wire shape depends on
        ''' how those types are declared rather than on this signature.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Pisemnost_View", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Pisemnost_View(ByVal request As Pisemnost_ViewRequest) As Pisemnost_ViewResponse
        
        ''' <summary>
        ''' The Action suffix must match the operation name the service expects; renaming the method
        ''' without changing the Action keeps the wire name unchanged.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Pisemnost_Edit_Zpracovat", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Pisemnost_Edit_Zpracovat(ByVal request As Pisemnost_Edit_ZpracovatRequest) As Pisemnost_Edit_ZpracovatResponse
        
        ''' <summary>
        ''' The same known-type list is repeated here, so any type added to the other operations has
        ''' to be added to this one as well.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Pisemnost_Filter_KeZpracovani", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Pisemnost_Filter_KeZpracovani(ByVal request As Pisemnost_Filter_KeZpracovaniRequest) As Pisemnost_Filter_KeZpracovaniResponse
        
        ''' <summary>
        ''' If the service returns a fault, WCF raises it to the caller as a FaultException, so
        ''' callers should handle that exception rather than expect it inside the response object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Pisemnost_Edit_Odmitnout", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Pisemnost_Edit_Odmitnout(ByVal request As Pisemnost_Edit_OdmitnoutRequest) As Pisemnost_Edit_OdmitnoutResponse
        
        ''' <summary>
        ''' A call on a faulted channel fails, so the client has to be rebuilt after a communication
        ''' exception before making this call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/Pisemnost_New_Interni", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function Pisemnost_New_Interni(ByVal request As Pisemnost_New_InterniRequest) As Pisemnost_New_InterniResponse
        
        ''' <summary>
        ''' The Action here starts with a different segment from the other document operations, but
        ''' it still uses the shared contract namespace as its prefix.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/PostaOdes_New_Pisemnost", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function PostaOdes_New_Pisemnost(ByVal request As PostaOdes_New_PisemnostRequest) As PostaOdes_New_PisemnostResponse
        
        ''' <summary>
        ''' This is the last of the ten operations; a new operation needs its own Action,
        ''' XmlSerializerFormat and known-type attributes, because none of them are inherited from
        ''' the interface.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/AthenaSOAP/AthenaConnector/PostaOdes_Filter", ReplyAction:="*"),  _
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(AA_PostaOdes_New_Output)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_New_Input)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_View)),  _
         System.ServiceModel.ServiceKnownTypeAttribute(GetType(UM_Contact_Find_DataBox_Output))>  _
        Function PostaOdes_Filter(ByVal request As PostaOdes_FilterRequest) As PostaOdes_FilterResponse
        
    End Interface
    
End Namespace

Imports System.ServiceModel

Namespace Jallavik.Framework.Nduja.Service

    ''' <remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute(Namespace:="tns:jallavikwsdl", ConfigurationName:="Nduja.Service.jallavikwsdlPortType")> _
    Public Interface jallavikwsdlPortType
        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#hello", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function hello(ByVal name As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#hello", ReplyAction:="*")> _
        Function Beginhello(ByVal name As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function Endhello(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function DOWNLOAD_NDUJA_001(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*")> _
        Function BeginDOWNLOAD_NDUJA_001(ByVal authentication As String, ByVal accesscode As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndDOWNLOAD_NDUJA_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*"),
        System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function GET_LICENSE_LIST_001(ByVal authentication As String, ByVal accesscode As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*")> _
        Function BeginGET_LICENSE_LIST_001(ByVal authentication As String, ByVal accesscode As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndGET_LICENSE_LIST_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#GET_STATUS_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function GET_STATUS_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#GET_STATUS_001", ReplyAction:="*")> _
        Function BeginGET_STATUS_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndGET_STATUS_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#REVOKE_LICENSE_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function REVOKE_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#REVOKE_LICENSE_001", ReplyAction:="*")> _
        Function BeginREVOKE_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal note As String, ByVal action As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndREVOKE_LICENSE_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#CHECK_UPDATES_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function CHECK_UPDATES_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#CHECK_UPDATES_001", ReplyAction:="*")> _
        Function BeginCHECK_UPDATES_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndCHECK_UPDATES_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#GET_UPDATE_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function GET_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#GET_UPDATE_001", ReplyAction:="*")> _
        Function BeginGET_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndGET_UPDATE_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#UPDATE_NDUJA_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function UPDATE_NDUJA_001(ByVal authentication As String, ByVal licensekey As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#UPDATE_NDUJA_001", ReplyAction:="*")> _
        Function BeginUPDATE_NDUJA_001(ByVal authentication As String, ByVal licensekey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndUPDATE_NDUJA_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#COPY_LICENSE_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function COPY_LICENSE_001(ByVal authentication As String, ByVal licensekey As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#COPY_LICENSE_001", ReplyAction:="*")> _
        Function BeginCOPY_LICENSE_001(ByVal authentication As String, ByVal licensekey As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndCOPY_LICENSE_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#CHECK_VALID_UPDATE_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function CHECK_VALID_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#CHECK_VALID_UPDATE_001", ReplyAction:="*")> _
        Function BeginCHECK_VALID_UPDATE_001(ByVal authentication As String, ByVal licensekey As String, ByVal idupdate As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndCHECK_VALID_UPDATE_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#CHECK_EMAIL_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function CHECK_EMAIL_001(ByVal authentication As String, ByVal email As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#CHECK_EMAIL_001", ReplyAction:="*")> _
        Function BeginCHECK_EMAIL_001(ByVal authentication As String, ByVal email As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndCHECK_EMAIL_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#INSERT_USER_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function INSERT_USER_001(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#INSERT_USER_001", ReplyAction:="*")> _
        Function BeginINSERT_USER_001(ByVal authentication As String, ByVal site As String, ByVal username As String, ByVal email As String, ByVal password As String, ByVal name As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndINSERT_USER_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function GET_LICENSE_LIST_002(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#DOWNLOAD_NDUJA_001", ReplyAction:="*")> _
        Function BeginGET_LICENSE_LIST_002(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndGET_LICENSE_LIST_002(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#CHECK_UPDATES_002", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function CHECK_UPDATES_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#CHECK_UPDATES_002", ReplyAction:="*")> _
        Function BeginCHECK_UPDATES_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndCHECK_UPDATES_002(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#GET_UPDATE_002", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function GET_UPDATE_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#GET_UPDATE_002", ReplyAction:="*")> _
        Function BeginGET_UPDATE_002(ByVal authentication As String, ByVal licensekey As String, ByVal version As String, ByVal computerdata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndGET_UPDATE_002(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#ZZZ_NDUJA_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function ZZZ_NDUJA_001(ByVal authentication As String, ByVal version As String, ByVal versiondata As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#ZZZ_NDUJA_001", ReplyAction:="*")> _
        Function BeginZZZ_NDUJA_001(ByVal authentication As String, ByVal version As String, ByVal versiondata As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndZZZ_NDUJA_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ' CODEGEN: Parameter 'return' requires additional schema information that cannot be captured using the parameter mode. The specific attribute is 'System.Xml.Serialization.XmlElementAttribute'.

        <System.ServiceModel.OperationContractAttribute(Action:="tns:jallavikwsdl#NDUJA_RELOAD_001", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(Style:=System.ServiceModel.OperationFormatStyle.Rpc,
                                                 SupportFaults:=True, Use:=System.ServiceModel.OperationFormatUse.Encoded)> _
        Function NDUJA_RELOAD_001(ByVal authentication As String, ByVal username As String, ByVal password As String) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String

        ''' <remarks/>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=True, Action:="tns:jallavikwsdl#NDUJA_RELOAD_001", ReplyAction:="*")> _
        Function BeginNDUJA_RELOAD_001(ByVal authentication As String, ByVal username As String, ByVal password As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

        ''' <remarks/>
        Function EndNDUJA_RELOAD_001(ByVal result As System.IAsyncResult) As <System.ServiceModel.MessageParameterAttribute(Name:="return")> String
    End Interface

End Namespace

Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace Bravoza

    ''' <summary>
    ''' Client of the licence-request mail web service (SOAP 1.1, document/literal, wrapped). Only the
    ''' call the program makes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WSSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WS
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The endpoint comes from application settings (SYVENOR_Bravoza_WS).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SYVENOR_Bravoza_WS
        End Sub

        ''' <summary>
        ''' Mails the client's licence request (code, city, client, contact, phone, reply address and
        ''' subject); True when the mail is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendLicenseRequestMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendLicenseRequestMail(ByVal ClientCode As String, ByVal City As String, ByVal ClientName As String, ByVal ContactName As String, ByVal Phone As String, ByVal Mail As String, ByVal Subject As String) As Boolean
            Dim results() As Object = Me.Invoke("SendLicenseRequestMail", New Object() {ClientCode, City, ClientName, ContactName, Phone, Mail, Subject})
            Return CType(results(0),Boolean)
        End Function
    End Class

End Namespace

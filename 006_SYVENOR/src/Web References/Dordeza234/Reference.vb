Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace Dordeza234

    ''' <summary>
    ''' Client of the mail web service (SOAP 1.1, document/literal, wrapped). Only the two calls the
    ''' program makes: the info mail and the feedback ("contact us") mail.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WSSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class WS
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The endpoint comes from application settings (SYVENOR_Dordeza234_WS).
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SYVENOR_Dordeza234_WS
        End Sub

        ''' <summary>
        ''' Mails Body with Subject to the address Mail, in the name of Name. The service answers "OK"
        ''' when the mail is sent, otherwise its error text.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendInfoMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendInfoMail(ByVal Name As String, ByVal Mail As String, ByVal Subject As String, ByVal Body As String) As String
            Dim results() As Object = Me.Invoke("SendInfoMail", New Object() {Name, Mail, Subject, Body})
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Mails Body with Subject from FromMail to ToMail; True when the mail is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendContactUsMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendContactUsMail(ByVal FromMail As String, ByVal ToMail As String, ByVal Subject As String, ByVal Body As String) As Boolean
            Dim results() As Object = Me.Invoke("SendContactUsMail", New Object() {FromMail, ToMail, Subject, Body})
            Return CType(results(0),Boolean)
        End Function
    End Class

End Namespace

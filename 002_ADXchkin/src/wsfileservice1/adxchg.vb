Option Strict Off
Option Explicit On

Imports System.Web.Services.Description
Imports System.Web.Services.Protocols

Namespace wsfileservice1

    ''' <summary>
    ''' Client of the update check service: SOAP document/literal, wrapped, at the address in the
    ''' setting ADXchkin_wsfileservice1_adxchg.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="adxchgSoap", [Namespace]:="http://tempuri.org/adxchg")>
    Public Class adxchg
        Inherits SoapHttpClientProtocol

        Public Sub New()
            MyBase.New
            Me.Url = Global.ADXchkin.My.MySettings.Default.ADXchkin_wsfileservice1_adxchg
        End Sub

        ''' <summary>Answers the mode followed by the newest build's id, or "" when none is newer.</summary>
        <SoapDocumentMethod("http://tempuri.org/adxchg/getADXUpgrade", RequestNamespace:="http://tempuri.org/adxchg", ResponseNamespace:="http://tempuri.org/adxchg", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function getADXUpgrade(ByVal login As String, ByVal version As String, ByVal mode As String) As String
            Dim results() As Object = Me.Invoke("getADXUpgrade", New Object() {login, version, mode})
            Return CType(results(0), String)
        End Function

        ''' <summary>Answers "True" when the application has a build above version.</summary>
        <SoapDocumentMethod("http://tempuri.org/adxchg/chkADXAppUpgrade", RequestNamespace:="http://tempuri.org/adxchg", ResponseNamespace:="http://tempuri.org/adxchg", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function chkADXAppUpgrade(ByVal login As String, ByVal appName As String, ByVal version As String) As String
            Dim results() As Object = Me.Invoke("chkADXAppUpgrade", New Object() {login, appName, version})
            Return CType(results(0), String)
        End Function
    End Class

End Namespace

' Holds eight independent string values in four pairs: payment requests, new applications, other
' requests and status updates, each with a matching _Processed value. The class has no logic of
' its own. Every property is a plain get and set over a private field, so values start as Nothing
' and are never checked against each other here.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System

Public Class LADS

    ''' <summary>
    ''' Backing fields for the four base values; only the properties below read or write them.
    ''' </summary>
    Private _SF_PaymentRequest As String
    Private _SF_NewApplications As String
    Private _SF_OtherRequests As String
    Private _SF_StatusUpdates As String
    ''' <summary>
    ''' Backing fields for the _Processed counterparts. They are declared in a different order from
    ''' the base four but otherwise behave the same way.
    ''' </summary>
    Private _SF_StatusUpdates_Processed As String
    Private _SF_PaymentRequest_Processed As String
    Private _SF_NewApplications_Processed As String
    Private _SF_OtherRequests_Processed As String

#Region "Public Properties"
    ''' <summary>
    ''' Every setter accepts any string, including Nothing or an empty string, without validation.
    ''' </summary>
    Public Property SF_StatusUpdates_Processed() As String
        Get
            Return _SF_StatusUpdates_Processed
        End Get
        Set(ByVal Value As String)
            _SF_StatusUpdates_Processed = Value
        End Set
    End Property

    Public Property SF_PaymentRequest_Processed() As String
        Get
            Return _SF_PaymentRequest_Processed
        End Get
        Set(ByVal Value As String)
            _SF_PaymentRequest_Processed = Value
        End Set
    End Property

    Public Property SF_NewApplications_Processed() As String
        Get
            Return _SF_NewApplications_Processed
        End Get
        Set(ByVal Value As String)
            _SF_NewApplications_Processed = Value
        End Set
    End Property

    Public Property SF_OtherRequests_Processed() As String
        Get
            Return _SF_OtherRequests_Processed
        End Get
        Set(ByVal Value As String)
            _SF_OtherRequests_Processed = Value
        End Set
    End Property

    Public Property SF_StatusUpdates() As String
        Get
            Return _SF_StatusUpdates
        End Get
        Set(ByVal Value As String)
            _SF_StatusUpdates = Value
        End Set
    End Property

    Public Property SF_PaymentRequest() As String
        Get
            Return _SF_PaymentRequest
        End Get
        Set(ByVal Value As String)
            _SF_PaymentRequest = Value
        End Set
    End Property

    Public Property SF_NewApplications() As String
        Get
            Return _SF_NewApplications
        End Get
        Set(ByVal Value As String)
            _SF_NewApplications = Value
        End Set
    End Property

    Public Property SF_OtherRequests() As String
        Get
            Return _SF_OtherRequests
        End Get
        Set(ByVal Value As String)
            _SF_OtherRequests = Value
        End Set
    End Property

#End Region
End Class

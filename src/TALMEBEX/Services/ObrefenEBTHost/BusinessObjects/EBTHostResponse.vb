Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects

Namespace TALMEBEX.Services.ObrefenEBTHost.BusinessObjects
''' <summary>
''' A host reply as the module hands it to its callers.
''' </summary>
Public Class EBTHostResponse(Of T)
    Public Property SecurityToken As String
    Public Property Result As T
    Public Property ServiceMessage As List(Of String)
End Class

''' <summary>
''' The host's reply that carries a string result.
''' </summary>
<DataContract()> _
Public Class EBTHostResponseOfstring
    Inherits WICBusinessObject

    <DataMember()> _
    Public Property SecurityToken As String
    <DataMember()> _
    Public Property ServiceMessages As String()
    <DataMember()> _
    Public Property result As String
End Class

''' <summary>
''' The host's reply to GetCardHoldersCards.
''' </summary>
<DataContract()> _
Public Class EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM
    Inherits WICBusinessObject

    <DataMember()> _
    Public Property SecurityToken As String
    <DataMember()> _
    Public Property ServiceMessages As String()
    <DataMember()> _
    Public Property result As CardholderSearchResult()
End Class

''' <summary>
''' The host's reply to GetBenefitBalance.
''' </summary>
<DataContract()> _
Public Class EBTHostResponseOfArrayOfBenefitBalance83GHOvcM
    Inherits WICBusinessObject

    <DataMember()> _
    Public Property SecurityToken As String
    <DataMember()> _
    Public Property ServiceMessages As String()
    <DataMember()> _
    Public Property result As BenefitBalance()
End Class
End Namespace

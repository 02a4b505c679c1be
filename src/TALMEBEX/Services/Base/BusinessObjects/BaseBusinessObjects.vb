' Declares two serializable data contracts for the service layer: a base object with change flags
' that also serves as the declared type for three host response types, and an error record that
' carries failure details as plain values. Both implement IExtensibleDataObject, so members they
' do not declare are kept in ExtensionData on read and written back on the next write.
Imports System.Runtime.Serialization

Namespace TALMEBEX.Services.Base.BusinessObjects
''' <summary>
''' KnownType lets the DataContractSerializer accept the three listed response types wherever a
''' WICBusinessObject is declared; any other type sent under this declared type must be added here
''' or deserialization fails.
''' </summary>
<DataContract()> _
<KnownType(GetType(TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM))> _
<KnownType(GetType(TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfBenefitBalance83GHOvcM))> _
<KnownType(GetType(TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring))> _
Public Class WICBusinessObject
    Implements System.Runtime.Serialization.IExtensibleDataObject

    <DataMember()> _
    Public Property isChanged As Boolean
    <DataMember()> _
    Public Property isNew As Boolean
#Region "IExtensibleDataObject Members"

    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            extensionDataField = value
        End Set
    End Property
#End Region
End Class
''' <summary>
''' This is plain data, not a System.Exception, so it cannot be thrown; it keeps the error id,
''' messages, source and stack trace as strings so they survive serialization.
''' </summary>
<DataContract()> _
Public Class TALMEBEXServiceException
    Implements System.Runtime.Serialization.IExtensibleDataObject

    <DataMember()> _
    Public Property ErrorId As Integer
    <DataMember()> _
    Public Property Exceptions As String()
    <DataMember()> _
    Public Property Message As String
    <DataMember()> _
    Public Property Source As String
    <DataMember()> _
    Public Property StackTrace As String
#Region "IExtensibleDataObject Members"

    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return extensionDataField
        End Get
        Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
            extensionDataField = value
        End Set
    End Property
#End Region
End Class
End Namespace

' Declares the data contracts for the EBT host: five entity classes that each pair a payload with
' an IncfId and a SecurityAuthorization, plus the nested records they carry and the card search
' and balance records. Benefits nest in three levels: a BenefitEntity holds one
' MonthlyFoodBenefit, which holds an array of FoodBenefit quantities, one per category and
' subcategory pair. Every class implements IExtensibleDataObject, so unknown members stay in
' ExtensionData and are written back out on re-serialization.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.Serialization
Imports TALMEBEX.Services.Base.BusinessObjects


Namespace TALMEBEX.Services.ObrefenEBTHost.BusinessObjects
''' <summary>
''' No Name or Namespace is set, so the contract name is the class name and its namespace comes from
''' the CLR namespace; renaming or moving the class changes what the serializer expects on the wire.
''' </summary>
<DataContract()> _
Public Class MonthlyFoodBenefit
    Implements System.Runtime.Serialization.IExtensibleDataObject


    ''' <summary>
    ''' With no Order set, members serialize in ordinal name order, so uppercase names come first
    ''' and eWICCardNumber, starting lowercase, comes last: BenefitActionCode, BenefitEndDate,
    ''' BenefitStartDate, ClinicID, FoodBenefits, HouseholdID, LocalAgencyID, UniqueBenefitID,
    ''' eWICCardNumber, which matches the declaration order here.
    ''' </summary>
    <DataMember()> _
    Public Property BenefitActionCode As String
    ''' <summary>
    ''' DateTime is a value type and IsRequired is not set, so a message that omits this member is
    ''' accepted and the property stays at DateTime.MinValue rather than Nothing.
    ''' </summary>
    <DataMember()> _
    Public Property BenefitEndDate As DateTime
    <DataMember()> _
    Public Property BenefitStartDate As DateTime
    <DataMember()> _
    Public Property ClinicID As String

    ''' <summary>
    ''' If the member is absent the array stays Nothing, not empty, so code that loops over it must
    ''' check first.
    ''' </summary>
    <DataMember()> _
    Public Property FoodBenefits As FoodBenefit()
    <DataMember()> _
    Public Property HouseholdID As String
    <DataMember()> _
    Public Property LocalAgencyID As String
    ''' <summary>
    ''' An absent member leaves this at 0.
    ''' </summary>
    <DataMember()> _
    Public Property UniqueBenefitID As Decimal
    <DataMember()> _
    Public Property eWICCardNumber As String

#Region "IExtensibleDataObject Members"

    ''' <summary>
    ''' The serializer fills this with members the class does not declare, so data from a newer
    ''' contract survives a read followed by a write.
    ''' </summary>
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
''' One line item of a MonthlyFoodBenefit, a quantity for a category and subcategory pair; it has no
''' dates of its own because the period is on the enclosing object.
''' </summary>
<DataContract()> _
Public Class FoodBenefit
    Implements System.Runtime.Serialization.IExtensibleDataObject


    <DataMember()> _
    Public Property BenefitQuantity As Decimal
    <DataMember()> _
    Public Property CategoryCode As String
    <DataMember()> _
    Public Property SubCategoryCode As String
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
''' The Household nested here carries only a HouseholdID, while the other entities send the
''' household as a plain HouseholdId string.
''' </summary>
<DataContract()> _
Public Class EBAEntity
    Implements System.Runtime.Serialization.IExtensibleDataObject


    <DataMember()> _
    Public Property Household As Household
    <DataMember()> _
    Public Property IncfId As Guid
    <DataMember()> _
    Public Property Security As SecurityAuthorization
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
''' Unlike CardHolderUpdateEntity, this entity has no card status, status date, status reason or
''' replacement card number, only the person, cardholder type, household and card.
''' </summary>
<DataContract()> _
Public Class CardHolderAddEntity
    Implements System.Runtime.Serialization.IExtensibleDataObject


    <DataMember()> _
    Public Property CardHolder As CardholderPerson
    <DataMember()> _
    Public Property CardHolderTypeCd As String
    <DataMember()> _
    Public Property HouseholdId As String
    <DataMember()> _
    Public Property IncfId As Guid
    <DataMember()> _
    Public Property Security As SecurityAuthorization
    <DataMember()> _
    Public Property eWICCardNumber As String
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
<DataContract()> _
Public Class CardHolderUpdateEntity
    Implements System.Runtime.Serialization.IExtensibleDataObject

    <DataMember()> _
    Public Property CardHolder As CardholderPerson
    ''' <summary>
    ''' Data member names come from property names, so CardHolderTypeCode here, CardHolderTypeCd in
    ''' CardHolderAddEntity and CardholderTypeCode in CardholderSearchResult are three distinct wire
    ''' names, and renaming any of them changes the contract.
    ''' </summary>
    <DataMember()> _
    Public Property CardHolderTypeCode As String
    <DataMember()> _
    Public Property CardStatusCode As String
    <DataMember()> _
    Public Property CardStatusDate As DateTime
    <DataMember()> _
    Public Property CardStatusReasonCode As String

    <DataMember()> _
    Public Property HouseholdId As String
    <DataMember()> _
    Public Property IncfId As Guid

    <DataMember()> _
    Public Property ReplacementWICCardNumber As String
    <DataMember()> _
    Public Property Security As SecurityAuthorization
    <DataMember()> _
    Public Property eWICCardNumber As String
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
''' Holds exactly one MonthlyFoodBenefit, so benefits for several months need one entity each.
''' </summary>
<DataContract()> _
Public Class BenefitEntity
    Implements System.Runtime.Serialization.IExtensibleDataObject


    <DataMember()> _
    Public Property IncfId As Guid
    <DataMember()> _
    Public Property MonthlyFoodBenefit As MonthlyFoodBenefit
    <DataMember()> _
    Public Property Security As SecurityAuthorization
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
''' Identifies the card only by household and card number, with no person or status data.
''' </summary>
<DataContract()> _
Public Class UnlockPinEntity
    Implements System.Runtime.Serialization.IExtensibleDataObject

    <DataMember()> _
    Public Property HouseholdId As String
    <DataMember()> _
    Public Property IncfId As Guid
    <DataMember()> _
    Public Property Security As SecurityAuthorization
    <DataMember()> _
    Public Property eWICCardNumber As String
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
''' The signed-on user that travels with each request.
''' </summary>
<DataContract()> _
Public Class SecurityAuthorization
    Implements System.Runtime.Serialization.IExtensibleDataObject

    ''' <summary>
    ''' This is the only member, and the contract itself does not reject an absent or Nothing value.
    ''' </summary>
    <DataMember()> _
    Public Property FSCPrincipalId As String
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
''' A household benefit account (EBA) at the host.
''' </summary>
<DataContract()> _
Public Class Household
    Implements System.Runtime.Serialization.IExtensibleDataObject

    ''' <summary>
    ''' HouseholdID is the only member; EBAEntity wraps it in this class, while MonthlyFoodBenefit
    ''' and CardholderSearchResult carry the same value as a plain string.
    ''' </summary>
    <DataMember()> _
    Public Property HouseholdID As String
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
''' The person who holds a card.
''' </summary>
<DataContract()> _
Public Class CardholderPerson
    Implements System.Runtime.Serialization.IExtensibleDataObject

    ''' <summary>
    ''' The name travels as three separate strings, and any of them may be Nothing if omitted.
    ''' </summary>
    <DataMember()> _
    Public Property FirstName As String
    <DataMember()> _
    Public Property LastName As String
    <DataMember()> _
    Public Property MiddleName As String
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
''' One card of a household, as GetCardHoldersCards finds it.
''' </summary>
<DataContract()> _
Public Class CardholderSearchResult
    Implements System.Runtime.Serialization.IExtensibleDataObject

    ''' <summary>
    ''' Shares card and person members with CardHolderUpdateEntity, but spells the household member
    ''' HouseholdID rather than HouseholdId, so values have to be copied member by member between
    ''' the two.
    ''' </summary>
    <DataMember()> _
    Public Property CardHolder As CardholderPerson
    <DataMember()> _
    Public Property CardStatusCode As String
    <DataMember()> _
    Public Property CardStatusDate As DateTime
    <DataMember()> _
    Public Property CardholderTypeCode As String
    <DataMember()> _
    Public Property HouseholdID As String
    <DataMember()> _
    Public Property eWICCardNumber As String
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
''' The balance of one benefit category and subcategory over a period.
''' </summary>
<DataContract()> _
Public Class BenefitBalance
    Implements System.Runtime.Serialization.IExtensibleDataObject

    ''' <summary>
    ''' Unlike FoodBenefit, each balance carries its own start and end dates, so a row is meaningful
    ''' without an enclosing MonthlyFoodBenefit.
    ''' </summary>
    <DataMember()> _
    Public Property BenefitEndDate As DateTime
    ''' <summary>
    ''' An absent member yields 0, which cannot be told apart from a real zero balance.
    ''' </summary>
    <DataMember()> _
    Public Property BenefitQuantity As Decimal
    <DataMember()> _
    Public Property BenefitStartDate As DateTime
    <DataMember()> _
    Public Property CategoryCode As String
    <DataMember()> _
    Public Property SubCategoryCode As String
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

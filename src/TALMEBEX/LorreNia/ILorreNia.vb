' Declares the operations a caller can request from an EBT host: signing on and off, creating and
' updating eBAs, adding and updating cardholders, adjusting benefits, unlocking PINs, and
' searching cards and balances. Most operations come in two overload families. One family takes an
' incfID Guid, explicit fields and a trailing SecurityAuthorization. The other takes a session
' Guid, a connectedType Byte and a single entity object. Results are wrapped in EBTHostResponse(Of
' T), except for SignOff and ResendMessages.
Imports TALMEBEX.Services.ObrefenEBTHost.BusinessObjects
Namespace TALMEBEX.LorreNia
Public Interface ILorreNia

    ''' <summary>
    ''' SignOff takes a security token string but returns a plain Boolean, so callers get no
    ''' response wrapper to inspect.
    ''' </summary>
    Function SignOn(userID As String, password As String) As EBTHostResponse(Of String)

    Function SignOff(securityToken As String) As Boolean


    ''' <summary>
    ''' Each member of this family identifies its work with an incfID Guid and takes the
    ''' SecurityAuthorization as its last argument.
    ''' </summary>
    Function AddCardHolder(incfID As System.Guid, houseHoldID As String, eWICCardNumber As String, cardHolderTypeCd As String, cardHolder As CardholderPerson, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    Function CreateEBA(incfID As System.Guid, household As Household, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    ''' <summary>
    ''' Searches bound their results by a date range and a Short count, which limits
    ''' maximumRequestedCount to at most 32767.
    ''' </summary>
    Function GetCardHoldersCards(incfID As System.Guid, householdId As String, eWICCardNUmber As String, searchStartDate As System.DateTime, searchEndDate As System.DateTime, cardStatusCode As String, cardholderTypeCode As String, maximumRequestedCount As Short, securityObject As SecurityAuthorization) As EBTHostResponse(Of List(Of CardholderSearchResult))
    Function AdjustBenefits(incfID As System.Guid, monthlyFoodBenefit As MonthlyFoodBenefit, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    ''' <summary>
    ''' The list overload still returns a single string response, not one response per benefit.
    ''' </summary>
    Function AdjustBenefits(incfID As System.Guid, monthlyFoodBenefits As List(Of MonthlyFoodBenefit), securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    Function GetBenefitBalance(incfID As System.Guid, householdId As String, eWICCardNumber As String, searchStartDate As System.DateTime, searchEndDate As System.DateTime, maximumRequestedCount As Short, securityObject As SecurityAuthorization) As EBTHostResponse(Of List(Of BenefitBalance))
    Function UnlockPIN(incfID As Guid, householdId As String, eWICCardNumber As String, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    Function UpdateCardHolder(incfID As System.Guid, householdId As String, eWICCardNUmber As String, cardStatusCode As String, cardStatusReasonCode As String, cardStatusDate As DateTime, replacementWICCardNumber As String, cardHolderTypeCode As String, cardHolderPerson As CardholderPerson, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)
    Function UpdateEBA(incfID As System.Guid, houseHold As Household, securityObject As SecurityAuthorization) As EBTHostResponse(Of String)

    ''' <summary>
    ''' These overloads carry no SecurityAuthorization; the entity object holds the request data.
    ''' </summary>
    Function CreateEBA(sessionId As Guid, connectedType As Byte, ebaEntity As EBAEntity) As EBTHostResponse(Of String)
    Function UpdateEBA(sessionId As Guid, connectedType As Byte, ebaentity As EBAEntity) As EBTHostResponse(Of String)
    Function AddCardHolder(sessionId As Guid, connectedType As Byte, cardholderEntity As CardHolderAddEntity) As EBTHostResponse(Of String)
    Function UpdateCardHolder(sessionId As Guid, connectedType As Byte, cardHolderEntity As CardHolderUpdateEntity) As EBTHostResponse(Of String)
    Function AdjustBenefits(sessionId As Guid, connectedType As Byte, adjustBenefitEntity As BenefitEntity) As EBTHostResponse(Of String)
    Function UnlockPIN(sessionId As Guid, connectedType As Byte, unlockPinEntity As UnlockPinEntity) As EBTHostResponse(Of String)
    Function GetSecurityToken() As EBTHostResponse(Of String)
    ''' <summary>
    ''' Returns a Long rather than an EBTHostResponse.
    ''' </summary>
    Function ResendMessages(incomeFamilyId As Guid) As Long
End Interface
End Namespace

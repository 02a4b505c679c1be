' Stand-in for the EBT host service: keeps sessions, households (EBAs), cards and benefits in memory
' and answers every operation the module calls, computed from what it was sent.
Imports System.Configuration
Imports System.ServiceModel
Imports System.ServiceModel.Configuration
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Services.ObrefenEBTHost.BusinessObjects

Namespace EBTHost

<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Single)> _
Public Class EBTHostService
    Implements IObrefenEBTHostService

    Private Class Session
        Public UserID As String
        Public ConnectedType As Byte
        Public Token As String
    End Class

    Private Class Card
        Public Found As CardholderSearchResult
        Public StatusReasonCode As String
        Public PinLocked As Boolean = True
    End Class

    Private ReadOnly _users As New Dictionary(Of String, String)
    Private ReadOnly _sessions As New Dictionary(Of Guid, Session)
    Private ReadOnly _households As New Dictionary(Of String, Household)
    Private ReadOnly _cards As New Dictionary(Of String, Card)
    Private ReadOnly _benefits As New List(Of MonthlyFoodBenefit)
    Private ReadOnly _familyRequests As New List(Of KeyValuePair(Of Guid, String))

    ''' <summary>
    ''' One line for each request, as printed.
    ''' </summary>
    Public ReadOnly Property Requests As New List(Of String)

    ''' <param name="users">user:password pairs that SignOn accepts</param>
    Public Sub New(ByVal users() As String)
        For Each pair As String In users
            Dim parts() As String = pair.Split(New Char() {":"c}, 2)
            _users(parts(0)) = parts(1)
        Next
    End Sub

    ''' <summary>
    ''' Listens at every client endpoint address of the application configuration.
    ''' </summary>
    Public Shared Function Open(ByVal ParamArray users() As String) As ServiceHost
        Dim host As New ServiceHost(New EBTHostService(users))
        Dim clients As ClientSection = CType(ConfigurationManager.GetSection("system.serviceModel/client"), ClientSection)
        For Each endpoint As ChannelEndpointElement In clients.Endpoints
            host.AddServiceEndpoint(GetType(IObrefenEBTHostService), New BasicHttpBinding(), endpoint.Address)
        Next
        host.Open()
        Return host
    End Function

#Region "Helpers"

    Private Shared Function Refusal(ByVal errorId As Integer, ByVal reason As String, ByVal detail As String) As FaultException(Of TALMEBEXServiceException)
        Dim hostException As New TALMEBEXServiceException With {.ErrorId = errorId, .Message = detail, .Exceptions = New String() {reason & ": " & detail}}
        Return New FaultException(Of TALMEBEXServiceException)(hostException, New FaultReason(reason))
    End Function

    Private Sub Log(ByVal operation As String, ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid)
        Dim line As String = String.Format("{0} at {1} flag {2} session {3} incf {4}", operation, _
                                           OperationContext.Current.EndpointDispatcher.EndpointAddress.Uri, connectedType, sessionID, incfID)
        Requests.Add(line)
        Console.WriteLine(line)
        If incfID <> Guid.Empty Then _familyRequests.Add(New KeyValuePair(Of Guid, String)(incfID, line))
    End Sub

    ''' <summary>
    ''' Logs the request and returns its session; refuses a session the host does not hold.
    ''' </summary>
    Private Function Begin(ByVal operation As String, ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid) As Session
        Log(operation, sessionID, connectedType, incfID)
        Dim held As Session = Nothing
        If Not _sessions.TryGetValue(sessionID, held) Then Throw Refusal(2, "Session does not exist", "Session " & sessionID.ToString() & " is not held by the host.")
        Return held
    End Function

    Private Shared Function Reply(ByVal held As Session, ByVal result As String, ByVal message As String) As EBTHostResponseOfstring
        Return New EBTHostResponseOfstring With {.SecurityToken = held.Token, .result = result, .ServiceMessages = New String() {message}}
    End Function

    Private Function HeldHousehold(ByVal householdID As String) As Household
        Dim held As Household = Nothing
        If householdID Is Nothing OrElse Not _households.TryGetValue(householdID, held) Then Throw Refusal(3, "Household not found", "Household " & householdID & " is not held by the host.")
        Return held
    End Function

    Private Function HeldCard(ByVal cardNumber As String) As Card
        Dim held As Card = Nothing
        If cardNumber Is Nothing OrElse Not _cards.TryGetValue(cardNumber, held) Then Throw Refusal(4, "Card not found", "Card " & cardNumber & " is not held by the host.")
        Return held
    End Function

    Private Shared Function IsAll(ByVal filter As String) As Boolean
        Return String.IsNullOrEmpty(filter) OrElse filter = "UNK"
    End Function

#End Region

#Region "Sign on"

    Public Function SignOn(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal userID As String, ByVal password As String) As EBTHostResponseOfstring Implements IObrefenEBTHostService.SignOn
        Log("SignOn", sessionID, connectedType, Guid.Empty)
        Dim expected As String = Nothing
        If userID Is Nothing OrElse Not _users.TryGetValue(userID, expected) OrElse expected <> password Then
            Throw Refusal(1, "Sign on failed", "The user ID or password is not valid.")
        End If
        Dim held As New Session With {.UserID = userID, .ConnectedType = connectedType, .Token = Guid.NewGuid().ToString("N")}
        _sessions(sessionID) = held
        Return Reply(held, userID, "User " & userID & " signed on.")
    End Function

    Public Function SignOff(ByVal sessionID As Guid, ByVal securityToken As String) As Boolean Implements IObrefenEBTHostService.SignOff
        Log("SignOff", sessionID, 0, Guid.Empty)
        Dim held As Session = Nothing
        If Not _sessions.TryGetValue(sessionID, held) OrElse held.Token <> securityToken Then Return False
        _sessions.Remove(sessionID)
        Return True
    End Function

    Public Function GetSecurityToken(ByVal sessionId As Guid) As EBTHostResponseOfstring Implements IObrefenEBTHostService.GetSecurityToken
        Dim held As Session = Begin("GetSecurityToken", sessionId, 0, Guid.Empty)
        held.Token = Guid.NewGuid().ToString("N")
        Return Reply(held, held.Token, "New security token issued.")
    End Function

#End Region

#Region "Households"

    Public Function CreateEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal household As Household, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.CreateEBA
        Dim held As Session = Begin("CreateEBA", sessionID, connectedType, incfID)
        If _households.ContainsKey(household.HouseholdID) Then Throw Refusal(5, "Household already exists", "Household " & household.HouseholdID & " is already held by the host.")
        _households(household.HouseholdID) = household
        Return Reply(held, household.HouseholdID, "EBA created.")
    End Function

    Public Function CreateEBAWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal ebaEntity As EBAEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.CreateEBAWithEntity
        Return CreateEBA(sessionID, connectedType, Nothing, ebaEntity.IncfId, ebaEntity.Household, ebaEntity.Security)
    End Function

    Public Function UpdateEBA(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal houseHold As Household, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateEBA
        Dim held As Session = Begin("UpdateEBA", sessionID, connectedType, incfID)
        HeldHousehold(houseHold.HouseholdID)
        _households(houseHold.HouseholdID) = houseHold
        Return Reply(held, houseHold.HouseholdID, "EBA updated.")
    End Function

    Public Function UpdateEBAWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal ebaentity As EBAEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateEBAWithEntity
        Return UpdateEBA(sessionID, connectedType, Nothing, ebaentity.IncfId, ebaentity.Household, ebaentity.Security)
    End Function

#End Region

#Region "Cards"

    Public Function AddCardHolder(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal houseHoldID As String, ByVal eWICCardNumber As String, ByVal cardHolderTypeCd As String, ByVal cardHolder As CardholderPerson, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.AddCardHolder
        Dim held As Session = Begin("AddCardHolder", sessionID, connectedType, incfID)
        HeldHousehold(houseHoldID)
        Dim number As String = eWICCardNumber
        If IsAll(number) Then
            Dim nextNumber As Long = 6000000000000001L + _cards.Count
            Do While _cards.ContainsKey(nextNumber.ToString())
                nextNumber += 1
            Loop
            number = nextNumber.ToString()
        End If
        AddCard(houseHoldID, number, cardHolder, cardHolderTypeCd)
        Return Reply(held, number, "Cardholder added.")
    End Function

    Private Sub AddCard(ByVal householdID As String, ByVal number As String, ByVal holder As CardholderPerson, ByVal typeCode As String)
        _cards(number) = New Card With {.Found = New CardholderSearchResult With {.HouseholdID = householdID, .eWICCardNumber = number, .CardHolder = holder, _
                                        .CardholderTypeCode = typeCode, .CardStatusCode = "ACTIVE", .CardStatusDate = DateTime.Today}}
    End Sub

    Public Function AddCardHolderWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal cardholderEntity As CardHolderAddEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.AddCardHolderWithEntity
        With cardholderEntity
            Return AddCardHolder(sessionID, connectedType, Nothing, .IncfId, .HouseholdId, .eWICCardNumber, .CardHolderTypeCd, .CardHolder, .Security)
        End With
    End Function

    Public Function UpdateCardHolder(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal cardStatusCode As String, ByVal cardStatusReasonCode As String, ByVal cardStatusDate As DateTime, ByVal replacementWICCardNumber As String, ByVal cardHolderTypeCode As String, ByVal cardHolderPerson As CardholderPerson, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateCardHolder
        Dim held As Session = Begin("UpdateCardHolder", sessionID, connectedType, incfID)
        Dim card As Card = HeldCard(eWICCardNUmber)
        With card.Found
            .CardStatusCode = cardStatusCode
            .CardStatusDate = cardStatusDate
            .CardholderTypeCode = cardHolderTypeCode
            If cardHolderPerson IsNot Nothing Then .CardHolder = cardHolderPerson
            card.StatusReasonCode = cardStatusReasonCode
            If String.IsNullOrEmpty(replacementWICCardNumber) Then Return Reply(held, eWICCardNUmber, "Cardholder updated.")
            AddCard(.HouseholdID, replacementWICCardNumber, .CardHolder, .CardholderTypeCode)
        End With
        Return Reply(held, replacementWICCardNumber, "Cardholder updated; replacement card issued.")
    End Function

    Public Function UpdateCardHolderWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal cardHolderEntity As CardHolderUpdateEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateCardHolderWithEntity
        With cardHolderEntity
            Return UpdateCardHolder(sessionID, connectedType, Nothing, .IncfId, .HouseholdId, .eWICCardNumber, .CardStatusCode, .CardStatusReasonCode, .CardStatusDate, .ReplacementWICCardNumber, .CardHolderTypeCode, .CardHolder, .Security)
        End With
    End Function

    Public Function GetCardHoldersCards(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal searchStartDate As DateTime, ByVal searchEndDate As DateTime, ByVal cardStatusCode As String, ByVal cardholderTypeCode As String, ByVal maximumRequestedCount As Short, ByVal security As SecurityAuthorization) As EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM Implements IObrefenEBTHostService.GetCardHoldersCards
        Dim held As Session = Begin("GetCardHoldersCards", sessionID, connectedType, incfID)
        Dim found As New List(Of CardholderSearchResult)
        For Each card As Card In _cards.Values
            With card.Found
                If found.Count < maximumRequestedCount AndAlso .HouseholdID = householdId _
                   AndAlso (IsAll(eWICCardNUmber) OrElse .eWICCardNumber = eWICCardNUmber) _
                   AndAlso (String.IsNullOrEmpty(cardStatusCode) OrElse .CardStatusCode = cardStatusCode) _
                   AndAlso (String.IsNullOrEmpty(cardholderTypeCode) OrElse .CardholderTypeCode = cardholderTypeCode) _
                   AndAlso .CardStatusDate >= searchStartDate AndAlso .CardStatusDate <= searchEndDate Then
                    found.Add(card.Found)
                End If
            End With
        Next
        Return New EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM With {.SecurityToken = held.Token, .result = found.ToArray(), _
                                                                              .ServiceMessages = New String() {found.Count & " card(s) found."}}
    End Function

    Public Function UnlockPIN(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UnlockPIN
        Dim held As Session = Begin("UnlockPIN", sessionID, connectedType, incfID)
        HeldCard(eWICCardNumber).PinLocked = False
        Return Reply(held, eWICCardNumber, "PIN unlocked.")
    End Function

    Public Function UnlockPinWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal unlockPinEntity As UnlockPinEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.UnlockPinWithEntity
        Return UnlockPIN(sessionID, connectedType, unlockPinEntity.IncfId, unlockPinEntity.HouseholdId, unlockPinEntity.eWICCardNumber, unlockPinEntity.Security)
    End Function

#End Region

#Region "Benefits"

    Public Function AdjustBenefits(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal monthlyFoodBenefit As MonthlyFoodBenefit, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustBenefits
        Return AdjustMultipleBenefits(sessionID, connectedType, version, incfID, New MonthlyFoodBenefit() {monthlyFoodBenefit}, security)
    End Function

    Public Function AdjustMultipleBenefits(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As Guid, ByVal monthlyFoodBenefits() As MonthlyFoodBenefit, ByVal security As SecurityAuthorization) As EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustMultipleBenefits
        Dim held As Session = Begin("AdjustBenefits", sessionID, connectedType, incfID)
        For Each benefit As MonthlyFoodBenefit In monthlyFoodBenefits
            HeldHousehold(benefit.HouseholdID)
        Next
        _benefits.AddRange(monthlyFoodBenefits)
        Return Reply(held, monthlyFoodBenefits.Length.ToString(), "Benefits adjusted.")
    End Function

    Public Function AdjustBenefitsWithEntity(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal adjustBenefitEntity As BenefitEntity) As EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustBenefitsWithEntity
        Return AdjustBenefits(sessionID, connectedType, Nothing, adjustBenefitEntity.IncfId, adjustBenefitEntity.MonthlyFoodBenefit, adjustBenefitEntity.Security)
    End Function

    ''' <summary>
    ''' One row for each category and subcategory: the sum of the quantities of the benefits whose
    ''' dates overlap the search dates, over the dates of those benefits.
    ''' </summary>
    Public Function GetBenefitBalance(ByVal sessionID As Guid, ByVal connectedType As Byte, ByVal incfID As Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal searchStartDate As DateTime, ByVal searchEndDate As DateTime, ByVal maximumRequestedCount As Short, ByVal security As SecurityAuthorization) As EBTHostResponseOfArrayOfBenefitBalance83GHOvcM Implements IObrefenEBTHostService.GetBenefitBalance
        Dim held As Session = Begin("GetBenefitBalance", sessionID, connectedType, incfID)
        Dim rows As New Dictionary(Of String, BenefitBalance)
        For Each benefit As MonthlyFoodBenefit In _benefits
            If benefit.HouseholdID = householdId AndAlso (IsAll(eWICCardNumber) OrElse benefit.eWICCardNumber = eWICCardNumber) _
               AndAlso benefit.BenefitStartDate <= searchEndDate AndAlso benefit.BenefitEndDate >= searchStartDate AndAlso benefit.FoodBenefits IsNot Nothing Then
                For Each food As FoodBenefit In benefit.FoodBenefits
                    Dim key As String = food.CategoryCode & "/" & food.SubCategoryCode
                    Dim row As BenefitBalance = Nothing
                    If Not rows.TryGetValue(key, row) Then
                        If rows.Count = maximumRequestedCount Then Continue For
                        row = New BenefitBalance With {.CategoryCode = food.CategoryCode, .SubCategoryCode = food.SubCategoryCode, _
                                                       .BenefitStartDate = benefit.BenefitStartDate, .BenefitEndDate = benefit.BenefitEndDate}
                        rows(key) = row
                    End If
                    row.BenefitQuantity += food.BenefitQuantity
                    If benefit.BenefitStartDate < row.BenefitStartDate Then row.BenefitStartDate = benefit.BenefitStartDate
                    If benefit.BenefitEndDate > row.BenefitEndDate Then row.BenefitEndDate = benefit.BenefitEndDate
                Next
            End If
        Next
        Return New EBTHostResponseOfArrayOfBenefitBalance83GHOvcM With {.SecurityToken = held.Token, .result = New List(Of BenefitBalance)(rows.Values).ToArray(), _
                                                                      .ServiceMessages = New String() {rows.Count & " balance(s) found."}}
    End Function

#End Region

#Region "Messages"

    ''' <summary>
    ''' Sends again the requests logged for the income family; refuses a session the host does not hold.
    ''' </summary>
    Public Function ResendMessagesForIncomeFamily(ByVal sessionId As Guid, ByVal incomeFamilyId As Guid) As Long Implements IObrefenEBTHostService.ResendMessagesForIncomeFamily
        Dim resent As New List(Of String)
        For Each request As KeyValuePair(Of Guid, String) In _familyRequests
            If request.Key = incomeFamilyId Then resent.Add(request.Value)
        Next
        Begin("ResendMessagesForIncomeFamily", sessionId, 0, Guid.Empty)
        For Each line As String In resent
            Console.WriteLine("resent: " & line)
        Next
        Return resent.Count
    End Function

#End Region

End Class

End Namespace

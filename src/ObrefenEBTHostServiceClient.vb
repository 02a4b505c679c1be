' Gives the program a typed WCF proxy for IObrefenEBTHostService, with one method per contract
' operation and no logic of its own beyond passing arguments along. A caller first picks a
' constructor, which fixes where the binding and address come from: configuration, configuration
' with an overriding address, or only the arguments. Each call then goes through MyBase.Channel,
' which ClientBase builds on first use, and the channel's result or exception reaches the caller
' unchanged. Every operation exists as a blocking method and a Task-returning twin over that same
' channel, and six operations also come in an entity form that takes one object instead of a long
' argument list. Endpoint and credential settings must be changed before the first call, since
' ClientBase opens its factory then and refuses later changes.
Imports TALMEBEX.Services.ObrefenEBTHost.BusinessObjects

''' <summary>
''' Every member forwards straight to the channel that ClientBase creates, so the debugger steps
''' over them. Each instance owns one channel. After a communication fault the instance cannot be
''' reused, and a new one is needed. Parameter names in this class never reach the wire, because the
''' message layout comes from IObrefenEBTHostService.
''' </summary>
<Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
Public Class ObrefenEBTHostServiceClient
    Inherits Global.System.ServiceModel.ClientBase(Of IObrefenEBTHostService)
    Implements IObrefenEBTHostService

    ''' <summary>
    ''' Reads the single endpoint configured for IObrefenEBTHostService. It throws if the
    ''' configuration has none or more than one for the contract.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Looks up the endpoint by this name in configuration, so one config file can hold several
    ''' endpoints for the contract and the caller chooses among them; a name with no matching
    ''' endpoint makes the base constructor throw.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Takes binding and behaviors from the named configuration endpoint but replaces its address
    ''' with remoteAddress, which is turned into an EndpointAddress here, so a malformed URI string
    ''' fails at construction rather than at the first call.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Same as the string form, but the caller supplies an EndpointAddress already built, which can
    ''' carry an identity or address headers besides the URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Reads no configuration at all: binding and address come only from these arguments, so this
    ''' is the form to use when the application config has no endpoint for the contract.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' Arguments pass by position, so userID and password, both String, would still compile if
    ''' swapped and the host would receive them reversed; keep the contract's order.
    ''' </summary>
    Public Function SignOn(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal userID As String, ByVal password As String) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.SignOn
        ' The first access to MyBase.Channel creates the channel and the first call opens it, so
        ' connection failures show up on this first call and not in the constructor.
        Return MyBase.Channel.SignOn(sessionID, connectedType, userID, password)
    End Function

    ''' <summary>
    ''' Returns the channel's Task without awaiting it, so this method adds no continuation or
    ''' context capture; the caller must await or block on the Task to get the
    ''' EBTHostResponseOfstring.
    ''' </summary>
    Public Function SignOnAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal userID As String, ByVal password As String) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.SignOnAsync
        Return MyBase.Channel.SignOnAsync(sessionID, connectedType, userID, password)
    End Function

    ''' <summary>
    ''' The service's Boolean is returned unchanged, and no check is made on securityToken here, so
    ''' whatever string is passed, Nothing included, goes to the channel as given.
    ''' </summary>
    Public Function SignOff(ByVal sessionID As System.Guid, ByVal securityToken As String) As Boolean Implements IObrefenEBTHostService.SignOff
        Return MyBase.Channel.SignOff(sessionID, securityToken)
    End Function

    Public Function SignOffAsync(ByVal sessionID As System.Guid, ByVal securityToken As String) As System.Threading.Tasks.Task(Of Boolean) Implements IObrefenEBTHostService.SignOffAsync
        Return MyBase.Channel.SignOffAsync(sessionID, securityToken)
    End Function

    ''' <summary>
    ''' Nine arguments go through in declared order; version, houseHoldID, eWICCardNumber and
    ''' cardHolderTypeCd are all String, so a reordering here compiles yet sends each value under
    ''' the wrong message part.
    ''' </summary>
    Public Function AddCardHolder(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal houseHoldID As String, ByVal eWICCardNumber As String, ByVal cardHolderTypeCd As String, ByVal cardHolder As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.AddCardHolder
        Return MyBase.Channel.AddCardHolder(sessionID, connectedType, version, incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, security)
    End Function

    ''' <summary>
    ''' Mirrors AddCardHolder argument for argument; a signature change must be made in both methods
    ''' and in IObrefenEBTHostService, or the Implements clause stops compiling.
    ''' </summary>
    Public Function AddCardHolderAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal houseHoldID As String, ByVal eWICCardNumber As String, ByVal cardHolderTypeCd As String, ByVal cardHolder As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.AddCardHolderAsync
        Return MyBase.Channel.AddCardHolderAsync(sessionID, connectedType, version, incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, security)
    End Function

    ''' <summary>
    ''' Takes the whole Household object plus separate session, version and incfID values, whereas
    ''' CreateEBAWithEntity sends a single EBAEntity; both return EBTHostResponseOfstring over the
    ''' same channel.
    ''' </summary>
    Public Function CreateEBA(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal household As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.CreateEBA
        Return MyBase.Channel.CreateEBA(sessionID, connectedType, version, incfID, household, security)
    End Function

    Public Function CreateEBAAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal household As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.CreateEBAAsync
        Return MyBase.Channel.CreateEBAAsync(sessionID, connectedType, version, incfID, household, security)
    End Function

    ''' <summary>
    ''' maximumRequestedCount is a Short and holds at most 32767, so converting a caller's Integer
    ''' such as 40000 throws OverflowException in the caller before this method runs. The two Date
    ''' parameters are value types and cannot be Nothing, so an unset date still travels as
    ''' Date.MinValue.
    ''' </summary>
    Public Function GetCardHoldersCards(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal cardStatusCode As String, ByVal cardholderTypeCode As String, ByVal maximumRequestedCount As Short, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM Implements IObrefenEBTHostService.GetCardHoldersCards
        Return MyBase.Channel.GetCardHoldersCards(sessionID, connectedType, incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, security)
    End Function

    ''' <summary>
    ''' The result type matches the blocking form's and is only wrapped in a Task, so code moving to
    ''' the async form keeps the same handling of
    ''' EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM.
    ''' </summary>
    Public Function GetCardHoldersCardsAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal cardStatusCode As String, ByVal cardholderTypeCode As String, ByVal maximumRequestedCount As Short, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM) Implements IObrefenEBTHostService.GetCardHoldersCardsAsync
        Return MyBase.Channel.GetCardHoldersCardsAsync(sessionID, connectedType, incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, security)
    End Function

    ''' <summary>
    ''' Sends one MonthlyFoodBenefit; AdjustMultipleBenefits takes an array of them in an otherwise
    ''' identical argument list.
    ''' </summary>
    Public Function AdjustBenefits(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal monthlyFoodBenefit As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustBenefits
        Return MyBase.Channel.AdjustBenefits(sessionID, connectedType, version, incfID, monthlyFoodBenefit, security)
    End Function

    Public Function AdjustBenefitsAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal monthlyFoodBenefit As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.AdjustBenefitsAsync
        Return MyBase.Channel.AdjustBenefitsAsync(sessionID, connectedType, version, incfID, monthlyFoodBenefit, security)
    End Function

    ''' <summary>
    ''' The array reference passes straight through with no Nothing or length check, so an empty
    ''' array or Nothing reaches the channel unchanged.
    ''' </summary>
    Public Function AdjustMultipleBenefits(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal monthlyFoodBenefits() As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustMultipleBenefits
        Return MyBase.Channel.AdjustMultipleBenefits(sessionID, connectedType, version, incfID, monthlyFoodBenefits, security)
    End Function

    Public Function AdjustMultipleBenefitsAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal monthlyFoodBenefits() As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.AdjustMultipleBenefitsAsync
        Return MyBase.Channel.AdjustMultipleBenefitsAsync(sessionID, connectedType, version, incfID, monthlyFoodBenefits, security)
    End Function

    ''' <summary>
    ''' Uses the same date window and Short count as GetCardHoldersCards but without the card status
    ''' and cardholder type filters; householdId and eWICCardNumber are adjacent Strings, so
    ''' swapping them goes unnoticed by the compiler.
    ''' </summary>
    Public Function GetBenefitBalance(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal maximumRequestedCount As Short, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfBenefitBalance83GHOvcM Implements IObrefenEBTHostService.GetBenefitBalance
        Return MyBase.Channel.GetBenefitBalance(sessionID, connectedType, incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, security)
    End Function

    Public Function GetBenefitBalanceAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal searchStartDate As Date, ByVal searchEndDate As Date, ByVal maximumRequestedCount As Short, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfBenefitBalance83GHOvcM) Implements IObrefenEBTHostService.GetBenefitBalanceAsync
        Return MyBase.Channel.GetBenefitBalanceAsync(sessionID, connectedType, incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, security)
    End Function

    ''' <summary>
    ''' Like GetCardHoldersCards and GetBenefitBalance, this takes no version argument, unlike the
    ''' other operations that take a SecurityAuthorization; an argument list copied from one of
    ''' those must drop it.
    ''' </summary>
    Public Function UnlockPIN(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UnlockPIN
        Return MyBase.Channel.UnlockPIN(sessionID, connectedType, incfID, householdId, eWICCardNumber, security)
    End Function

    Public Function UnlockPINAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNumber As String, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UnlockPINAsync
        Return MyBase.Channel.UnlockPINAsync(sessionID, connectedType, incfID, householdId, eWICCardNumber, security)
    End Function

    ''' <summary>
    ''' The longest argument list here, thirteen values with seven of them String, so position
    ''' errors are easiest to make in this call. cardStatusDate is a Date and cannot be Nothing, so
    ''' a caller with no status date still sends a value, Date.MinValue by default.
    ''' </summary>
    Public Function UpdateCardHolder(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal cardStatusCode As String, ByVal cardStatusReasonCode As String, ByVal cardStatusDate As Date, ByVal replacementWICCardNumber As String, ByVal cardHolderTypeCode As String, ByVal cardHolderPerson As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateCardHolder
        Return MyBase.Channel.UpdateCardHolder(sessionID, connectedType, version, incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, security)
    End Function

    ''' <summary>
    ''' Renaming a parameter such as eWICCardNUmber breaks any caller that passes it by name with
    ''' :=, since VB binds named arguments to these declarations.
    ''' </summary>
    Public Function UpdateCardHolderAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal householdId As String, ByVal eWICCardNUmber As String, ByVal cardStatusCode As String, ByVal cardStatusReasonCode As String, ByVal cardStatusDate As Date, ByVal replacementWICCardNumber As String, ByVal cardHolderTypeCode As String, ByVal cardHolderPerson As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UpdateCardHolderAsync
        Return MyBase.Channel.UpdateCardHolderAsync(sessionID, connectedType, version, incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, security)
    End Function

    ''' <summary>
    ''' Takes the same six arguments in the same order as CreateEBA, so a call site can switch
    ''' between the two by method name alone.
    ''' </summary>
    Public Function UpdateEBA(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal houseHold As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateEBA
        Return MyBase.Channel.UpdateEBA(sessionID, connectedType, version, incfID, houseHold, security)
    End Function

    Public Function UpdateEBAAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal version As String, ByVal incfID As System.Guid, ByVal houseHold As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UpdateEBAAsync
        Return MyBase.Channel.UpdateEBAAsync(sessionID, connectedType, version, incfID, houseHold, security)
    End Function

    ''' <summary>
    ''' Unlike CreateEBA there is no version, incfID or SecurityAuthorization parameter; only
    ''' sessionID, connectedType and the EBAEntity are forwarded.
    ''' </summary>
    Public Function CreateEBAWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.CreateEBAWithEntity
        Return MyBase.Channel.CreateEBAWithEntity(sessionID, connectedType, ebaEntity)
    End Function

    Public Function CreateEBAWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.CreateEBAWithEntityAsync
        Return MyBase.Channel.CreateEBAWithEntityAsync(sessionID, connectedType, ebaEntity)
    End Function

    ''' <summary>
    ''' Uses the same EBAEntity type as CreateEBAWithEntity, so one entity instance can be built
    ''' once and passed to either operation.
    ''' </summary>
    Public Function UpdateEBAWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateEBAWithEntity
        Return MyBase.Channel.UpdateEBAWithEntity(sessionID, connectedType, ebaentity)
    End Function

    Public Function UpdateEBAWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UpdateEBAWithEntityAsync
        Return MyBase.Channel.UpdateEBAWithEntityAsync(sessionID, connectedType, ebaentity)
    End Function

    ''' <summary>
    ''' Add and update take different entity types, CardHolderAddEntity here and
    ''' CardHolderUpdateEntity in UpdateCardHolderWithEntity, so unlike the EBA pair one object
    ''' cannot serve both calls.
    ''' </summary>
    Public Function AddCardHolderWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.AddCardHolderWithEntity
        Return MyBase.Channel.AddCardHolderWithEntity(sessionID, connectedType, cardholderEntity)
    End Function

    Public Function AddCardHolderWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.AddCardHolderWithEntityAsync
        Return MyBase.Channel.AddCardHolderWithEntityAsync(sessionID, connectedType, cardholderEntity)
    End Function

    Public Function UpdateCardHolderWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UpdateCardHolderWithEntity
        Return MyBase.Channel.UpdateCardHolderWithEntity(sessionID, connectedType, cardHolderEntity)
    End Function

    Public Function UpdateCardHolderWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UpdateCardHolderWithEntityAsync
        Return MyBase.Channel.UpdateCardHolderWithEntityAsync(sessionID, connectedType, cardHolderEntity)
    End Function

    ''' <summary>
    ''' Takes a single BenefitEntity where AdjustBenefits takes version, incfID, a
    ''' MonthlyFoodBenefit and security separately; this class has no entity form of
    ''' AdjustMultipleBenefits.
    ''' </summary>
    Public Function AdjustBenefitsWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.AdjustBenefitsWithEntity
        Return MyBase.Channel.AdjustBenefitsWithEntity(sessionID, connectedType, adjustBenefitEntity)
    End Function

    Public Function AdjustBenefitsWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.AdjustBenefitsWithEntityAsync
        Return MyBase.Channel.AdjustBenefitsWithEntityAsync(sessionID, connectedType, adjustBenefitEntity)
    End Function

    ''' <summary>
    ''' Entity counterpart of UnlockPIN: incfID, householdId, eWICCardNumber and security are not
    ''' separate arguments here, only sessionID, connectedType and the UnlockPinEntity.
    ''' </summary>
    Public Function UnlockPinWithEntity(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.UnlockPinWithEntity
        Return MyBase.Channel.UnlockPinWithEntity(sessionID, connectedType, unlockPinEntity)
    End Function

    Public Function UnlockPinWithEntityAsync(ByVal sessionID As System.Guid, ByVal connectedType As Byte, ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.UnlockPinWithEntityAsync
        Return MyBase.Channel.UnlockPinWithEntityAsync(sessionID, connectedType, unlockPinEntity)
    End Function

    ''' <summary>
    ''' Takes no argument besides the session ID and returns the service's Long unchanged;
    ''' ResendMessagesForIncomeFamily is the variant that adds an incomeFamilyId.
    ''' </summary>
    Public Function ResendMessages(ByVal sessionId As System.Guid) As Long Implements IObrefenEBTHostService.ResendMessages
        Return MyBase.Channel.ResendMessages(sessionId)
    End Function

    ''' <summary>
    ''' Awaiting the Task(Of Long) yields the same Long the blocking form would return.
    ''' </summary>
    Public Function ResendMessagesAsync(ByVal sessionId As System.Guid) As System.Threading.Tasks.Task(Of Long) Implements IObrefenEBTHostService.ResendMessagesAsync
        Return MyBase.Channel.ResendMessagesAsync(sessionId)
    End Function

    ''' <summary>
    ''' Both arguments are Guids, sessionId first and incomeFamilyId second, so swapping them
    ''' compiles silently and sends each under the other's name.
    ''' </summary>
    Public Function ResendMessagesForIncomeFamily(ByVal sessionId As System.Guid, ByVal incomeFamilyId As System.Guid) As Long Implements IObrefenEBTHostService.ResendMessagesForIncomeFamily
        Return MyBase.Channel.ResendMessagesForIncomeFamily(sessionId, incomeFamilyId)
    End Function

    Public Function ResendMessagesForIncomeFamilyAsync(ByVal sessionId As System.Guid, ByVal incomeFamilyId As System.Guid) As System.Threading.Tasks.Task(Of Long) Implements IObrefenEBTHostService.ResendMessagesForIncomeFamilyAsync
        Return MyBase.Channel.ResendMessagesForIncomeFamilyAsync(sessionId, incomeFamilyId)
    End Function

    ''' <summary>
    ''' Needs only the session ID, unlike SignOn, which also takes connectedType, userID and
    ''' password; the EBTHostResponseOfstring comes back from the channel without inspection.
    ''' </summary>
    Public Function GetSecurityToken(ByVal sessionId As System.Guid) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring Implements IObrefenEBTHostService.GetSecurityToken
        Return MyBase.Channel.GetSecurityToken(sessionId)
    End Function

    ''' <summary>
    ''' Like every Task twin here it takes no CancellationToken, so how long the call may run is set
    ''' by the binding's timeouts rather than by the caller.
    ''' </summary>
    Public Function GetSecurityTokenAsync(ByVal sessionId As System.Guid) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring) Implements IObrefenEBTHostService.GetSecurityTokenAsync
        Return MyBase.Channel.GetSecurityTokenAsync(sessionId)
    End Function
End Class

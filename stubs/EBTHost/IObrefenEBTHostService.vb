' Stand-in for the EBT host service: the server side of the contract in src/IObrefenEBTHostService.vb,
' sync forms only, with the same operation names, parameter names and FaultContract attributes for
' every operation the module calls (Mono does not pair the Task forms with the sync ones).
Imports System.ServiceModel

Namespace EBTHost

<ServiceContractAttribute(Name:="IObrefenEBTHostService")> _
Public Interface IObrefenEBTHostService

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOn", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOnResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/SignOnTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function [SignOn](ByVal sessionID As System.Guid, _
                      ByVal connectedType As Byte, _
                      ByVal [userID] As String, _
                      ByVal [password] As String) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOff", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOffResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/SignOffTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function [SignOff](ByVal sessionID As System.Guid, ByVal securityToken As String) As Boolean

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolder", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AddCardHolder(ByVal sessionID As System.Guid, _
                           ByVal connectedType As Byte, _
                           ByVal version As String, _
                           ByVal incfID As System.Guid, _
                           ByVal houseHoldID As String, _
                           ByVal eWICCardNumber As String, _
                           ByVal cardHolderTypeCd As String, _
                           ByVal cardHolder As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, _
                           ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function CreateEBA(ByVal sessionID As System.Guid, _
                            ByVal connectedType As Byte, _
                            ByVal version As String, _
                            ByVal incfID As System.Guid, _
                            ByVal household As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                            ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetCardHoldersCards", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetCardHoldersCardsResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/GetCardHoldersCardsTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function GetCardHoldersCards(ByVal sessionID As System.Guid, _
                             ByVal connectedType As Byte, _
                             ByVal incfID As System.Guid, _
                             ByVal householdId As String, _
                             ByVal eWICCardNUmber As String, _
                             ByVal searchStartDate As System.DateTime, _
                             ByVal searchEndDate As System.DateTime, _
                             ByVal cardStatusCode As String, _
                             ByVal cardholderTypeCode As String, _
                             ByVal maximumRequestedCount As Short, _
                             ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustBenefits(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefit As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefitsResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefitsTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustMultipleBenefits(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefits() As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                                    ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetBenefitBalance", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetBenefitBalanceResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/GetBenefitBalanceTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function GetBenefitBalance(ByVal sessionID As System.Guid, _
                               ByVal connectedType As Byte, _
                               ByVal incfID As System.Guid, _
                               ByVal householdId As String, _
                               ByVal eWICCardNumber As String, _
                               ByVal searchStartDate As System.DateTime, _
                               ByVal searchEndDate As System.DateTime, _
                               ByVal maximumRequestedCount As Short, _
                               ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfBenefitBalance83GHOvcM

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPIN", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPINResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPINMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UnlockPIN(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal incfID As System.Guid, _
                        ByVal householdId As String, _
                        ByVal eWICCardNumber As String, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolder", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateCardHolder(ByVal sessionID As System.Guid, _
                              ByVal connectedType As Byte, _
                              ByVal version As String, _
                              ByVal incfID As System.Guid, _
                              ByVal householdId As String, _
                              ByVal eWICCardNUmber As String, _
                              ByVal cardStatusCode As String, _
                              ByVal cardStatusReasonCode As String, _
                              ByVal cardStatusDate As System.DateTime, _
                              ByVal replacementWICCardNumber As String, _
                              ByVal cardHolderTypeCode As String, _
                              ByVal cardHolderPerson As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, _
                              ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateEBA(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal houseHold As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function CreateEBAWithEntity(ByVal sessionID As System.Guid, _
                          ByVal connectedType As Byte, _
                          ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateEBAWithEntity(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AddCardHolderWithEntity(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateCardHolderWithEntity(ByVal sessionID As System.Guid, _
                          ByVal connectedType As Byte, _
                          ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustBenefitsWithEntity(ByVal sessionID As System.Guid, _
                         ByVal connectedType As Byte, _
                         ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UnlockPinWithEntity(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamily", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamilyResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamilyTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function ResendMessagesForIncomeFamily(ByVal sessionId As System.Guid, _
                                                 ByVal incomeFamilyId As System.Guid) As Long

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetSecurityToken", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetSecurityTokenResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/GetSecurityTokenTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function GetSecurityToken(ByVal sessionId As System.Guid) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

End Interface

End Namespace

Imports System.ServiceModel
Imports System.ServiceModel.Description

''' <summary>
''' Client-side contract for the EBT host service. Every operation is declared twice: a blocking
''' form, and a Task-returning form that uses the same Action and ReplyAction, so both forms send
''' and expect the same messages. ConfigurationName must equal the contract name given for the
''' client endpoint in configuration. Otherwise the channel cannot be built from that endpoint. No
''' Namespace is set, so the contract uses the default namespace, and that namespace is also the
''' prefix of every Action below. Changing one without the others stops requests from matching the
''' service's operations. Parameter names become XML element names in the request. Renaming a
''' parameter, even changing only its case, changes the message the service receives.
''' </summary>
<System.CodeDom.Compiler.GeneratedCode("System.ServiceModel", "4.0.0.0"), _
 ServiceContractAttribute(ConfigurationName:="IObrefenEBTHostService")> _
Public Interface IObrefenEBTHostService

    '' <summary>
    '' Taskes a session id to initiate the session on the client and server,
    '' a user name, a password and a connected type to validate the user.
    '' </summary>
    '' <params>
    '' sessionId - A GUID representing either a new or an existing session.
    '' userId - The userId to validate
    '' password - The associated password to be validated
    '' connectedType - client application type
    '' </params>
    '' <returns>
    '' EBTHostResponse that will have IsValid, SecurityToken and 
    '' Message
    '' </returns>   
    '' <remarks> Will create a new session for the client if doesn't 
    '' currently have one.</remarks>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOn", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOnResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/SignOnTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function [SignOn](ByVal sessionID As System.Guid, _
                      ByVal connectedType As Byte, _
                      ByVal [userID] As String, _
                      ByVal [password] As String) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of SignOn. Keep the parameter order and names identical to SignOn. The escaped
    ''' names [userID] and [password] in SignOn are sent as plain userID and password, so this
    ''' form's unescaped names produce the same elements. connectedType is a Byte, so only values
    ''' from 0 to 255 can be sent.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOn", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOnResponse")> _
    Function SignOnAsync(ByVal sessionID As System.Guid, _
                      ByVal connectedType As Byte, _
                      ByVal userID As String, _
                      ByVal password As String) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)
    '' <summary>
    '' Signs off the application from a session.
    '' </summary>
    '' <param>
    '' sessionId - A guid representing the sessionId currently in session.
    '' securityToken - securityToken returned by the signon method to be validated
    '' </param>
    '' <returns>
    '' bool indicating whether signoff was successful
    '' </returns>  

    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOff", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOffResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/SignOffTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function [SignOff](ByVal sessionID As System.Guid, ByVal securityToken As String) As Boolean

    ''' <summary>
    ''' Task form of SignOff. Among the operations shown, SignOff alone takes the token string as
    ''' its own argument. The other operations carry a SecurityAuthorization or an entity object
    ''' instead.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/SignOff", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/SignOffResponse")> _
    Function SignOffAsync(ByVal sessionID As System.Guid, ByVal securityToken As String) As System.Threading.Tasks.Task(Of Boolean)

    '' <summary>
    '' This function is used to add a cardholder to Obrefen Banking Host. 
    '' </summary>
    '' <params>
    '' Values required for successful service execution:
    '' SessionId, Version (can be UNK which is unknown), IncomeFamily Id, Household Id where you 
    '' want to add cardholder, EWIC card number (note if the HousheholdId is Unknown this value should 
    '' be unknonw), CardholderTypeCode (procided in the XBHS_CARDHOLDER_TYPE table), Cardholderperson
    '' values and securityAuthorization for the loggedin user.
    '' </params>
    '' <remarks> Optional values will take default values if no values assigned for them.</remarks>
    '' <returns>Success on sending the request to the backend.</returns>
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

    ''' <summary>
    ''' Task form of AddCardHolder. Visual Basic matches these nine arguments by position, but the
    ''' message carries them by name. houseHoldID, eWICCardNumber and cardHolderTypeCd are all
    ''' Strings, so a call that swaps any two of them compiles and sends the values under the wrong
    ''' elements. Note also that houseHoldID here has a capital H in the middle, unlike householdId
    ''' in the query operations.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolder", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderResponse")> _
    Function AddCardHolderAsync(ByVal sessionID As System.Guid, _
                           ByVal connectedType As Byte, _
                           ByVal version As String, _
                           ByVal incfID As System.Guid, _
                           ByVal houseHoldID As String, _
                           ByVal eWICCardNumber As String, _
                           ByVal cardHolderTypeCd As String, _
                           ByVal cardHolder As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardholderPerson, _
                           ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    '' <summary>
    '' This function is used to create an EWIC authorization Document (EBA).
    '' </summary>
    '' <params>
    '' "sessionID = guid, provided for a valid sessionID .
    '' Version — Up to 4 characters long. (NOTE: If Version is unknown the host will accept “UNK” as a the version)
    '' IncFIdGuid — Guid for the household to which the recipient belongs . The Guid is returned in 
    '' WICServiceResponse structure. 
    '' HouseholdID — Up to 20 characters long. (NOTE: If the HouseholdID is unknown the
    '' host will accept “UNK” as a valid Household ID) Assigned by interested party.
    '' EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE: If the card number is
    '' unknown the host will accept “UNK” as a valid EWICCard Number)
    '' security -  A structure containing all the securityAuthorization information.
    '' </params>
    '' <returns>
    '' WICServiceResponse structure containing a bool and string value, which indicates whether the request
    '' the request was successful along with the resulting value or the related error codes and 
    '' message. 
    '' </returns>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function CreateEBA(ByVal sessionID As System.Guid, _
                            ByVal connectedType As Byte, _
                            ByVal version As String, _
                            ByVal incfID As System.Guid, _
                            ByVal household As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                            ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of CreateEBA. This operation has no separate household id or card number
    ''' arguments. It takes a Household object, so household values travel inside that object rather
    ''' than as strings. The Action and ReplyAction must stay equal to those of CreateEBA.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAResponse")> _
    Function CreateEBAAsync(ByVal sessionID As System.Guid, _
                            ByVal connectedType As Byte, _
                            ByVal version As String, _
                            ByVal incfID As System.Guid, _
                            ByVal household As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                            ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)
    '' <summary>
    '' This function is used to get the status of the cards associated with a
    '' a household.
    '' </summary>
    '' <params>
    '' a. sessionId -- provided for valid sessionId.
    '' b. incFId — Guid for the household to which the recipient belongs.
    '' Assigned by the interested party. 
    '' c. Houhold Id — Up to 20 characters long. (NOTE: If the HouseholdID is 
    '' unknown the host
    '' will proerly handle “UNK” as a valid Household ID) Assigned by the
    '' interested party.
    '' d. CardNumber — Up to 15 digits long. Case sensitive. (NOTE: If the card
    '' number is unknown the host will properly handle “UNK” as a
    '' valid EWICCard Number). Assigned by server after registration.
    '' e. StartDate — maximumm number of days prior to the current date.
    '' f. EndDate — maximumm number of days prior to the current date.
    '' g. CardStatusCode — filtering on CardStatuses
    '' h. CardholderTypeCode — CHILD, PARTICIPANT, AUTHORIZEDREP
    '' i. MaxResults — Optionally the maximum number of Cards to return. Set to
    '' a very large number to indicate all cards. 
    '' j. security = Object of securityAuthorization structure containing the 
    '' FSCPrincipalId of the logged in user and Role information.
    '' <params>
    '' <returns>EBTHostResponse structure containing a CardHolderSearchResults structure with 
    '' CardHolderSearchResults[] values, which indicates whether the request was 
    '' successful along with the requested values or the related error codes and message.
    '' </returns>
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

    ''' <summary>
    ''' Task form of GetCardHoldersCards. maximumRequestedCount is a Short, so 32767 is the largest
    ''' count a caller can request. Passing 40000 through CShort throws an OverflowException at run
    ''' time, and an implicit Integer-to-Short narrowing does not compile under Option Strict On.
    ''' searchStartDate and searchEndDate are DateTime values, not day counts. The card number
    ''' parameter is spelled eWICCardNUmber with a capital U, and the element name follows that
    ''' exact spelling.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetCardHoldersCards", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetCardHoldersCardsResponse")> _
    Function GetCardHoldersCardsAsync(ByVal sessionID As System.Guid, _
                             ByVal connectedType As Byte, _
                             ByVal incfID As System.Guid, _
                             ByVal householdId As String, _
                             ByVal eWICCardNUmber As String, _
                             ByVal searchStartDate As System.DateTime, _
                             ByVal searchEndDate As System.DateTime, _
                             ByVal cardStatusCode As String, _
                             ByVal cardholderTypeCode As String, _
                             ByVal maximumRequestedCount As Short, _
                             ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM)
    '' <summary>
    '' This function is used to adjust the beneifits for the specified EWIC 
    '' cardnumber/Household Id.
    '' </summary>
    '' <params>
    '' a. sessionId -- provided for valid sessionId.
    '' b. IncFamId — Guid for the household to which the recipient belongs. 
    '' Assigned by the interested party. 
    '' c. MonthlyFoodBenefit — with the fields listed below filled up with valid
    '' values.
    '' * Household Id — Up to 20 characters long. (NOTE: If the HouseholdID is 
    '' unknown , the host will properly handle “UNK” as a valid 
    '' Household ID) Assigned by the interested party.
    '' * EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE:
    '' If the card number is unknown the host will properly handle
    '' “UNK” as a valid EWICCard Number). Assigned by the server after
    '' registration.
    '' * AdjustmentBeginDate — A valid date
    '' * AdjustmentEndDate — A valid End date
    '' * DollarAmount — Positive or Negative amount in dollars
    '' * Food Instrument — for High risk only
    '' d. security = Object of securityAuthorization structure containing the 
    '' FSCPrincipalId of the logged in user, Role information and AgencyId.
    '' <params>
    '' <returns> EBTHostResponse structure containing a bool value, which indicates 
    '' whether the request for the benefit adjustment was successful along with a 
    '' succesful message on sending the request to the Obrefen banking host to adjust 
    '' the benefits or related error codes and message.
    '' </returns>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustBenefits(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefit As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of AdjustBenefits. Each call carries exactly one MonthlyFoodBenefit. Use
    ''' AdjustMultipleBenefits to send several in one request. version and incfID are separate
    ''' arguments, while household and card values are carried inside monthlyFoodBenefit.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsResponse")> _
    Function AdjustBenefitsAsync(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefit As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    '' <summary>
    '' This function is used to adjust the benefits for multiple EWIC/Voucher 
    '' cards accross at most three households.
    '' </summary>
    '' <params>
    '' a. sessionId -- provided for valid sessionId.
    '' b. IncFamId — Guid for the household to which the recipient belongs. 
    '' Assigned by the interested party. 
    '' c. MonthlyFoodBenefit — Array formonthly food benefits with the following 
    '' information filled up with valid values.
    '' * Household Id — Up to 20 characters long. (NOTE: If the HouseholdID is 
    '' unknown , the host will properly handle “UNK” as a valid 
    '' Household ID) Assigned by the interested party.
    '' * EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE:
    '' If the card number is unknown the host will properly handle
    '' “UNK” as a valid EWICCard Number). Assigned by the server after
    '' registration.
    '' * AdjustmentBeginDate — A valid date
    '' * AdjustmentEndDate — A valid End date
    '' * DollarAmount — Positive or Negative amount in dollars
    '' * Food Instrument — for High risk only
    '' d. security = Object of securityAuthorization structure containing the 
    '' FSCPrincipalId of the logged in user, Role information and AgencyId.
    '' <params>
    '' <returns> EBTHostResponse structure containing a bool value, which indicates 
    '' whether the request for the benefit adjustment was successful along with a 
    '' succesful message on sending the request to the Obrefen banking host to adjust 
    '' the benefits or related error codes and message.
    '' </returns>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefitsResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefitsTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustMultipleBenefits(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefits() As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                                    ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring


    ''' <summary>
    ''' Task form of AdjustMultipleBenefits. The whole array is sent as one element within a single
    ''' request, so all entries succeed or fail together as far as this call's response can report.
    ''' The three-household limit described above is not enforced by this contract. An empty array
    ''' or Nothing is passed through as given, and what happens with it is decided by the service.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefits", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustMultipleBenefitsResponse")> _
    Function AdjustMultipleBenefitsAsync(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal monthlyFoodBenefits() As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit, _
                                    ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    '' <summary>
    '' This function is used to get the benefit balance for a given EWIC Card. 
    '' </summary>
    '' <params>
    '' a. SessionId -- provided for valid sessionId.
    '' b. IncFamGuid — Guid for the household to which the recipient belongs. 
    '' Assigned by the interested party.
    '' c. HouseholdID — Up to 20 characters long. (NOTE: If the HouseholdID is 
    '' uknown the host will p roperly handle “UNK” as a valid Household ID) 
    '' Assigned by the interested party.
    ''   d. EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE: If 
    ''   the card number is unknown the host will properly handle “UNK” as 
    ''   a valid EWICCard Number). Assigned by the server after registration.
    ''   e. Start Date — start date. 
    ''   f. End Date — End date.
    ''   g. MaximumRequestedCount — maximumn number of records to return. 
    ''   h. security = Object of securityAuthorization structure containing the  
    ''   FSCPrincipalId of the logged in user, Role information and AgencyId.
    '' <params>
    '' <returns> EBTHostResponse structure containing a BenefitHistory structure 
    '' with a BenefitBalance[] structure values, which indicates whether the request 
    '' for the benefit balance was successful along with requested values or related 
    '' error codes and messages.
    '' </returns>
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

    ''' <summary>
    ''' Task form of GetBenefitBalance. The same 32767 ceiling applies to maximumRequestedCount
    ''' because it is a Short. Here the card number parameter is spelled eWICCardNumber with a
    ''' lower-case "u", unlike GetCardHoldersCards and UpdateCardHolder. Each operation's spelling
    ''' has to stay as it is, because each becomes a different element name.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetBenefitBalance", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetBenefitBalanceResponse")> _
    Function GetBenefitBalanceAsync(ByVal sessionID As System.Guid, _
                               ByVal connectedType As Byte, _
                               ByVal incfID As System.Guid, _
                               ByVal householdId As String, _
                               ByVal eWICCardNumber As String, _
                               ByVal searchStartDate As System.DateTime, _
                               ByVal searchEndDate As System.DateTime, _
                               ByVal maximumRequestedCount As Short, _
                               ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfArrayOfBenefitBalance83GHOvcM)
    '' <summary>
    '' This function is used to Unlock a card if its pin has been locked because 
    '' of too many failed password attempts. 
    '' </summary>
    '' <params>
    '' a. SessionId -- provided for valid sessionId.
    '' b. IncFamId — Guid for the household to which the recipient belongs. 
    '' Assigned by the interested party.
    '' c. HouseholdID — Up to 20 characters long. (NOTE: If the HouseholdID is 
    '' unknown the host will properly handle “UNK” as a valid Household ID) 
    '' Assigned by the interested party.
    '' d. EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE: If 
    '' the card number is unknown the host will properly handle “UNK” as a 
    '' valid EWICCard Number). Assigned by the server after registration.
    '' e. security = Object of securityAuthorization structure containing the FSCPrincipalId 
    '' of the logged in user, Role information and AgencyId.
    '' <params>
    '' <returns> EBTHostResponse structure containing a bool value, which indicates 
    '' whether the request to unlock the card was successful along with a succesful 
    '' message on sending the request to the Obrefen banking host to unlock the Pin 
    '' for the card or related error codes and message.
    '' </returns>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPIN", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPINResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPINMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UnlockPIN(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal incfID As System.Guid, _
                        ByVal householdId As String, _
                        ByVal eWICCardNumber As String, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of UnlockPIN. Unlike the add, update and adjust operations, UnlockPIN takes no
    ''' version argument. The household and card are identified only by incfID, householdId and
    ''' eWICCardNumber.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPIN", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPINResponse")> _
    Function UnlockPINAsync(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal incfID As System.Guid, _
                        ByVal householdId As String, _
                        ByVal eWICCardNumber As String, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)
    '' <summary>
    '' This function is used to update the Card status for a card in the 
    '' Obrefen banking host. 
    '' </summary>
    '' <params>
    '' a. SessionId -- provided for valid sessionId.
    '' b. IncFamId — Guid for the household to which the recipient belongs. Assigned by 
    '' the interested party.
    '' c. HouseholdID — Up to 20 characters long. (NOTE: If the HouseholdID is unknown 
    '' the host will properly handle “UNK” as a valid Household ID) Assigned by 
    '' the interested party.
    '' d. EWICCardNumber — Up to 30 characters long. Case sensitive. (NOTE: If the card number 
    '' is unknown the host will properly handle “UNK” as a valid EWICCard Number). 
    '' Assigned by the server after registration.
    '' e. CardStatusCode — Proper Card Status code. For example, “INVALID” for void card. 
    '' f. CardStatusReasonCode —(OP) Optional
    '' g. CardStatusDate — Current Date
    '' h. ReplacementWICCardNumber — types and vlaues 
    '' i. CardHolderTypeCde — Valid codes “PARTICIPANT”,“AUTHORIZEDREP”,“CHILD”.
    '' j. CardHolderPerson — Optional structure containing the clients.
    '' * FirstName — Up to 60 characters long. (OP)
    '' * Middle Name — Up to 60 characters long. (OP)
    '' * LastName — Up to 60 characters long. (OP)
    '' * Status — Up to 15 characters long. (OP)
    '' * Status Reason Code — Up to 4 characters long. Case sensitive. (OP)
    '' * PreviousEWICCardNumber — Up to 20 characters long. (OP)
    '' * ReplacementEWICCardNumber — Up to 20 characters long. (OP)
    '' * SSN — Up to 9 characters long. Case sensitive. (OP)
    '' * CaseWorkerFirstName — Up to 204 characters long. (OP)
    '' * CaseWorkerLastName — Up to 60 characters long. (OP)
    '' * CaseWorkerTitle — Up to 60 characters long. (OP)
    '' * PID — Up to 10 characters long. Case sensitive. (OP)
    '' * DateOfBirth — (OP
    '' * Gender — Valid gender codes: MALE or FEMALE (OP). 
    '' * Ethnicity — "White, non-Hispanic," "HispanicorLatino," "American IndianorAlaskan Native," "AsianorPacificIslander," "Other" or "Unknown" (OP)
    '' * PersonMailAddress (OP)
    '' ** MailAddressLine1 — Up to 50 characters long (OP)
    '' ** MailAddressLine2 — Up to 50 characters long. (OP)
    '' ** City — Up to 28 characters long. (OP)
    '' ** StateCode — Up to 2 characters long. Case sensitive. (OP)
    '' ** ZipCode — 5-digit US Postal Service ZipCode Case sensitive. (OP)
    '' k. security = Object of securityAuthorization structure containing the FSCPrincipalId 
    '' of the logged in user, Role information and AgencyId.
    '' <params>
    '' <returns> EBTHostResponse structure containing a bool value, which indicates whether 
    '' the request for the upadte card was successful along with a succesful message on 
    '' sending the request to the Obrefen banking host to update the card or related error 
    '' codes and message.
    '' </returns>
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

    ''' <summary>
    ''' Task form of UpdateCardHolder. There are thirteen arguments, and most of those between
    ''' incfID and cardHolderPerson are Strings, so a misordered call compiles without complaint.
    ''' cardStatusDate is a DateTime, which is a value type, so it is always sent and cannot be left
    ''' out like the optional string fields. Passing Nothing for it sends DateTime.MinValue, which
    ''' is 1 January of year 1 at midnight.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolder", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderResponse")> _
    Function UpdateCardHolderAsync(ByVal sessionID As System.Guid, _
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
                              ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)
    '' <summary>
    '' This function is used to update an existing EBA
    '' </summary>
    '' <params>
    '' a. sessionID = guid, provided for a valid sessionID .
    '' b. Version — Up to 4 characters long. (NOTE: If Version is unknown the host
    '' will accept “UNK” as the version)
    '' c. IncFamId — Guid for the household to which the recipient belongs . Assigned by 
    '' the interested party. 
    '' d. Household -  A structure containing all the household information enterd by the 
    '' user necessary for creating a household.
    '' e. security -  A structure containing all the securityAuthorization information.
    '' <params>
    '' <returns> EBTHostResponse structure containing a bool value, which indicates whether 
    '' the request to update the EBA was successful along with a succesful message on 
    '' sending the request to the Obrefen banking host to create the EBA or related error 
    '' codes and message.
    '' </returns>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAMPSCServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateEBA(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal version As String, _
                        ByVal incfID As System.Guid, _
                        ByVal houseHold As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                        ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of UpdateEBA. UpdateEBA has exactly the same parameter list as CreateEBA, so the
    ''' two differ on the wire only by Action. Calling one in place of the other compiles and
    ''' reaches the other operation on the host.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBA", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAResponse")> _
    Function UpdateEBAAsync(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal version As String, _
                       ByVal incfID As System.Guid, _
                       ByVal houseHold As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.Household, _
                       ByVal security As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.SecurityAuthorization) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    ''' <summary>
    ''' CreateEBAWithEntity sends one EBAEntity in place of the version, incfID, household and
    ''' security arguments of CreateEBA. Only sessionID and connectedType stay outside the entity.
    ''' Its Action is distinct from CreateEBA, so both forms coexist, and fields can be added to
    ''' EBAEntity without changing this signature.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function CreateEBAWithEntity(ByVal sessionID As System.Guid, _
                          ByVal connectedType As Byte, _
                          ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring


    ''' <summary>
    ''' Task form of CreateEBAWithEntity. The Action and ReplyAction must stay identical to the
    ''' blocking form above.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/CreateEBAWithEntityResponse")> _
    Function CreateEBAWithEntityAsync(ByVal sessionID As System.Guid, _
                          ByVal connectedType As Byte, _
                          ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    ''' <summary>
    ''' UpdateEBAWithEntity names its parameter ebaentity, all lower case, while CreateEBAWithEntity
    ''' uses ebaEntity. The element name follows each spelling, so renaming the parameter in only
    ''' one place changes the message for that operation alone.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateEBAWithEntity(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of UpdateEBAWithEntity. It keeps the lower-case ebaentity spelling so that its
    ''' request matches the blocking form.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateEBAWithEntityResponse")> _
    Function UpdateEBAWithEntityAsync(ByVal sessionID As System.Guid, _
                      ByVal connectedType As Byte, _
                      ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)


    ''' <summary>
    ''' AddCardHolderWithEntity takes a CardHolderAddEntity, while the update operation takes a
    ''' CardHolderUpdateEntity. Because the two types are distinct, an add payload cannot be passed
    ''' to the update operation, or the reverse, without a compile error. The parameter is spelled
    ''' cardholderEntity with a lower-case "h".
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AddCardHolderWithEntity(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of AddCardHolderWithEntity. It keeps the cardholderEntity spelling with a
    ''' lower-case "h", matching the blocking form rather than the update operation.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AddCardHolderWithEntityResponse")> _
    Function AddCardHolderWithEntityAsync(ByVal sessionID As System.Guid, _
                       ByVal connectedType As Byte, _
                       ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)


    ''' <summary>
    ''' UpdateCardHolderWithEntity spells its parameter cardHolderEntity with a capital H, unlike
    ''' AddCardHolderWithEntity. It replaces the thirteen positional arguments of UpdateCardHolder
    ''' with one object, so the ordering risk of that call does not arise here.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UpdateCardHolderWithEntity(ByVal sessionID As System.Guid, _
                          ByVal connectedType As Byte, _
                          ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of UpdateCardHolderWithEntity. It uses the same Action, ReplyAction and parameter
    ''' spelling as the blocking form.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UpdateCardHolderWithEntityResponse")> _
    Function UpdateCardHolderWithEntityAsync(ByVal sessionID As System.Guid, _
                         ByVal connectedType As Byte, _
                         ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    ''' <summary>
    ''' AdjustBenefitsWithEntity takes a single BenefitEntity, even though its parameter is named
    ''' adjustBenefitEntity. There is no array counterpart among the entity operations, so several
    ''' adjustments in one request still go through AdjustMultipleBenefits.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function AdjustBenefitsWithEntity(ByVal sessionID As System.Guid, _
                         ByVal connectedType As Byte, _
                         ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of AdjustBenefitsWithEntity. It uses the same Action and ReplyAction as the
    ''' blocking form.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/AdjustBenefitsWithEntityResponse")> _
    Function AdjustBenefitsWithEntityAsync(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

    ''' <summary>
    ''' UnlockPinWithEntity spells "Pin" in mixed case, while UnlockPIN uses "PIN". Action strings
    ''' are compared exactly, so each operation must keep its own spelling in both the method name
    ''' and the Action.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntityResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntityTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function UnlockPinWithEntity(ByVal sessionID As System.Guid, _
                        ByVal connectedType As Byte, _
                        ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of UnlockPinWithEntity. It keeps the mixed-case "Pin" in its Action, matching the
    ''' blocking form.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntity", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/UnlockPinWithEntityResponse")> _
    Function UnlockPinWithEntityAsync(ByVal sessionID As System.Guid, _
                      ByVal connectedType As Byte, _
                      ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)


    ''' <summary>
    ''' ResendMessages takes only the session id. It returns a Long, a 64-bit integer, rather than
    ''' an EBTHostResponse. Because there is no message field in the reply, a failure reaches the
    ''' caller only through the declared TALMEBEXServiceException fault or a communication
    ''' exception.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessages", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function ResendMessages(ByVal sessionId As System.Guid) As Long


    ''' <summary>
    ''' Task form of ResendMessages. It shares the Action of the blocking form and returns the same
    ''' 64-bit value.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessages", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesResponse")> _
    Function ResendMessagesAsync(ByVal sessionId As System.Guid) As System.Threading.Tasks.Task(Of Long)

    ''' <summary>
    ''' ResendMessagesForIncomeFamily restricts the resend to one income family id. Both parameters
    ''' are Guids, so a call that swaps sessionId and incomeFamilyId compiles and sends each value
    ''' under the other element name. The parameter is spelled sessionId here, as in the other
    ''' resend and token operations, while most other operations use sessionID.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamily", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamilyResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamilyTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function ResendMessagesForIncomeFamily(ByVal sessionId As System.Guid, _
                                                 ByVal incomeFamilyId As System.Guid) As Long

    ''' <summary>
    ''' Task form of ResendMessagesForIncomeFamily. It keeps the sessionId and incomeFamilyId
    ''' spellings, because they are the element names the blocking form sends.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamily", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/ResendMessagesForIncomeFamilyResponse")> _
    Function ResendMessagesForIncomeFamilyAsync(ByVal sessionId As System.Guid, _
                                                ByVal incomeFamilyId As System.Guid) As System.Threading.Tasks.Task(Of Long)

    ''' <summary>
    ''' GetSecurityToken takes only the session id and returns the same EBTHostResponseOfstring type
    ''' that SignOn returns. Callers can therefore handle both responses the same way.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetSecurityToken", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetSecurityTokenResponse"), _
     FaultContract(GetType(TALMEBEX.Services.Base.BusinessObjects.TALMEBEXServiceException), Action:="http://tempuri.org/IObrefenEBTHostService/GetSecurityTokenTALMEBEXServiceExceptionFault", Name:="TALMEBEXServiceException", [Namespace]:="http://schemas.datacontract.org/2004/07/TALMEBEX.Services.Base.BusinessObjects")> _
    Function GetSecurityToken(ByVal sessionId As System.Guid) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring

    ''' <summary>
    ''' Task form of GetSecurityToken. The Action and ReplyAction must stay equal to those of the
    ''' blocking form.
    ''' </summary>
    <OperationContractAttribute(Action:="http://tempuri.org/IObrefenEBTHostService/GetSecurityToken", ReplyAction:="http://tempuri.org/IObrefenEBTHostService/GetSecurityTokenResponse")> _
    Function GetSecurityTokenAsync(ByVal sessionId As System.Guid) As System.Threading.Tasks.Task(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponseOfstring)

End Interface

Imports TALMEBEX.Services
Imports TALMEBEX.Services.Base.BusinessObjects
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Services.ObrefenEBTHost.BusinessObjects
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Collections
Imports System.ServiceModel
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services

Namespace TALMEBEX.LorreNia
''' <summary>
''' Implements ILorreNia as a thin client for the host service. Each public operation builds a new
''' ObrefenEBTHostServiceClient on the configured endpoint, adds context such as the session id, the
''' connection flag and sometimes the product version, copies the proxy reply into an
''' EBTHostResponse, and then closes the client. On failure an operation aborts its client and then
''' does one of four things: calls itself again, re-authenticates after a "Session does not exist"
''' fault (some operations only), asks the user, or throws. One retry counter is shared by the whole
''' instance.
''' </summary>
Public Class LorreNia
    Implements ILorreNia
    Implements IDisposable

#Region "Class Members"

    'COMMON MEMBERS
    Private _workitem As WorkItem
    ''' <summary>
    ''' This default holds only until the work item is injected; the Workitem setter overwrites it.
    ''' </summary>
    Private _isConnected As Boolean = True
    ''' <summary>
    ''' Name of the client endpoint configuration entry passed to every ObrefenEBTHostServiceClient
    ''' constructor in this class. Once the Workitem setter runs, it is assigned together with
    ''' _isConnected, so the remote entry always pairs with flag 1 and the local entry with flag 2.
    ''' </summary>
    Private _endPoint As String = "ObrefenEBTHostServiceEndPoint"
    ''' <summary>
    ''' This is one counter for the whole instance, shared by every operation and by both the
    ''' timeout path and the connectivity path. It is not tracked per request.
    ''' </summary>
    Private _timesTried As Integer
    ''' <summary>
    ''' Records that Dispose(Boolean) has run. The check on it in Dispose guards an empty block, so
    ''' calling Dispose a second time has no further effect.
    ''' </summary>
    Private disposedValue As Boolean

#End Region

#Region "Properties"

    ''' <summary>
    ''' The Composite UI Application Block injects the work item when this service is built. Until
    ''' then the defaults below apply: the connected flag and the remote endpoint.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property Workitem() As WorkItem
        Set(ByVal value As WorkItem)
            ' The reference is kept for the life of the object. The parameter operations, SignOff,
            ' GetSecurityToken and ResendMessages read SessionID from its Items. Every retry
            ' handler tests whether it is Nothing to choose between a dialog and a silent retry or
            ' rethrow.
            _workitem = value

            ' Items.Get returns the stored object as is, so Connected may hold a Boolean or
            ' anything CBool can convert, such as the string "True". A value CBool cannot convert
            ' makes the setter throw while the work item is being injected.
            Dim isConnected As Object = _workitem.Items.Get("Connected")
            ' A Nothing value for Connected converts to False through CBool, which selects the
            ' local endpoint and sends flag 2 to the host.
            If (CBool(isConnected) = True) Then
                ' A true Connected value leads every operation that sends a connection flag to
                ' send 1, and selects the remote endpoint entry.
                _isConnected = True
                ' Both endpoint names must exist as client endpoint entries in the application
                ' configuration.
                _endPoint = "ObrefenEBTHostServiceEndPoint"
            Else
                ' With _isConnected False, the parameter overloads send 2 as the connection flag.
                ' The entity overloads ignore this field and forward the caller's connectedType.
                _isConnected = False
                ' Clients built after this point use the local endpoint entry. Clients already
                ' created keep the endpoint they were built with.
                _endPoint = "ObrefenEBTHostServiceLocalEndPoint"
            End If

        End Set
    End Property

#End Region

#Region "Private Method"

    ''' <summary>
    ''' Handles the catch-all case. For a CommunicationException it asks the user through a
    ''' Retry/Cancel dialog with a reason line; for anything else it throws.
    ''' </summary>
    Private Function ReThrowException(ByVal ex As Exception) As MsgBoxResult
        ' Nothing gives the enum value 0, which no named MsgBoxResult member uses. Every path
        ' below either assigns Retry or Cancel or throws, so 0 is never returned.
        Dim result As MsgBoxResult = Nothing
        ' TypeOf also matches subclasses, so any exception derived from CommunicationException,
        ' such as EndpointNotFoundException, takes the dialog path. FaultException derives from it
        ' too, but the operations catch faults in earlier handlers, so faults do not reach this
        ' overload from them.
        If TypeOf ex Is System.ServiceModel.CommunicationException Then

            ' Only when the work item is present does this method show UI. Callers also branch on
            ' the same test to decide between the dialog path and the counted silent path.
            If Not _workitem Is Nothing Then

                ' The reason text depends on the exception's type. Only types missing from the
                ' reason table show the exception's own message.
                Dim exceptionReason As String = GetCommunicationExceptionReason(ex)
                ' MessageBox.Show returns a DialogResult that is converted implicitly to
                ' MsgBoxResult. This works because Retry and Cancel have the same numeric values
                ' in both enums.
                result = MessageBox.Show( _
                                         String.Format("The workstation or application cannot communicate with the server." & vbCrLf & "When the connectivity problem has been resolved, press Retry;" & vbCrLf & "otherwise, press Cancel to close the application." & vbCrLf & vbCrLf & "Reason: {0}", exceptionReason), _
                                         "Connectivity Problem", _
                                         MessageBoxButtons.RetryCancel, _
                                         MessageBoxIcon.Question)
            Else

                ' Without a work item no dialog can be shown, so Retry is returned and the
                ' caller's attempt counter decides when to give up.
                result = MsgBoxResult.Retry

            End If
        Else
            ' Any non-communication error is replaced by a plain Exception with the same message
            ' and the same InnerException. Callers can no longer catch it by its original type,
            ' and its stack trace starts here.
            Throw New Exception(ex.Message, ex.InnerException)
        End If

        ' At this point result holds Retry or Cancel. Closing the dialog from its title bar with
        ' RetryCancel buttons also yields Cancel.
        Return result

    End Function

    ''' <summary>
    ''' Decides the response to a timeout. The dialog is shown only when a work item exists and the
    ''' caller passes showMessageBox; every other path returns Retry.
    ''' </summary>
    Private Function ReThrowException(ByVal ex As Exception, ByVal showMessageBox As Boolean) As MsgBoxResult
        ' Starts at 0, as in the other overload. Every branch below replaces it with Retry or a
        ' dialog result, or throws.
        Dim result As MsgBoxResult = Nothing
        ' Operations call this overload only from their TimeoutException handlers. For those calls
        ' the decision depends on whether a work item exists and on showMessageBox.
        If TypeOf ex Is TimeoutException Then
            If Not _workitem Is Nothing Then
                ' Callers set showMessageBox only when their counter reaches 10, so the first ten
                ' timeouts in a row never prompt.
                If showMessageBox = True Then
                    ' The Reason line shows ex.Message verbatim after a line break. The dialog's
                    ' Retry and Cancel buttons map to the two values the callers test.
                    result = MessageBox.Show( _
                                             String.Format("The request has been timed out, " & vbCrLf & "press Retry to initiate the request again or Cancel to close the application" & vbCrLf & vbCrLf & "Reason: " & vbCrLf & "{0}", ex.Message), _
                                             "Request Timeout", _
                                             MessageBoxButtons.RetryCancel, _
                                             MessageBoxIcon.Question)
                Else

                    ' With showMessageBox False the timeout counts as a silent request to retry.
                    ' The caller then increments the shared counter, sleeps and calls itself.
                    result = MsgBoxResult.Retry

                End If
            Else
                ' No work item means no dialog at all. The caller's counter alone ends the loop,
                ' rethrowing after the eleventh consecutive failure.
                result = MsgBoxResult.Retry
            End If
        Else
            ' Any other type is rethrown as a plain Exception with the same message and
            ' InnerException, the same treatment as in the single-argument overload.
            Throw New Exception(ex.Message, ex.InnerException)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Passes on an untyped fault as a plain Exception with the fault's message. The fault code and
    ''' any fault detail are not carried over.
    ''' </summary>
    Private Sub ReThrowException(ByVal ex As FaultException)
        ' Overload resolution picks this Sub for a variable typed FaultException and the generic
        ' overload for FaultException(Of TALMEBEXServiceException), so each catch block reaches
        ' the matching converter without a cast. This Sub never returns normally.
        Throw New Exception(ex.Message, ex.InnerException)
    End Sub

    ''' <summary>
    ''' Builds one message from the fault text, the detail message and each entry in
    ''' Detail.Exceptions, separated by line breaks. The host's ErrorId goes into Data("ErrorID").
    ''' </summary>
    Private Sub ReThrowException(ByVal ex As FaultException(Of TALMEBEXServiceException))
        ' Detail is the TALMEBEXServiceException carried inside the fault. When the host sends
        ' none, only the fault's own message is kept.
        If Not ex.Detail Is Nothing Then
            ' The first two lines are always the fault text and the detail message, in that order.
            ' With Exceptions holding "a" and "b", the result reads fault text, detail message, a,
            ' b, each on its own line.
            Dim strErr As String = ex.Message & vbCrLf & ex.Detail.Message
            ' Detail.Exceptions must be a non-null collection here. An empty one adds nothing to
            ' the message.
            For Each s As String In ex.Detail.Exceptions
                strErr = strErr & vbCrLf & s
            Next
            ' The message is capped at 2000 characters. For example, a 2500-character join keeps
            ' only its first 2000 characters, so trailing inner messages may be lost.
            If strErr.Length > 2000 Then strErr = strErr.Substring(0, 2000)
            Dim newException As Exception
            ' The original InnerException is kept, but the FaultException itself is not attached.
            ' Code that catches the new exception sees neither the fault type nor the fault's
            ' stack trace.
            newException = New Exception(strErr, ex.InnerException)
            ' ErrorID is copied only when ErrorId differs from its type's default value. An
            ' existing entry is overwritten rather than added twice.
            If Not newException.Data Is Nothing AndAlso ex.Detail.ErrorId <> Nothing Then
                If newException.Data.Contains("ErrorID") Then
                    newException.Data("ErrorID") = ex.Detail.ErrorId
                Else
                    newException.Data.Add("ErrorID", ex.Detail.ErrorId)
                End If
            End If
            ' The Sub ends here on every path. Callers treat each call to this overload as one
            ' that does not return.
            Throw newException
        Else
            ' Without detail, only the fault message and InnerException survive.
            Throw New Exception(ex.Message, ex.InnerException)
        End If
    End Sub

    ''' <summary>
    ''' Maps a WCF exception type to a fixed, readable reason for the connectivity dialog.
    ''' </summary>
    Private Function GetCommunicationExceptionReason(ByVal ex As Exception) As String

        ' Every Case assigns reasonString, so the result is empty only when an unlisted exception
        ' has an empty message.
        Dim reasonString As String = String.Empty

        ' Select Case True takes the first case whose test is true. A subtype listed after its
        ' base type would never be reached.
        Select Case True

            ' Each test inspects the same exception object. The first matching line decides the
            ' text, and later lines are not evaluated.
            Case TypeOf ex Is ActionNotSupportedException
                reasonString = "The action related to the operation invoked does not match any action of operations in the server."
            Case TypeOf ex Is AddressAccessDeniedException
                reasonString = "Access to the address is denied."
            Case TypeOf ex Is AddressAlreadyInUseException
                reasonString = "Address is unavailable because it is already in use."
            Case TypeOf ex Is ChannelTerminatedException
                reasonString = "Channel is terminated due to server closing the associated connection."
            Case TypeOf ex Is CommunicationObjectAbortedException
                reasonString = "The call to a communication object has aborted."
            Case TypeOf ex Is CommunicationObjectFaultedException
                reasonString = "The call to a communication object has faulted."
            Case TypeOf ex Is System.ServiceModel.Dispatcher.MessageFilterException
                reasonString = "The quota of nodes inspected by a filter is exceeded."
            Case TypeOf ex Is EndpointNotFoundException
                reasonString = "Remote endpoint could not be found or reached."
            Case TypeOf ex Is FaultException
                reasonString = "SOAP Fault."
            Case TypeOf ex Is PoisonMessageException
                reasonString = "The Message is deemed poison."
            Case TypeOf ex Is ProtocolException
                reasonString = "Communication with the remote party is impossible due to mismatched data transfer protocols."
            Case TypeOf ex Is System.ServiceModel.Security.MessageSecurityException
                reasonString = "Error with the security applied on a message."
            Case TypeOf ex Is System.ServiceModel.Security.SecurityAccessDeniedException
                reasonString = "Security authorization request failed."
            Case TypeOf ex Is System.ServiceModel.Security.SecurityNegotiationException
                reasonString = "Error in negotiating the security context for a message."
            Case TypeOf ex Is ServerTooBusyException
                reasonString = "Server is too busy to accept a message."
            Case TypeOf ex Is ServiceActivationException
                reasonString = "Service failed to activate."
            ' Types not listed here show their own message text.
            Case Else
                reasonString = ex.Message

        End Select

        ' The returned text is placed after "Reason:" in the connectivity dialog built by
        ' ReThrowException.
        Return reasonString

    End Function

    ''' <summary>
    ''' Exits with code 0 no matter why the user cancelled.
    ''' </summary>
    Private Sub CloseApplication()

        ' Environment.Exit ends the process from inside the caller's Catch block. That operation's
        ' Finally does not run, and its caller receives neither a value nor an exception.
        System.Environment.Exit(0)

    End Sub

    ''' <summary>
    ''' Closes a client whose reply has arrived; if closing times out or fails, aborts it instead.
    ''' </summary>
    Private Sub CloseProxy(ByVal proxy As ObrefenEBTHostServiceClient)
        Try
            ' Close waits for the channel to shut down normally and can itself raise
            ' CommunicationException or TimeoutException when the connection is lost at that
            ' moment.
            proxy.Close()
        Catch ex As CommunicationException
            ' Abort does not wait on the server, so neither of these two exception types escapes
            ' CloseProxy. Any other exception type from Close does escape, and because operations
            ' call CloseProxy inside their Try, it reaches their catch-all handler.
            proxy.Abort()
        Catch ex As TimeoutException
            proxy.Abort()
        End Try
    End Sub

#End Region

#Region "ILorreNia"

#Region "Biz Status"

    ''' <summary>
    ''' Adds a cardholder through the host's AddCardHolder. The stored session id, the connection
    ''' flag and the product version go ahead of the caller's arguments. The handlers below are the
    ''' pattern that every operation in this class repeats.
    ''' </summary>
    Public Function AddCardHolder(ByVal incfID As System.Guid, _
                                  ByVal houseHoldID As String, _
                                  ByVal eWICCardNumber As String, _
                                  ByVal cardHolderTypeCd As String, _
                                  ByVal cardHolder As CardholderPerson, _
                                  ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.AddCardHolder
        ' Every handler either assigns response, throws, or exits the process. So whenever this
        ' method returns normally, response holds a mapped reply, either from this attempt or from
        ' a recursive retry.
        Dim response As EBTHostResponse(Of String) = Nothing
        ' The client is built before the Try. A constructor failure, such as an endpoint name
        ' missing from configuration, therefore reaches the caller directly with no retry or
        ' dialog, and inside the handlers proxy is always set.
        Dim proxy As ObrefenEBTHostServiceClient
        ' The string names a client endpoint configuration entry, chosen in the Workitem setter.
        ' Each call builds its own client.
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        ' Catch order matters here and in every operation below. FaultException(Of
        ' TALMEBEXServiceException) derives from FaultException, and FaultException derives from
        ' CommunicationException. Each handler must therefore stay above the next one, or host
        ' faults would land in the connectivity Retry/Cancel path. TimeoutException is not a
        ' CommunicationException, so it needs a handler of its own.
        Try
            Dim sessionId As Guid
            ' This sends the running application's product version, not a version of this
            ' component.
            Dim version As String = Application.ProductVersion
            ' The host gets 1 when the work item marked the client as connected, and 2 otherwise.
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                ' When there is no work item or no SessionID entry, sessionId keeps the default
                ' Guid value and that is what gets sent. A SessionID entry that is not a Guid
                ' makes the cast throw into the catch-all handler.
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' The host receives session id, connection flag and version first, then the caller's
            ' values in their original order. Each retry sends the same cardHolder and
            ' securityObject instances again.
            proxyResponse = proxy.AddCardHolder(sessionId, isConnected, version, incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            ' SecurityToken and Result are copied as received. A Nothing token or result passes
            ' through without error, unlike a Nothing ServiceMessages array.
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            ' The List constructor throws on a Nothing ServiceMessages array. The catch-all
            ' handler then turns that into a plain Exception.
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)

            ' The response is already mapped, so a close that times out or fails only aborts the
            ' channel and the request is not sent again.
            CloseProxy(proxy)

        Catch ex As TimeoutException

            ' After a failed call the channel may be faulted, and Close on a faulted channel
            ' throws. Abort tears the channel down without that risk. A new client is built for
            ' every attempt, so the aborted one is never reused.
            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Worked count for the shared retry counter. Attempt k starts with _timesTried = k -
            ' 1, so attempts 1 to 10 fail silently and the prompt appears only after attempt 11.
            ' With a work item, pressing Retry resets the counter and starts another ten silent
            ' attempts. Without a work item nothing is shown, and the eleventh failure rethrows
            ' the TimeoutException.
            Dim showMessageBox As Boolean = _timesTried = 10
            ' For a TimeoutException this overload never throws, so messageResult is Retry or
            ' Cancel here. It is Cancel only when the user dismisses the timeout dialog.
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            ' Because only Retry or Cancel can reach this point, exactly one of the two inner
            ' branches runs on every timeout.
            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        ' Throw without an argument rethrows the original TimeoutException with
                        ' its stack intact. Callers without a work item therefore see the real
                        ' timeout type, not a wrapped copy.
                        If _workitem Is Nothing Then Throw
                    End If

                    ' This blocks the calling thread for two seconds per attempt. Ten silent
                    ' timeout retries therefore add at least 20 seconds of sleep on top of each
                    ' call's own timeout before the prompt.
                    System.Threading.Thread.Sleep(2000)
                    ' A retry resends the complete request. Nothing here checks whether the host
                    ' already applied an earlier attempt, which matters for operations that create
                    ' or change records.
                    response = AddCardHolder(incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        ' Cancel ends the process with exit code 0. The caller gets neither a
                        ' response nor an exception.
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' The match is on the fault text alone, ignoring case under the current culture; any
            ' other wording goes to the rethrow. This branch uses _workitem without a null check,
            ' so it needs the work item to be set.
            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                ' The flag is added to the root work item before Authenticate runs, so it is
                ' already present while authentication happens.
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                ' Get(Of T)(True) asks the Composite UI service collection to insist that an
                ' IAuthenticationService is registered rather than return Nothing. Authenticate
                ' completes before the retry below starts.
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' The retried call reads SessionID from the work item again, so it sends whatever
                ' id Authenticate left there. These re-authentication passes are not counted by
                ' _timesTried.
                response = AddCardHolder(incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, securityObject)
            Else
                ' Any other host fault goes to the detail-aware converter, which throws a plain
                ' Exception. This includes a fault whose text merely contains the session phrase,
                ' because the test above uses Equals and not a substring match.
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' No retry or dialog is offered for an untyped fault. This path always ends in an
            ' exception thrown from ReThrowException.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' This handler is reached by CommunicationExceptions that are not faults and by every
            ' other error, such as a failed Guid cast or a Nothing array in the response mapping.
            ' Only CommunicationExceptions come back as Retry or Cancel. Anything else is thrown
            ' again from ReThrowException as a plain Exception.
            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    ' Without a work item, connectivity failures are counted just like timeouts,
                    ' with the same counter. Mixed timeouts and connectivity errors therefore add
                    ' up toward the same limit of 11 attempts.
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            ' This rethrows the original CommunicationException with its type
                            ' intact. It is not the plain Exception that ReThrowException builds
                            ' for other types.
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        ' If this recursive call throws, the exception leaves this Catch block
                        ' directly. The sibling Catch clauses of this Try do not see it, so it
                        ' passes up through every outer frame unchanged.
                        response = AddCardHolder(incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, securityObject)
                    Else
                        ' With a work item the user decided on Retry in the dialog. This retry
                        ' neither sleeps nor counts, so each Retry click adds one more level of
                        ' recursion.
                        response = AddCardHolder(incfID, houseHoldID, eWICCardNumber, cardHolderTypeCd, cardHolder, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        ' Reached when the user presses Cancel on, or closes, the connectivity
                        ' dialog. The process ends here.
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is reset when each frame leaves, innermost first. Because every retry
            ' increments before recursing, the count seen by deeper attempts is not disturbed by
            ' this reset.
            _timesTried = 0
        End Try

        ' After a successful retry, response holds the innermost frame's mapped result, handed
        ' back up through each level of recursion unchanged.
        Return response

    End Function

    ''' <summary>
    ''' Sends several monthly benefit adjustments in one AdjustMultipleBenefits call. Retries and
    ''' re-authentication reuse the same list instance.
    ''' </summary>
    Public Function AdjustBenefits(ByVal incfID As System.Guid, ByVal monthlyFoodBenefits As System.Collections.Generic.List(Of TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.MonthlyFoodBenefit), _
                                   ByVal securityObject As SecurityAuthorization) As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBTHostResponse(Of String) Implements ILorreNia.AdjustBenefits

        ' This method follows the same flow as the parameter form of AddCardHolder: one new client
        ' per attempt, the same four handlers in the same order, and the shared counter reset in
        ' Finally.
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim version As String = Application.ProductVersion
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            ' Only SecurityToken, result and ServiceMessages are read from the generated reply
            ' type below.
            Dim proxyResponse As EBTHostResponseOfstring
            ' A Nothing list makes ToArray throw before anything is sent, which ends in the
            ' catch-all handler. An empty list is sent as an empty array.
            proxyResponse = proxy.AdjustMultipleBenefits(sessionId, isConnected, version, incfID, monthlyFoodBenefits.ToArray, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            ' ServiceMessages is copied into a new List, so the caller's list is separate from the
            ' proxy's array.
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' ToArray runs again on every attempt, so each retry sends a new array copied
                    ' from the same list instance.
                    response = AdjustBenefits(incfID, monthlyFoodBenefits, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Only the host's typed fault with exactly this text, ignoring case, triggers a new
            ' login. The untyped FaultException handler below never re-authenticates.
            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' The retry rebuilds the request from scratch and picks up whatever SessionID
                ' Authenticate stored, since sessionId is read from the work item again inside the
                ' new frame.
                response = AdjustBenefits(incfID, monthlyFoodBenefits, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Errors raised before the send, such as ToArray on a Nothing list, reach this
            ' handler. They are not CommunicationExceptions, so ReThrowException turns them into a
            ' plain Exception and no retry happens.
            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = AdjustBenefits(incfID, monthlyFoodBenefits, securityObject)
                    Else
                        ' A Retry chosen in the dialog recurses at once. The two-second pause and
                        ' the counter apply only when there is no work item.
                        response = AdjustBenefits(incfID, monthlyFoodBenefits, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' This also runs when a nested retry has already returned or thrown, so the value left
            ' for the next operation is 0 on every exit except a process exit.
            _timesTried = 0
        End Try

        Return response

    End Function

    ''' <summary>
    ''' Single-benefit form of AdjustBenefits. It goes to the host's AdjustBenefits rather than
    ''' AdjustMultipleBenefits.
    ''' </summary>
    Public Function AdjustBenefits(ByVal incfID As System.Guid, ByVal monthlyFoodBenefit As MonthlyFoodBenefit, ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.AdjustBenefits
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim version As String = Application.ProductVersion
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' This goes to the host's single-benefit AdjustBenefits. Compared with the list form,
            ' the argument in that position is one MonthlyFoodBenefit instead of an array.
            proxyResponse = proxy.AdjustBenefits(sessionId, isConnected, version, incfID, monthlyFoodBenefit, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Unless an operation is still in progress further up the stack, a call enters with
            ' _timesTried at 0, because every operation's Finally resets it.
            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' Each retry resends the same monthlyFoodBenefit instance, and the host gets
                    ' no signal that the request was already attempted.
                    response = AdjustBenefits(incfID, monthlyFoodBenefit, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' The comparison uses the current culture with case ignored, so "SESSION DOES NOT
            ' EXIST" also matches, while extra spaces or punctuation do not.
            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                response = AdjustBenefits(incfID, monthlyFoodBenefit, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Reached by non-fault CommunicationExceptions and by any other error raised inside
            ' the Try, including ones from the response mapping after the host has already
            ' processed the request.
            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = AdjustBenefits(incfID, monthlyFoodBenefit, securityObject)
                    Else
                        response = AdjustBenefits(incfID, monthlyFoodBenefit, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The reset happens whether the call succeeded, threw or was retried. Only
            ' CloseApplication skips it, by ending the process.
            _timesTried = 0
        End Try

        ' Returns the response mapped here or the one produced by the deepest successful retry.
        Return response

    End Function

    ''' <summary>
    ''' Creates a benefit account for the household through the host's CreateEBA, sending the
    ''' product version along with it.
    ''' </summary>
    Public Function CreateEBA(ByVal incfID As System.Guid, _
                              ByVal household As Household, _
                              ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.CreateEBA
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            ' Application.ProductVersion is read again on every attempt, so each retry sends the
            ' same version string of the running application.
            Dim version As String = Application.ProductVersion
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' household is passed without any check in this method.
            proxyResponse = proxy.CreateEBA(sessionId, isConnected, version, incfID, household, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)

            ' Closing happens only after mapping succeeds. A reply whose ServiceMessages array is
            ' Nothing therefore leaves the client to be aborted by the catch-all handler rather
            ' than closed.
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' The counter may carry timeout and connectivity failures from earlier frames of this
            ' same call, since both paths increment it when there is no work item.
            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timed-out CreateEBA may already have created the account on the host. The
                    ' resent request carries the same household and incfID, and nothing here
                    ' compares the outcome of the two attempts.
                    response = CreateEBA(incfID, household, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' Recursion after re-authentication starts a new frame with its own client and
                ' handlers. That frame's own Finally resets _timesTried when it exits.
                response = CreateEBA(incfID, household, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' The untyped fault handler sits below the typed one, so it only sees faults without
            ' TALMEBEXServiceException detail.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = CreateEBA(incfID, household, securityObject)
                    Else
                        ' With a work item each Retry recurses immediately, so a user who keeps
                        ' pressing Retry during an outage deepens the call stack by one frame per
                        ' press.
                        response = CreateEBA(incfID, household, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' Resetting here means the next operation starts its own ten silent timeout attempts
            ' regardless of how this one ended.
            _timesTried = 0
        End Try

        Return response

    End Function

    ''' <summary>
    ''' Looks up balances for a household or card within a date range, capped by
    ''' maximumRequestedCount. Unlike the write operations, it does not send the product version.
    ''' </summary>
    Public Function GetBenefitBalance(ByVal incfID As System.Guid, _
                                      ByVal householdId As String, _
                                      ByVal eWICCardNumber As String, _
                                      ByVal searchStartDate As System.DateTime, _
                                      ByVal searchEndDate As System.DateTime, _
                                      ByVal maximumRequestedCount As Short, _
                                      ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of List(Of BenefitBalance)) Implements ILorreNia.GetBenefitBalance
        ' The result is a list copied from the host's array. A host that finds nothing but sends
        ' an empty array yields an empty list rather than Nothing.
        Dim response As EBTHostResponse(Of List(Of BenefitBalance)) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfArrayOfBenefitBalance83GHOvcM
            ' searchStartDate, searchEndDate and maximumRequestedCount are forwarded without
            ' checks in this method. An end date before the start date, or a count of zero, is
            ' left to the host.
            proxyResponse = proxy.GetBenefitBalance(sessionId, isConnected, incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of List(Of BenefitBalance))
            ' SecurityToken is taken from the reply before the list copies, so if a copy throws,
            ' the partly built response is discarded and the catch-all handler runs.
            response.SecurityToken = proxyResponse.SecurityToken
            ' The host's result array is copied into a new list; an empty array gives an empty
            ' list and a Nothing array throws into the catch-all handler.
            response.Result = New List(Of BenefitBalance)(proxyResponse.result)
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' The dates and the count are parameters of this frame, so every retry repeats
                    ' exactly the same search window and limit.
                    response = GetBenefitBalance(incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' After re-authentication the same search is issued again with the new session id
                ' from the work item.
                response = GetBenefitBalance(incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' For an untyped fault this lookup behaves like the write operations: the client is
            ' aborted and the caller gets a plain Exception.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = GetBenefitBalance(incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, securityObject)
                    Else
                        ' A Retry chosen in the dialog re-runs the whole lookup, so the result the
                        ' caller finally sees comes only from the attempt that succeeded.
                        response = GetBenefitBalance(incfID, householdId, eWICCardNumber, searchStartDate, searchEndDate, maximumRequestedCount, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The reset happens here as in every other operation, including pure lookups that
            ' never change host data.
            _timesTried = 0
        End Try

        ' A Nothing return is possible only if a handler path finishes without assigning response.
        ' The handlers above always assign, throw or exit.
        Return response

    End Function

    ''' <summary>
    ''' Searches cardholder cards by household, card, date range, status and type, capped by
    ''' maximumRequestedCount. It sends no product version.
    ''' </summary>
    Public Function GetCardHoldersCards(ByVal incfID As System.Guid, _
                                        ByVal householdId As String, _
                                        ByVal eWICCardNUmber As String, _
                                        ByVal searchStartDate As System.DateTime, _
                                        ByVal searchEndDate As System.DateTime, _
                                        ByVal cardStatusCode As String, _
                                        ByVal cardholderTypeCode As String, _
                                        ByVal maximumRequestedCount As Short, _
                                        ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of List(Of CardholderSearchResult)) Implements ILorreNia.GetCardHoldersCards
        Dim response As EBTHostResponse(Of List(Of CardholderSearchResult)) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfArrayOfCardholderSearchResult83GHOvcM
            ' cardStatusCode and cardholderTypeCode are both strings, so swapping them here would
            ' still compile. The order shown is the order the client method receives them.
            proxyResponse = proxy.GetCardHoldersCards(sessionId, isConnected, incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of List(Of CardholderSearchResult))
            response.SecurityToken = proxyResponse.SecurityToken
            ' Like the balance lookup, a Nothing result array ends up in the catch-all handler.
            response.Result = New List(Of CardholderSearchResult)(proxyResponse.result)
            ' ServiceMessages is copied after Result. If either array is Nothing, the copy fails
            ' before CloseProxy, and the client is aborted instead of closed.
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' A lookup gets the same ten silent timeout retries and two-second pauses as a write,
            ' so a slow search can block the caller for a long time before the first prompt.
            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' All nine arguments are passed through unchanged, so the retry repeats the
                    ' identical search.
                    response = GetCardHoldersCards(incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' The search is repeated once Authenticate returns. If the new session also fails
                ' with the same text, this handler runs again with no limit from _timesTried.
                response = GetCardHoldersCards(incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Untyped faults end the search with a plain Exception and no retry.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = GetCardHoldersCards(incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, securityObject)
                    Else
                        ' The immediate recursion here has no pause, unlike the path without a
                        ' work item, which sleeps two seconds before each attempt.
                        response = GetCardHoldersCards(incfID, householdId, eWICCardNUmber, searchStartDate, searchEndDate, cardStatusCode, cardholderTypeCode, maximumRequestedCount, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter returns to 0 once this search finishes, however it ends.
            _timesTried = 0
        End Try

        ' The list in response comes from the attempt that succeeded. Results of failed attempts
        ' are never merged into it.
        Return response

    End Function

    ''' <summary>
    ''' Signs off with the stored session id and the caller's token only; no connection flag or
    ''' version is sent.
    ''' </summary>
    Public Function SignOff(ByVal securityToken As String) As Boolean Implements ILorreNia.SignOff
        ' Starts as True and stays True only if no branch assigns it.
        Dim response As Boolean = True
        Dim proxy As ObrefenEBTHostServiceClient
        ' SignOff builds its client the same way as the other operations, so it honours the
        ' endpoint chosen by the Workitem setter.
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            ' The host's Boolean is returned directly, with no response wrapper and no service
            ' messages. If SessionID has already been removed from the work item, the default Guid
            ' is sent instead.
            response = proxy.SignOff(sessionId, securityToken)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A retried sign-off resends the same securityToken and reads SessionID from
                    ' the work item again.
                    response = SignOff(securityToken)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' A session that no longer exists makes SignOff authenticate again and then retry the
            ' sign-off, because this handler re-authenticates like the other parameter operations.
            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                response = SignOff(securityToken)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' An untyped fault during sign-off reaches the caller as a plain Exception. The
            ' response value is not used on that path.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = SignOff(securityToken)
                    Else
                        ' After a dialog Retry, the Boolean returned is whatever the next attempt
                        ' yields.
                        response = SignOff(securityToken)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is cleared here too, so a sign-off that needed retries leaves no count
            ' behind.
            _timesTried = 0
        End Try

        ' The value is the host's answer from the successful attempt. The initial True survives
        ' only if no branch assigns response before returning.
        Return response

    End Function

    ''' <summary>
    ''' Signs on with the stored session id and the connection flag. The credentials are resent
    ''' unchanged on every retry and after re-authentication.
    ''' </summary>
    Public Function SignOn(ByVal userID As String, _
                           ByVal password As String) As EBTHostResponse(Of String) Implements ILorreNia.SignOn
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    ' At sign-on the work item may not hold a SessionID yet. In that case the
                    ' default Guid is what the host receives.
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' SignOn sends no product version, unlike the account and cardholder writes.
            proxyResponse = proxy.SignOn(sessionId, isConnected, userID, password)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            ' The SecurityToken from the reply goes back to the caller unchanged. This class does
            ' not store it or put it in the work item.
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' userID and password stay in the parameters of every recursive frame until
                    ' the outermost call returns.
                    response = SignOn(userID, password)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' The same credentials are sent again after Authenticate returns, with the session
                ' id it left in the work item.
                response = SignOn(userID, password)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' An untyped fault during sign-on goes to the caller as a plain Exception carrying the
            ' fault message.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = SignOn(userID, password)
                    Else
                        ' Each Retry in the dialog resends the credentials at once, without the
                        ' two-second pause used when there is no work item.
                        response = SignOn(userID, password)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is cleared when sign-on finishes, so later operations start their own
            ' retry budget.
            _timesTried = 0
        End Try

        ' On success this is the mapped reply from the attempt that got through, including its
        ' SecurityToken.
        Return response

    End Function


    ''' <summary>
    ''' Updates a cardholder's card status, replacement card and person details through the host's
    ''' UpdateCardHolder, sending the product version.
    ''' </summary>
    Public Function UpdateCardHolder(ByVal incfID As System.Guid, _
                                     ByVal householdId As String, _
                                     ByVal eWICCardNUmber As String, _
                                     ByVal cardStatusCode As String, _
                                     ByVal cardStatusReasonCode As String, _
                                     ByVal cardStatusDate As System.DateTime, _
                                     ByVal replacementWICCardNumber As String, _
                                     ByVal cardHolderTypeCode As String, _
                                     ByVal cardHolderPerson As CardholderPerson, _
                                     ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.UpdateCardHolder
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            ' The version is sent for cardholder updates, as for the other write operations that
            ' take explicit parameters.
            Dim version As String = Application.ProductVersion
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' cardStatusDate is a DateTime value, so a Nothing passed by a Visual Basic caller
            ' arrives as DateTime.MinValue and is sent as that date. The reason code and
            ' replacement card number are sent exactly as given.
            proxyResponse = proxy.UpdateCardHolder(sessionId, isConnected, version, incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            ' Result is the host's string, passed back untouched. This class does not read it or
            ' make any decision based on it.
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' The retry sends all ten arguments again, including the same cardHolderPerson
                    ' instance.
                    response = UpdateCardHolder(incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' After re-authentication the update is resent with the new session id and
                ' otherwise identical data.
                response = UpdateCardHolder(incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Untyped faults end the update with a plain Exception, and the client has already
            ' been aborted.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UpdateCardHolder(incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, securityObject)
                    Else
                        ' A dialog Retry resends the update at once. If an earlier attempt reached
                        ' the host, the update arrives again.
                        response = UpdateCardHolder(incfID, householdId, eWICCardNUmber, cardStatusCode, cardStatusReasonCode, cardStatusDate, replacementWICCardNumber, cardHolderTypeCode, cardHolderPerson, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is reset once the update finishes, as in every operation.
            _timesTried = 0
        End Try

        ' The returned response belongs to the last attempt, the one that succeeded.
        Return response

    End Function

    ''' <summary>
    ''' Updates the household's benefit account through the host's UpdateEBA, with the same
    ''' arguments as CreateEBA.
    ''' </summary>
    Public Function UpdateEBA(ByVal incfID As System.Guid, _
                              ByVal houseHold As Household, _
                              ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.UpdateEBA
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            ' The version is sent as in CreateEBA. The argument list for the host is otherwise
            ' identical to CreateEBA's.
            Dim version As String = Application.ProductVersion
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' houseHold is sent as given. No field of it is read or changed in this method.
            proxyResponse = proxy.UpdateEBA(sessionId, isConnected, version, incfID, houseHold, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timed-out update is resent with the same houseHold instance after the
                    ' two-second pause.
                    response = UpdateEBA(incfID, houseHold, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' Once Authenticate returns, the update is resent with the session id it left in
                ' the work item.
                response = UpdateEBA(incfID, houseHold, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' An untyped fault ends UpdateEBA with a plain Exception and no retry.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UpdateEBA(incfID, houseHold, securityObject)
                    Else
                        ' Retry from the dialog recurses immediately, adding one stack frame per
                        ' press.
                        response = UpdateEBA(incfID, houseHold, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The shared counter goes back to 0 when this update completes.
            _timesTried = 0
        End Try

        ' Callers receive the mapped reply of the attempt that succeeded.
        Return response

    End Function

    ''' <summary>
    ''' Unlocks the PIN for a card. The product version is not sent.
    ''' </summary>
    Public Function UnlockPIN(ByVal incfID As System.Guid, _
                              ByVal householdId As String, _
                              ByVal eWICCardNumber As String, _
                              ByVal securityObject As SecurityAuthorization) As EBTHostResponse(Of String) Implements ILorreNia.UnlockPIN
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid
            Dim isConnected As Byte
            If (_isConnected = True) Then
                isConnected = 1
            Else
                isConnected = 2
            End If

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' UnlockPIN sends the connection flag but no product version. The household id and
            ' card number are sent as given.
            proxyResponse = proxy.UnlockPIN(sessionId, isConnected, incfID, householdId, eWICCardNumber, securityObject)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            ' Result and SecurityToken come straight from the reply, and this method does not
            ' inspect either.
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timed-out unlock is resent after the pause with the same three values and
                    ' a fresh client.
                    response = UnlockPIN(incfID, householdId, eWICCardNumber, securityObject)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' After re-authentication the unlock is resent with the new session id.
                response = UnlockPIN(incfID, householdId, eWICCardNumber, securityObject)
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Untyped faults end the unlock with a plain Exception.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UnlockPIN(incfID, householdId, eWICCardNumber, securityObject)
                    Else
                        ' Each dialog Retry resends the unlock at once.
                        response = UnlockPIN(incfID, householdId, eWICCardNumber, securityObject)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The shared counter is cleared when the unlock finishes.
            _timesTried = 0
        End Try

        ' The returned response comes from the attempt that succeeded.
        Return response

    End Function

#End Region

    ''' <summary>
    ''' Entity form of AddCardHolder. The caller supplies the session id and connection flag; the
    ''' work item is not read for them.
    ''' </summary>
    Public Function AddCardHolder(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal cardholderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderAddEntity) As EBTHostResponse(Of String) Implements ILorreNia.AddCardHolder
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        ' As in the parameter overloads, the client uses the endpoint chosen by the Workitem
        ' setter, even though the connection flag comes from the caller.
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' connectedType is forwarded exactly as given. Nothing here limits it to the values 1
            ' and 2 that the parameter overloads send.
            proxyResponse = proxy.AddCardHolderWithEntity(sessionId, connectedType, cardholderEntity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' These overloads read nothing from the work item to build the request, but its
            ' presence still decides between the timeout dialog and silent retries.
            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' Each retry resends the caller's sessionId, not whatever SessionID the work
                    ' item currently holds.
                    response = AddCardHolder(sessionId, connectedType, cardholderEntity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' The entity overloads do not re-authenticate. A "Session does not exist" fault is
            ' rethrown like any other host fault.
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' An untyped fault is turned into a plain Exception, as in the parameter overloads.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = AddCardHolder(sessionId, connectedType, cardholderEntity)
                    Else
                        ' A dialog Retry resends the entity with the same session id and flag.
                        response = AddCardHolder(sessionId, connectedType, cardholderEntity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is reset here as in the parameter overloads, so mixing the two kinds of
            ' call does not carry counts over.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Entity form of AdjustBenefits that calls AdjustBenefitsWithEntity with the caller's session
    ''' id and flag.
    ''' </summary>
    Public Function AdjustBenefits(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal adjustBenefitEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.BenefitEntity) As EBTHostResponse(Of String) Implements ILorreNia.AdjustBenefits
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' The entity object holds everything else the host needs. This method only adds
            ' nothing and forwards the three values.
            proxyResponse = proxy.AdjustBenefitsWithEntity(sessionId, connectedType, adjustBenefitEntity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' Timeouts are retried with the caller's original session id and entity.
                    response = AdjustBenefits(sessionId, connectedType, adjustBenefitEntity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Without re-authentication, a "Session does not exist" fault here reaches the caller
            ' as a plain Exception whose message starts with the fault text.
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = AdjustBenefits(sessionId, connectedType, adjustBenefitEntity)
                    Else
                        ' Retry from the dialog resends the same entity immediately.
                        response = AdjustBenefits(sessionId, connectedType, adjustBenefitEntity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is cleared when this call ends.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Entity form of CreateEBA that calls CreateEBAWithEntity with the caller's session id and
    ''' flag.
    ''' </summary>
    Public Function CreateEBA(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal ebaEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As EBTHostResponse(Of String) Implements ILorreNia.CreateEBA
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' CreateEBAWithEntity receives the caller's session id and flag unchanged.
            proxyResponse = proxy.CreateEBAWithEntity(sessionId, connectedType, ebaEntity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timed-out create is resent with the same entity. The host gets no
                    ' indication that this is a repeat.
                    response = CreateEBA(sessionId, connectedType, ebaEntity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Host faults, including an expired session, surface as plain Exceptions with any
            ' ErrorId in Data("ErrorID").
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = CreateEBA(sessionId, connectedType, ebaEntity)
                    Else
                        ' Each dialog Retry recurses with the same arguments.
                        response = CreateEBA(sessionId, connectedType, ebaEntity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter goes back to 0 on exit.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Entity form of UnlockPIN that calls UnlockPinWithEntity with the caller's session id and
    ''' flag.
    ''' </summary>
    Public Function UnlockPIN(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal unlockPinEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.UnlockPinEntity) As EBTHostResponse(Of String) Implements ILorreNia.UnlockPIN
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' UnlockPinWithEntity gets the session id and flag from the caller rather than from
            ' the work item.
            proxyResponse = proxy.UnlockPinWithEntity(sessionId, connectedType, unlockPinEntity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' The retry reuses the caller's unlockPinEntity and session id.
                    response = UnlockPIN(sessionId, connectedType, unlockPinEntity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Typed faults are converted and rethrown. There is no new login attempt in this
            ' overload.
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UnlockPIN(sessionId, connectedType, unlockPinEntity)
                    Else
                        ' A dialog Retry resends the unlock immediately.
                        response = UnlockPIN(sessionId, connectedType, unlockPinEntity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is cleared when this call ends.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Entity form of UpdateCardHolder that calls UpdateCardHolderWithEntity with the caller's
    ''' session id and flag.
    ''' </summary>
    Public Function UpdateCardHolder(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal cardHolderEntity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.CardHolderUpdateEntity) As EBTHostResponse(Of String) Implements ILorreNia.UpdateCardHolder
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' UpdateCardHolderWithEntity gets the caller's session id and flag unchanged.
            proxyResponse = proxy.UpdateCardHolderWithEntity(sessionId, connectedType, cardHolderEntity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' Timeouts resend the same cardHolderEntity with a fresh client after the
                    ' pause.
                    response = UpdateCardHolder(sessionId, connectedType, cardHolderEntity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Typed host faults surface as plain Exceptions, with any ErrorId copied into
            ' Data("ErrorID").
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UpdateCardHolder(sessionId, connectedType, cardHolderEntity)
                    Else
                        ' Each dialog Retry resends the update at once.
                        response = UpdateCardHolder(sessionId, connectedType, cardHolderEntity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is reset when the call ends.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Entity form of UpdateEBA that calls UpdateEBAWithEntity with the caller's session id and
    ''' flag.
    ''' </summary>
    Public Function UpdateEBA(ByVal sessionId As Guid, ByVal connectedType As System.Byte, ByVal ebaentity As TALMEBEX.Services.ObrefenEBTHost.BusinessObjects.EBAEntity) As EBTHostResponse(Of String) Implements ILorreNia.UpdateEBA
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try

            Dim proxyResponse As EBTHostResponseOfstring
            ' UpdateEBAWithEntity takes the same EBAEntity type as CreateEBAWithEntity.
            proxyResponse = proxy.UpdateEBAWithEntity(sessionId, connectedType, ebaentity)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timed-out update is resent with the caller's ebaentity and session id.
                    response = UpdateEBA(sessionId, connectedType, ebaentity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Faults, including an expired session, go to the caller as plain Exceptions.
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = UpdateEBA(sessionId, connectedType, ebaentity)
                    Else
                        ' A dialog Retry resends the update immediately.
                        response = UpdateEBA(sessionId, connectedType, ebaentity)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is reset when this call ends.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Fetches a security token for the stored session id. No connection flag or version is sent,
    ''' but an expired session still triggers re-authentication.
    ''' </summary>
    Public Function GetSecurityToken() As EBTHostResponse(Of String) Implements ILorreNia.GetSecurityToken
        Dim response As EBTHostResponse(Of String) = Nothing
        Dim proxy As ObrefenEBTHostServiceClient
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            Dim sessionId As Guid

            If Not _workitem Is Nothing Then
                If (_workitem.Items.Contains("SessionID")) Then
                    ' SessionID is the only value read from the work item. A missing entry sends
                    ' the default Guid.
                    sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
                End If
            End If

            Dim proxyResponse As EBTHostResponseOfstring
            ' Only the session id goes to the host here.
            proxyResponse = proxy.GetSecurityToken(sessionId)

            'proxy response to service response
            response = New EBTHostResponse(Of String)
            ' The token is returned to the caller and is not stored by this class.
            response.SecurityToken = proxyResponse.SecurityToken
            response.Result = proxyResponse.result
            response.ServiceMessage = New List(Of String)(proxyResponse.ServiceMessages)
            CloseProxy(proxy)

        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' A timeout retry asks again with whatever SessionID the work item holds at
                    ' that moment.
                    response = GetSecurityToken()
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' Unlike the entity overloads, this call re-authenticates on an expired session before
            ' asking for the token again.
            If ex.Message.Equals("Session does not exist", System.StringComparison.CurrentCultureIgnoreCase) Then
                _workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                _workitem.Services.Get(Of IAuthenticationService)(True).Authenticate()
                ' The recursive call reads the SessionID that Authenticate stored, so the token
                ' returned belongs to the new session.
                response = GetSecurityToken()
            Else
                ReThrowException(ex)
            End If

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' An untyped fault ends the request with a plain Exception.
            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        response = GetSecurityToken()
                    Else
                        ' A dialog Retry asks for the token again at once.
                        response = GetSecurityToken()
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            ' The counter is cleared when the token request ends.
            _timesTried = 0
        End Try

        Return response
    End Function

    ''' <summary>
    ''' Asks the host to resend messages for one income family and returns the count it reports.
    ''' </summary>
    Public Function ResendMessages(ByVal incomeFamilyId As System.Guid) As Long Implements ILorreNia.ResendMessages
        ' The count defaults to 0. On success it holds the host's reply, and on a retry it holds
        ' the value from the recursive call.
        Dim iCount As Long = 0

        ' This operation sends the SessionID from the work item, like the others. There is no
        ' re-authentication path.
        Dim sessionId As Guid
        ' The session id is read before the Try, so a SessionID entry that is not a Guid makes the
        ' cast throw straight to the caller as the original exception, without going through
        ' ReThrowException.
        If Not _workitem Is Nothing AndAlso _workitem.Items.Contains("SessionID") Then
            sessionId = CType(_workitem.Items.Get("SessionID"), Guid)
        End If

        Dim proxy As ObrefenEBTHostServiceClient
        ' The client is built after the session id is read. If the cast above throws, no client
        ' has been created.
        proxy = New ObrefenEBTHostServiceClient(_endPoint)

        Try
            ' The count comes from the host as is; zero is passed through unchanged.
            iCount = proxy.ResendMessagesForIncomeFamily(sessionId, incomeFamilyId)
            ' The count is already stored, so a failed close only aborts the client and does not
            ' change the returned value.
            CloseProxy(proxy)
        Catch ex As TimeoutException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim showMessageBox As Boolean = _timesTried = 10
            Dim messageResult As MsgBoxResult = ReThrowException(ex, showMessageBox)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then Throw
                    End If

                    System.Threading.Thread.Sleep(2000)
                    ' The retry reads SessionID from the work item again, because each recursive
                    ' call repeats the read at the top of the method.
                    iCount = ResendMessages(incomeFamilyId)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Catch ex As FaultException(Of TALMEBEXServiceException)

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ' A typed host fault, including an expired session, is rethrown rather than answered
            ' by a new login.
            ReThrowException(ex)

        Catch ex As FaultException

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            ReThrowException(ex)

        Catch ex As Exception

            If Not proxy Is Nothing Then
                proxy.Abort()
            End If

            Dim messageResult As MsgBoxResult = ReThrowException(ex)

            If Not messageResult.Equals(Nothing) Then
                If messageResult.Equals(MsgBoxResult.Retry) Then
                    If _workitem Is Nothing Then
                        _timesTried += 1
                        If _timesTried > 10 Then
                            _timesTried = 0
                            Throw
                        End If

                        System.Threading.Thread.Sleep(2000)
                        ' Without a work item, the connectivity retry pauses two seconds and
                        ' counts toward the same limit of eleven attempts as timeouts.
                        iCount = ResendMessages(incomeFamilyId)
                    Else
                        iCount = ResendMessages(incomeFamilyId)
                    End If
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If

        Finally
            _timesTried = 0
        End Try

        ' Returns the host's count from the attempt that succeeded.
        Return iCount
    End Function

#End Region

#Region "IDisposable Support"

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' There is nothing to release. Every operation builds and closes or aborts its own client,
        ' so disposing only records that it happened.
        If Not Me.disposedValue Then
        End If
        ' The flag is set whether disposing is True or False, and nothing else changes, so Dispose
        ' leaves the object usable for further calls.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Calls the shared cleanup with disposing set to True, then suppresses finalization since
        ' nothing is left to clean up.
        Dispose(True)
        ' Suppressing finalization changes nothing in practice here, because the class declares no
        ' finalizer.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
End Namespace

Imports System.ServiceModel
Imports EBTHost
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.LorreNia

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SignOnTests

    ''' <summary>
    ''' Loads the shell in connected or local mode with the credentials every test's host accepts.
    ''' </summary>
    Private Shared Function LoadModule(ByVal connected As Boolean) As ILorreNia
        Return Shell.LoadModule(connected, "clerk", "secret").Services.Get(Of ILorreNia)(True)
    End Function

    ''' <summary>
    ''' Reads the request log of the single EBTHostService object that the host was opened around.
    ''' </summary>
    Private Shared Function Log(ByVal host As ServiceHost) As List(Of String)
        Return CType(host.SingletonInstance, EBTHostService).Requests
    End Function

    <Fact>
    Public Sub SignOnGivesTokenAndOnlyThatTokenSignsOff()
        ' Using closes the host at the end of each test. The assembly attribute runs tests one at
        ' a time, since every test opens a host of its own.
        Using host As ServiceHost = EBTHostService.Open("clerk:secret")
            Dim service As ILorreNia = LoadModule(True)

            Dim response = service.SignOn("clerk", "secret")

            Assert.Equal("clerk", response.Result)
            Assert.False(String.IsNullOrEmpty(response.SecurityToken))
            Assert.Equal(New String() {"User clerk signed on."}, response.ServiceMessage.ToArray())
            ' The first logged request shows that connected mode uses the ObrefenEBTHostService
            ' endpoint with flag 1. Local mode uses the other endpoint with flag 2, as the next
            ' tests show.
            Assert.Contains("/ObrefenEBTHostService flag 1 ", Log(host)(0))
            ' Only the exact token signs off, and only once; a second SignOff with it returns
            ' False.
            Assert.False(service.SignOff("not the token"))
            Assert.True(service.SignOff(response.SecurityToken))
            Assert.False(service.SignOff(response.SecurityToken))
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordBecomesPlainExceptionWithJoinedMessageAndErrorID()
        Using host As ServiceHost = EBTHostService.Open("clerk:secret")
            Dim service As ILorreNia = LoadModule(True)

            Dim ex As Exception = Assert.Throws(Of Exception)(Function() service.SignOn("clerk", "wrong"))

            ' The fault's parts are joined with CRLF in order, and ErrorID 1 is copied into Data.
            Assert.Equal("Sign on failed" & vbCrLf & "The user ID or password is not valid." & vbCrLf & "Sign on failed: The user ID or password is not valid.", ex.Message)
            Assert.Equal(1, ex.Data("ErrorID"))
        End Using
    End Sub

    <Fact>
    Public Sub NotConnectedSendsToTheLocalEndpointWithFlag2()
        Using host As ServiceHost = EBTHostService.Open("clerk:secret")
            Dim service As ILorreNia = LoadModule(False)

            service.SignOn("clerk", "secret")

            Assert.Contains("/ObrefenEBTHostLocalService flag 2 ", Log(host)(0))
        End Using
    End Sub

    <Fact>
    Public Sub GetSecurityTokenGivesANewToken()
        Using host As ServiceHost = EBTHostService.Open("clerk:secret")
            Dim service As ILorreNia = LoadModule(True)
            Dim signOnToken As String = service.SignOn("clerk", "secret").SecurityToken

            Dim response = service.GetSecurityToken()

            Assert.NotEqual(signOnToken, response.SecurityToken)
            ' The new token is returned both as SecurityToken and as Result.
            Assert.Equal(response.SecurityToken, response.Result)
        End Using
    End Sub

    <Fact>
    Public Sub LostSessionSignsOnAgainThroughTheShellAndRepeatsTheCall()
        Using host As ServiceHost = EBTHostService.Open("clerk:secret")
            Dim rootWorkItem As WorkItem = Shell.LoadModule(True, "clerk", "secret")
            Dim service As ILorreNia = rootWorkItem.Services.Get(Of ILorreNia)(True)
            ' Signing off the only token loses the session. The five logged requests are SignOn,
            ' SignOff, the failed token request, a SignOn made again through the shell, and the
            ' repeated token request, so index 3 is the second SignOn.
            service.SignOff(service.SignOn("clerk", "secret").SecurityToken)

            Dim response = service.GetSecurityToken()

            Assert.False(String.IsNullOrEmpty(response.SecurityToken))
            Assert.Equal(True, rootWorkItem.Items.Get("SetForLoginAgain"))
            Assert.Equal(5, Log(host).Count)
            Assert.StartsWith("SignOn ", Log(host)(3))
        End Using
    End Sub

    <Fact>
    Public Sub HostDownWithoutWorkItemGivesUpAfterTenRetries()
        ' The LorreNia is built without a work item while no host is open. SignOn is expected to
        ' keep retrying and then throw a CommunicationException after 20 to 40 seconds.
        Dim service As New LorreNia()
        Dim watch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()

        Assert.ThrowsAny(Of CommunicationException)(Function() service.SignOn("clerk", "secret"))

        Assert.InRange(watch.Elapsed.TotalSeconds, 20, 40)
    End Sub

End Class

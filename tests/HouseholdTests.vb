Imports System.ServiceModel
Imports EBTHost
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.LorreNia
Imports TALMEBEX.Services.ObrefenEBTHost.BusinessObjects

''' <summary>
''' Households, cards, benefits, PINs and messages through ILorreNia, signed on to the stand-in host.
''' </summary>
Public Class HouseholdTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own open host accepting
    ''' clerk:secret, a fresh work item and a new household. The field initializers run before the
    ''' constructor body, so the host is already listening when New signs on.
    ''' </summary>
    Private ReadOnly _host As ServiceHost = EBTHostService.Open("clerk:secret")
    Private ReadOnly _rootWorkItem As WorkItem = Shell.LoadModule(True, "clerk", "secret")
    Private ReadOnly _service As ILorreNia
    Private ReadOnly _sessionID As Guid
    ''' <summary>
    ''' The principal is the same user that signs on, and every plain-form call in these tests
    ''' passes this object.
    ''' </summary>
    Private ReadOnly _security As New SecurityAuthorization With {.FSCPrincipalId = "clerk"}
    ''' <summary>
    ''' Every test keys its records to this id, so cards, benefits and requests attach to the
    ''' household H1 that the constructor creates under it.
    ''' </summary>
    Private ReadOnly _incfID As Guid = Guid.NewGuid()

    ''' <summary>
    ''' The service and the session id come from the work item before the first call. SignOn runs
    ''' before CreateEBA, so each test starts with H1 already created under _incfID.
    ''' </summary>
    Public Sub New()
        _service = _rootWorkItem.Services.Get(Of ILorreNia)(True)
        _sessionID = CType(_rootWorkItem.Items.Get("SessionID"), Guid)
        _service.SignOn("clerk", "secret")
        _service.CreateEBA(_incfID, New Household With {.HouseholdID = "H1"}, _security)
    End Sub

    ''' <summary>
    ''' Closes this test's host once xUnit disposes the instance after the test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _host.Close()
    End Sub

    ''' <summary>
    ''' Builds a one-category benefit for H1 and card C1 that spans one calendar month: a start on
    ''' the 1st ends one month later minus a day, on the last day of that month. The sub-category is
    ''' always "000".
    ''' </summary>
    Private Function Benefit(ByVal category As String, ByVal quantity As Decimal, ByVal start As Date) As MonthlyFoodBenefit
        Return New MonthlyFoodBenefit With {.HouseholdID = "H1", .eWICCardNumber = "C1", .BenefitStartDate = start, .BenefitEndDate = start.AddMonths(1).AddDays(-1), _
                                            .FoodBenefits = New FoodBenefit() {New FoodBenefit With {.CategoryCode = category, .SubCategoryCode = "000", .BenefitQuantity = quantity}}}
    End Function

    <Fact>
    Public Sub CreateAndUpdateEBAInBothForms()
        ' The entity form carries the id, the household and the security together; the calls below
        ' pass it with the session id and the byte 1.
        Dim entity As New EBAEntity With {.IncfId = _incfID, .Household = New Household With {.HouseholdID = "H2"}, .Security = _security}

        ' Each form returns the household id. H2 is created and then updated through the entity
        ' form, and creating H1 again throws because the constructor already made it.
        Assert.Equal("H1", _service.UpdateEBA(_incfID, New Household With {.HouseholdID = "H1"}, _security).Result)
        Assert.Equal("H2", _service.CreateEBA(_sessionID, CByte(1), entity).Result)
        Assert.Equal("H2", _service.UpdateEBA(_sessionID, CByte(1), entity).Result)
        Assert.Throws(Of Exception)(Function() _service.CreateEBA(_incfID, New Household With {.HouseholdID = "H1"}, _security))
    End Sub

    <Fact>
    Public Sub AddUpdateAndReplaceACardThenFindIt()
        Dim holder As New CardholderPerson With {.FirstName = "Ann", .LastName = "Lee"}
        ' From here on the test uses the card number that the host returns as the result, not the
        ' third argument.
        Dim number As String = _service.AddCardHolder(_incfID, "H1", "UNK", "PARTICIPANT", holder, _security).Result
        Dim replacement As New CardHolderUpdateEntity With {.IncfId = _incfID, .HouseholdId = "H1", .eWICCardNumber = number, .CardStatusCode = "LOST", _
                                                            .CardStatusDate = Date.Today, .ReplacementWICCardNumber = "R1", .CardHolderTypeCode = "PARTICIPANT", .Security = _security}

        ' Adds a second card, C2, as CHILD through the entity form.
        _service.AddCardHolder(_sessionID, CByte(1), New CardHolderAddEntity With {.IncfId = _incfID, .HouseholdId = "H1", .eWICCardNumber = "C2", .CardHolderTypeCd = "CHILD", .Security = _security})
        ' Renames the first holder to Bob and sets the card ACTIVE before it is reported LOST
        ' below.
        _service.UpdateCardHolder(_incfID, "H1", number, "ACTIVE", "", Date.Today, "", "PARTICIPANT", New CardholderPerson With {.FirstName = "Bob"}, _security)
        ' Marking the card LOST with a replacement returns the replacement number.
        Assert.Equal("R1", _service.UpdateCardHolder(_sessionID, CByte(1), replacement).Result)
        ' Filtering by ACTIVE and PARTICIPANT from yesterday to today is expected to find only R1,
        ' and R1 still carries Bob, so the holder moves to the replacement card.
        Dim found = _service.GetCardHoldersCards(_incfID, "H1", "UNK", Date.Today.AddDays(-1), Date.Today, "ACTIVE", "PARTICIPANT", 10, _security).Result

        Assert.Equal("R1", Assert.Single(found).eWICCardNumber)
        Assert.Equal("Bob", found(0).CardHolder.FirstName)
        ' With empty status and type filters, three cards are expected: the lost original, C2 and
        ' R1.
        Assert.Equal(3, _service.GetCardHoldersCards(_incfID, "H1", "UNK", Date.Today, Date.Today, "", "", 10, _security).Result.Count)
    End Sub

    <Fact>
    Public Sub AdjustedBenefitsAddUpInTheBalance()
        Dim may As New Date(2026, 5, 1)

        ' Adjustments add up per category. MILK is 4 − 1 = 3 and EGGS is 2 + 1 = 3. The MILK 9
        ' starts two months later, outside the ten-day window, so it is left out.
        _service.AdjustBenefits(_incfID, Benefit("MILK", 4D, may), _security)
        _service.AdjustBenefits(_incfID, New List(Of MonthlyFoodBenefit) From {Benefit("MILK", -1D, may), Benefit("EGGS", 2D, may), Benefit("MILK", 9D, may.AddMonths(2))}, _security)
        _service.AdjustBenefits(_sessionID, CByte(1), New BenefitEntity With {.IncfId = _incfID, .MonthlyFoodBenefit = Benefit("EGGS", 1D, may), .Security = _security})
        Dim balance = _service.GetBenefitBalance(_incfID, "H1", "C1", may, may.AddDays(10), 10, _security).Result

        Assert.Equal(2, balance.Count)
        Assert.Equal(3D, balance.Find(Function(b) b.CategoryCode = "MILK").BenefitQuantity)
        Assert.Equal(3D, balance.Find(Function(b) b.CategoryCode = "EGGS").BenefitQuantity)
    End Sub

    <Fact>
    Public Sub UnlockPINInBothFormsRefusesACardNotHeld()
        ' C1 must be held by the household before its PIN can be unlocked; the holder person is
        ' left as Nothing.
        _service.AddCardHolder(_incfID, "H1", "C1", "PARTICIPANT", Nothing, _security)

        Assert.Equal("C1", _service.UnlockPIN(_incfID, "H1", "C1", _security).Result)
        Assert.Equal("C1", _service.UnlockPIN(_sessionID, CByte(1), New UnlockPinEntity With {.IncfId = _incfID, .HouseholdId = "H1", .eWICCardNumber = "C1"}).Result)
        ' C9 was never added, so the call fails with a message that starts with the card-not-found
        ' text.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() _service.UnlockPIN(_incfID, "H1", "C9", _security))
        Assert.StartsWith("Card not found", ex.Message)
    End Sub

    <Fact>
    Public Sub ResendMessagesCountsTheIncomeFamilysRequests()
        ' This update and the constructor's CreateEBA make two requests for _incfID, hence 2; an
        ' id with no requests gives 0.
        _service.UpdateEBA(_incfID, New Household With {.HouseholdID = "H1"}, _security)

        Assert.Equal(2L, _service.ResendMessages(_incfID))
        Assert.Equal(0L, _service.ResendMessages(Guid.NewGuid()))
        ' The host's request log should show the last Resend line tagged with the signed-on
        ' session.
        Assert.Contains("session " & _sessionID.ToString(), CType(_host.SingletonInstance, EBTHostService).Requests.FindLast(Function(line) line.StartsWith("Resend")))
    End Sub

    <Fact>
    Public Sub EntityFormOnALostSessionFailsWithoutSigningOnAgain()
        ' No Security is set here; the call is expected to fail on the session before that
        ' matters.
        Dim entity As New EBAEntity With {.IncfId = _incfID, .Household = New Household With {.HouseholdID = "H3"}}

        ' A random Guid is not a session the host knows. The call must fail and, unlike the
        ' lost-session path in SignOnTests, must not set SetForLoginAgain.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() _service.CreateEBA(Guid.NewGuid(), CByte(1), entity))

        Assert.StartsWith("Session does not exist", ex.Message)
        Assert.False(_rootWorkItem.Items.Contains("SetForLoginAgain"))
    End Sub

    <Fact>
    Public Sub HostFaultMessageIsCappedAt2000Characters()
        ' A 2100-character household id makes the host fault. The message that reaches the caller
        ' is cut to exactly 2000 characters, and ErrorID 3 is put in Data.
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() _service.UpdateEBA(_incfID, New Household With {.HouseholdID = New String("X"c, 2100)}, _security))

        Assert.Equal(2000, ex.Message.Length)
        Assert.Equal(3, ex.Data("ErrorID"))
    End Sub

End Class

Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

''' <summary>
''' The derived members and rules of the family entities that the Family screen rests on.
''' </summary>
Public Class EntityTests

    ''' <summary>
    ''' Builds a participant with only a birth date and a participant type code, "C" unless one is
    ''' given, so that each test can vary the age or the type on its own and leave every other value
    ''' at its default.
    ''' </summary>
    Private Shared Function Born(ByVal birth As Date, Optional ByVal type As String = "C") As cParticipant
        Return New cParticipant With {.BirthDtDate = birth, .CurrentParticipantType = New cParticipantType With {.ParticipantTypeCD = type}}
    End Function

    <Fact>
    Public Sub AgesCountWholeMonthsAndDays()
        ' Worked example: 27 months back is 2 whole years and 3 months, so the braces read "(2y
        ' 3m)". AgeInDays must equal the plain day count between the two dates, and 27 months is
        ' not under 24.
        Dim older = Born(Date.Today.AddMonths(-27))
        Assert.Equal("(2y 3m)", older.AgeInBraces)
        Assert.Equal((Date.Today - Date.Today.AddMonths(-27)).Days, older.AgeInDays)
        Assert.False(older.IsUnder24MonthsOld)
        ' The month is not complete until the day of birth comes round.
        Dim younger = Born(Date.Today.AddMonths(-24).AddDays(1))
        ' A birth one day short of 24 months ago gives 23 whole months, shown as "(1y 11m)" and
        ' still under 24 months. A participant with no birth date set gives zero days.
        Assert.Equal("(1y 11m)", younger.AgeInBraces)
        Assert.True(younger.IsUnder24MonthsOld)
        Assert.Equal(0, New cParticipant().AgeInDays)
    End Sub

    <Fact>
    Public Sub WeeksOfGestationCountBackFromTheDeliveryDate()
        ' 70 days to delivery is 10 weeks, and the expected 30 equals 40 weeks less those 10. With
        ' no delivery date the count is 0.
        Assert.Equal(30, New cParticipant With {.ExpectedDeliveryDate = Date.Today.AddDays(70)}.WeeksGestation)
        Assert.Equal(0, New cParticipant().WeeksGestation)
    End Sub

    <Fact>
    Public Sub RolesGroupMembersByRoleAndActivity()
        ' An inactive "END" member stays an endorser and also counts as an inactive endorser. An
        ' inactive "ADD" or "PRX" member loses its role and counts only as an inactive endorser or
        ' an inactive proxy. A member with no role code is none of these.
        Dim inactiveEndorser As New cFamilyMember With {.RoleCd = "END", .ActiveIn = False}
        Assert.Equal({True, False, True}, {inactiveEndorser.IsEndorser, inactiveEndorser.IsActive, inactiveEndorser.IsInactiveEndorser})
        Dim inactiveAdditional As New cFamilyMember With {.RoleCd = "ADD", .ActiveIn = False}
        Assert.Equal({False, True}, {inactiveAdditional.IsAdditionalEndorser, inactiveAdditional.IsInactiveEndorser})
        Dim inactiveProxy As New cFamilyMember With {.RoleCd = "PRX", .ActiveIn = False}
        Assert.Equal({False, True}, {inactiveProxy.IsProxy, inactiveProxy.IsInactiveProxy})
        Dim participant As New cFamilyMember
        Assert.False(participant.IsEndorser OrElse participant.IsAdditionalEndorser OrElse participant.IsProxy OrElse participant.IsInactiveEndorser OrElse participant.IsInactiveProxy)
    End Sub

    <Fact>
    Public Sub DeceasedMembersAndChildrenOfFiveAreHidden()
        ' Wraps one participant in a family member; ToClientList turns the one-item array into the
        ' list type the member holds.
        Dim member = Function(p As cParticipant) New cFamilyMember With {.cParticipantList = {p}.ToClientList()}
        ' The cut is the fifth birthday itself: exactly five years old is hidden, and one day
        ' younger is not. A thirty-year-old of type "B" is not hidden, and a deceased date alone
        ' hides a member who has no birth date.
        Assert.True(member(Born(Date.Today.AddYears(-5))).IsHiddenCategory)
        Assert.False(member(Born(Date.Today.AddYears(-5).AddDays(1))).IsHiddenCategory)
        Assert.False(member(Born(Date.Today.AddYears(-30), "B")).IsHiddenCategory)
        Assert.True(member(New cParticipant With {.DeceasedDt = Date.Today}).IsHiddenCategory)
    End Sub

    <Fact>
    Public Sub BreastPumpsAndBenefitsTakeTheEarliestOutstandingAndTheLatestUse()
        Dim p As New cParticipant
        ' Of the three loans, the one due 1/5 was returned, so only 3/1 and 2/1 are outstanding.
        ' 2/1 is the earliest even though it was added last, and a participant without loans gives
        ' no date.
        p.BreastPumpLoanList.Add(New cBreastPumpLoan With {.DueBackDt = #1/5/2026#, .ReturnedDt = #1/4/2026#})
        p.BreastPumpLoanList.Add(New cBreastPumpLoan With {.DueBackDt = #3/1/2026#})
        p.BreastPumpLoanList.Add(New cBreastPumpLoan With {.DueBackDt = #2/1/2026#})
        Assert.Equal(#2/1/2026#, p.EarliestOutstandingBreastPumpDueBackDate.Value)
        ' The latest first use, 4/2, wins over 3/2 and over a benefit with no use date. It comes
        ' back as text with a two-digit month first.
        p.cFIList.Add(New cFI With {.FirstUseDt = #4/2/2026#})
        p.cFIList.Add(New cFI())
        p.cFIList.Add(New cFI With {.FirstUseDt = #3/2/2026#})
        Assert.Equal("04/02/2026", p.LastFoodBenefitsDateForParticipantHeader)
        Assert.Null(New cParticipant().EarliestOutstandingBreastPumpDueBackDate)
    End Sub

    <Fact>
    Public Sub RulesReportExactlyTheMissingRequiredValues()
        Dim family As New cBenefitFamily
        ' An empty family fails on exactly these three keys, in this order.
        Assert.Equal({"MotherEducationCd", "OutputLanguageCd", "ReferredToWICCd"}, Validation.Validate(family).Select(Function(r) r.Key))

        ' The referral " outr", with a leading space and in lower case, still draws the demand for
        ' an organization type, as outreach does. The interpreter flag brings in the spoken
        ' language.
        family = New cBenefitFamily With {.MotherEducationCd = "HS", .OutputLanguageCd = "ENG", .ReferredToWICCd = " outr", .NeedInterpreterIn = True}
        Dim member As New cFamilyMember With {.FirstName = "Ana", .LastName = "Ruiz"}
        ' One member with two participants, one of them deceased, yields a single issuance result.
        ' Its message names the member, first name first.
        member.cParticipantList.Add(New cParticipant With {.FamilyMember = member})
        member.cParticipantList.Add(New cParticipant With {.FamilyMember = member, .DeceasedDt = Date.Today})
        family.cFamilyMemberList.Add(member)
        Dim results = Validation.Validate(family)
        Assert.False(results.IsValid)
        Assert.Equal({"SpokenLanguageCd", "OrganizationTypeCd", "FIIssuanceCd"}, results.Select(Function(r) r.Key))
        Assert.Equal("Food benefit issuance is required for Ana Ruiz.", results.Last().Message)

        ' With "OTHR" the organization type is no longer asked for, and ReferralOther takes its
        ' place in the same position.
        family.ReferredToWICCd = "OTHR"
        Assert.Equal({"SpokenLanguageCd", "ReferralOther", "FIIssuanceCd"}, Validation.Validate(family).Select(Function(r) r.Key))
    End Sub

End Class

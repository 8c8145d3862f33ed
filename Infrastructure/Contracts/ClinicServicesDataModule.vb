Imports System.Runtime.CompilerServices
Imports System.Xml.Serialization
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace TALMEBEX.ClinicServicesDataModule.Interface.Services

    ''' <summary>
    ''' The clinic-services data module: holds the family being worked on and loads, creates and
    ''' stores families.
    ''' </summary>
    Public Interface IClinicServicesDataModuleService
        ReadOnly Property BenefitFamily() As cBenefitFamily
        Property ShowingOverAgeAndDeceased() As Boolean
        Property CurrentFamilyClinicID() As Guid
        Property CurrentFamilyMember() As cFamilyMember
        ''' <summary>
        ''' Makes the stored family with this id the current family and returns it.
        ''' </summary>
        Function GetBenefitFamily(ByVal id As Guid) As cBenefitFamily
        ''' <summary>
        ''' Makes a new family with this forward-facing id, agency and clinic the current family.
        ''' </summary>
        Function CreateNewBenefitFamily(ByVal familyId As Integer, ByVal laId As Guid, ByVal clinicId As Guid) As cBenefitFamily
        Sub ClearBenefitFamilyDataset()
        ''' <summary>
        ''' Stores the current family, so a later GetBenefitFamily returns what was saved.
        ''' </summary>
        Sub SaveBenefitFamily()
    End Interface

End Namespace

Namespace TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A family: its members, its clinic and the family data the Family screen edits.
    ''' </summary>
    <HasSelfValidation()> _
    Public Class cBenefitFamily
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by SetValue for the eleven properties backed by the fields below. The
        ''' auto-properties (ID, FamilyID, the lists and the rest) and the derived properties raise
        ''' nothing when they change.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

#Region "Fields"
        ''' <summary>
        ''' The fields that notify. Each is written only through its property's setter, which goes
        ''' through SetValue, so any change to one of them raises PropertyChanged.
        ''' </summary>
        Private _investigatorCd As String
        ''' <summary>
        ''' Nullable, unlike the other Guid fields, so it can hold no value at all rather than
        ''' Guid.Empty. Object.Equals in SetValue treats two Nothings as equal, so clearing an
        ''' already empty value raises nothing.
        ''' </summary>
        Private _refOrgId As Guid?
        Private _organizationTypeCd As String
        Private _referredToWICCd As String
        Private _referralOther As String
        Private _spokenLanguageCd As String
        Private _motherEducationCd As String
        Private _outputLanguageCd As String
        Private _educatorId As Guid
        Private _bfpcId As Guid
        Private _needInterpreterIn As Boolean
#End Region

#Region "Stored data"
        ''' <summary>
        ''' The Guid key that GetBenefitFamily looks a family up by. It is separate from the integer
        ''' FamilyID below.
        ''' </summary>
        Public Property ID As Guid
        ''' <summary>
        ''' The forward-facing family id.
        ''' </summary>
        Public Property FamilyID As Integer
        Public Property LocalAgencyId As Guid
        ''' <summary>
        ''' CurrentFamilyClinic matches this against each cFamilyClinic.Cln_ID, so changing it
        ''' changes which entry that property returns.
        ''' </summary>
        Public Property ClinicId As Guid
        ''' <summary>
        ''' True until the family is first stored.
        ''' </summary>
        Public Property isNew As Boolean
        Public Property HeadOfHouseholdLabel As String
        ''' <summary>
        ''' The lists are created with the object, so a new family starts with empty lists rather
        ''' than Nothing. The derived properties below iterate cFamilyMemberList with no null check,
        ''' so assigning Nothing here makes them throw.
        ''' </summary>
        Public Property cFamilyMemberList As New ClientList(Of cFamilyMember)
        Public Property cFamilyClinicList As New ClientList(Of cFamilyClinic)
        Public Property cFamilyCarePlanList As New ClientList(Of cFamilyCarePlan)
        Public Property ActiveIncomeFamilyList As New ClientList(Of cIncomeFamily)

        ''' <summary>
        ''' Each notifying property reads its field directly and writes through SetValue.
        ''' CallerMemberName supplies the event's property name, here "InvestigatorCd".
        ''' </summary>
        Public Property InvestigatorCd As String
            Get
                Return _investigatorCd
            End Get
            Set(ByVal value As String)
                SetValue(_investigatorCd, value)
            End Set
        End Property
        Public Property RefOrg_ID As Guid?
            Get
                Return _refOrgId
            End Get
            Set(ByVal value As Guid?)
                SetValue(_refOrgId, value)
            End Set
        End Property
        Public Property OrganizationTypeCd As String
            Get
                Return _organizationTypeCd
            End Get
            Set(ByVal value As String)
                SetValue(_organizationTypeCd, value)
            End Set
        End Property
        ''' <summary>
        ''' IsReferralOther and IsOutreachOrganization are derived from this value, and they decide
        ''' whether ValidateRequired demands ReferralOther or OrganizationTypeCd. A change here
        ''' raises PropertyChanged only for "ReferredToWICCd", not for those derived properties.
        ''' </summary>
        Public Property ReferredToWICCd As String
            Get
                Return _referredToWICCd
            End Get
            Set(ByVal value As String)
                SetValue(_referredToWICCd, value)
            End Set
        End Property
        Public Property ReferralOther As String
            Get
                Return _referralOther
            End Get
            Set(ByVal value As String)
                SetValue(_referralOther, value)
            End Set
        End Property
        Public Property SpokenLanguageCd As String
            Get
                Return _spokenLanguageCd
            End Get
            Set(ByVal value As String)
                SetValue(_spokenLanguageCd, value)
            End Set
        End Property
        Public Property MotherEducationCd As String
            Get
                Return _motherEducationCd
            End Get
            Set(ByVal value As String)
                SetValue(_motherEducationCd, value)
            End Set
        End Property
        Public Property OutputLanguageCd As String
            Get
                Return _outputLanguageCd
            End Get
            Set(ByVal value As String)
                SetValue(_outputLanguageCd, value)
            End Set
        End Property
        Public Property Educator_ID As Guid
            Get
                Return _educatorId
            End Get
            Set(ByVal value As Guid)
                SetValue(_educatorId, value)
            End Set
        End Property
        Public Property BFPC_ID As Guid
            Get
                Return _bfpcId
            End Get
            Set(ByVal value As Guid)
                SetValue(_bfpcId, value)
            End Set
        End Property
        ''' <summary>
        ''' When True, ValidateRequired also demands SpokenLanguageCd.
        ''' </summary>
        Public Property NeedInterpreterIn As Boolean
            Get
                Return _needInterpreterIn
            End Get
            Set(ByVal value As Boolean)
                SetValue(_needInterpreterIn, value)
            End Set
        End Property
#End Region

#Region "Derived"
        ''' <summary>
        ''' Builds a fresh list on every read by appending each member's cParticipantList in member
        ''' order. Adding to or removing from the returned list changes no member.
        ''' </summary>
        Public ReadOnly Property AllParticipants As ClientList(Of cParticipant)
            Get
                Dim list As New ClientList(Of cParticipant)
                For Each member As cFamilyMember In cFamilyMemberList
                    list.AddRange(member.cParticipantList)
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' The participants still in the family: neither deceased nor gone from it.
        ''' </summary>
        Public ReadOnly Property CurrentParticipants As ClientList(Of cParticipant)
            Get
                Dim list As New ClientList(Of cParticipant)
                list.AddRange(AllParticipants.Where(Function(p) Not p.IsDeceased AndAlso Not p.IsNoLongerWithFamily))
                Return list
            End Get
        End Property

        ''' <summary>
        ''' The family's entry for its own clinic, or Nothing.
        ''' </summary>
        Public ReadOnly Property CurrentFamilyClinic As cFamilyClinic
            Get
                ' When the clinic appears more than once, the first entry wins. When ClinicId is
                ' not in the list, Nothing comes back, and callers must check for it.
                Return cFamilyClinicList.FirstOrDefault(Function(c) c.Cln_ID = ClinicId)
            End Get
        End Property

        Public ReadOnly Property OverAgeDeceasedExist As Boolean
            Get
                ' Looks at every member's participants, including deceased ones and those no
                ' longer with the family. It and FosterParticipants fit the hidden and foster
                ' arguments of the presenter's two-flag UpdateFamilyHeader.
                Return cFamilyMemberList.Any(Function(m) m.IsHiddenCategory)
            End Get
        End Property

        ''' <summary>
        ''' True when a current participant is a foster child.
        ''' </summary>
        Public ReadOnly Property FosterParticipants As Boolean
            Get
                ' Rebuilds CurrentParticipants on each read, so a foster child who is deceased or
                ' whose status is "L" does not count.
                Return CurrentParticipants.Any(Function(p) p.FosterChildIn)
            End Get
        End Property

        Public ReadOnly Property IsReferralOther As Boolean
            Get
                ' Nothing is read as an empty string, so the result is False rather than an
                ' exception. Surrounding spaces and letter case are ignored, so " othr " matches.
                Return String.Equals(If(ReferredToWICCd, "").Trim(), "OTHR", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property IsOutreachOrganization As Boolean
            Get
                ' Same matching as IsReferralOther. Since both test the same value, at most one of
                ' them is True.
                Return String.Equals(If(ReferredToWICCd, "").Trim(), "OUTR", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
#End Region

#Region "Rules"
        ''' <summary>
        ''' The values the Family screen marks as required.
        ''' </summary>
        <SelfValidation()> _
        Public Sub ValidateRequired(ByVal results As ValidationResults)
            ' Each Require adds a result keyed by the property name. Checking continues after a
            ' failure, so a single save reports every missing value, in the order of these calls,
            ' through the presenter's DisplayErrorMessages.
            Require(results, MotherEducationCd, "MotherEducationCd", "Mother's education level is required.")
            Require(results, OutputLanguageCd, "OutputLanguageCd", "Output language is required.")
            Require(results, ReferredToWICCd, "ReferredToWICCd", "Referred to WIC is required.")
            ' Conditional rules. For example, ReferredToWICCd "OUTR" with an empty
            ' OrganizationTypeCd adds one result, and "OTHR" with a blank ReferralOther adds
            ' another.
            If NeedInterpreterIn Then Require(results, SpokenLanguageCd, "SpokenLanguageCd", "Spoken language is required when an interpreter is needed.")
            If IsOutreachOrganization Then Require(results, OrganizationTypeCd, "OrganizationTypeCd", "Organization type is required for an outreach referral.")
            If IsReferralOther Then Require(results, ReferralOther, "ReferralOther", "The other referral must be described.")
            ' One check per current participant, so two current participants without an issuance
            ' code give two messages that differ only by the member's name. All results share the
            ' key "FIIssuanceCd" and target the family, not the participant.
            For Each p As cParticipant In CurrentParticipants
                Require(results, p.FIIssuanceCd, "FIIssuanceCd", "Food benefit issuance is required for " & p.FamilyMember.FullNameFirstNameFirst & ".")
            Next
        End Sub

        Private Sub Require(ByVal results As ValidationResults, ByVal value As String, ByVal key As String, ByVal message As String)
            ' Nothing, an empty string and white space alone (such as "  ") all fail the rule. A
            ' value that is present adds nothing, so passing results stay empty.
            If String.IsNullOrWhiteSpace(value) Then results.AddResult(New ValidationResult(message, Me, key))
        End Sub
#End Region

        ''' <summary>
        ''' ByRef lets this one helper write any backing field. CallerMemberName fills name with the
        ''' calling property's name, so each setter needs no string literal.
        ''' </summary>
        Private Sub SetValue(Of T)(ByRef field As T, ByVal value As T, <CallerMemberName()> Optional ByVal name As String = Nothing)
            ' A write of an equal value returns before assigning, so bound controls are not
            ' refreshed for a no-op. Strings compare by value, so setting "abc" twice raises once.
            If Object.Equals(field, value) Then Return
            field = value
            ' Raised after the assignment, so handlers already read the new value.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

    End Class

    ''' <summary>
    ''' A clinic the family is enrolled at.
    ''' </summary>
    Public Class cFamilyClinic
        ''' <summary>
        ''' Matched against cBenefitFamily.ClinicId by CurrentFamilyClinic.
        ''' </summary>
        Public Property Cln_ID As Guid
    End Class

    Public Class cFamilyCarePlan
        Public Property FamilyGoals As String

        Public ReadOnly Property IsFamilyGoalExist As Boolean
            Get
                ' Goals made only of white space count as no goal.
                Return Not String.IsNullOrWhiteSpace(FamilyGoals)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' An economic unit of the family with its benefit card, for EBT delivery.
    ''' </summary>
    Public Class cIncomeFamily
        Public Property ID As Guid
        Public Property Description As String
        Public Property EconomicUnitNr As String
        Public Property CardNumber As String
        Public Property PANStatus As String
    End Class

    ''' <summary>
    ''' A person of the family, in one role: endorser, additional endorser, proxy or participant
    ''' only.
    ''' </summary>
    Public Class cFamilyMember

        ''' <summary>
        ''' RoleCd is compared to these codes untrimmed, so "END " matches none of them. A member
        ''' with an empty or Nothing RoleCd matches no role property.
        ''' </summary>
        Public Const EndorserRole As String = "END"
        Public Const AdditionalEndorserRole As String = "ADD"
        Public Const ProxyRole As String = "PRX"

#Region "Stored data"
        Public Property ID As Guid
        Public Property FirstName As String
        Public Property LastName As String
        ''' <summary>
        ''' END, ADD or PRX; empty for a participant who holds no role.
        ''' </summary>
        Public Property RoleCd As String
        ''' <summary>
        ''' Defaults to True, so a new member counts as active until told otherwise.
        ''' IsAdditionalEndorser and IsProxy require it.
        ''' </summary>
        Public Property ActiveIn As Boolean = True
        Public Property SpecialNeeds As String
        Public Property IsInEditMode As Boolean
        Public Property cParticipantList As New ClientList(Of cParticipant)
#End Region

#Region "Derived"
        Public ReadOnly Property FullNameFirstNameFirst As String
            Get
                ' Trim removes the joining space when one name is missing, so a member with only a
                ' last name gets that name without a leading space. Nothing concatenates as an
                ' empty string.
                Return (FirstName & " " & LastName).Trim()
            End Get
        End Property
        Public ReadOnly Property IsActive As Boolean
            Get
                Return ActiveIn
            End Get
        End Property
        Public ReadOnly Property IsEndorser As Boolean
            Get
                ' Unlike IsAdditionalEndorser and IsProxy, this ignores ActiveIn, so an inactive
                ' endorser is both IsEndorser and IsInactiveEndorser.
                Return RoleCd = EndorserRole
            End Get
        End Property
        Public ReadOnly Property IsAdditionalEndorser As Boolean
            Get
                Return RoleCd = AdditionalEndorserRole AndAlso ActiveIn
            End Get
        End Property
        Public ReadOnly Property IsInactiveEndorser As Boolean
            Get
                ' Covers both endorser roles. For example, RoleCd "ADD" with ActiveIn False gives
                ' IsInactiveEndorser True and IsAdditionalEndorser False.
                Return (RoleCd = EndorserRole OrElse RoleCd = AdditionalEndorserRole) AndAlso Not ActiveIn
            End Get
        End Property
        Public ReadOnly Property IsProxy As Boolean
            Get
                Return RoleCd = ProxyRole AndAlso ActiveIn
            End Get
        End Property
        Public ReadOnly Property IsInactiveProxy As Boolean
            Get
                Return RoleCd = ProxyRole AndAlso Not ActiveIn
            End Get
        End Property

        ''' <summary>
        ''' True for a member shown only on request: one of its participants is deceased, or is a
        ''' child of five or older.
        ''' </summary>
        Public ReadOnly Property IsHiddenCategory As Boolean
            Get
                ' The age test applies only to type "C" participants with a birth date; an infant
                ' or a child without one is never hidden for age. A child whose fifth birthday is
                ' today is hidden. For a birth on February 29, AddYears(5) lands on February 28 of
                ' a non-leap year.
                Return cParticipantList.Any(Function(p) p.IsDeceased OrElse (p.IsChild AndAlso p.BirthDtDate.HasValue AndAlso p.BirthDtDate.Value.AddYears(5) <= Date.Today))
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' A member's participation in WIC: category, dates, status and benefits.
    ''' </summary>
    Public Class cParticipant

#Region "Stored data"
        Public Property ID As Guid
        Public Property WICStatusCd As String
        Public Property SexCd As String
        Public Property BirthDtDate As Date?
        Public Property DeceasedDt As Date?
        Public Property ExpectedDeliveryDate As Date?
        Public Property CertificationEndDt As Date?
        Public Property BloodWorkDueStartDt As Date?
        Public Property BloodWorkDueEndDt As Date?
        Public Property GAAge As String
        Public Property BreastfeedingDescription As String
        Public Property FIIssuanceCd As String
        Public Property IsInterpreterNeeded As Boolean
        Public Property FMEligibleIn As Boolean
        Public Property FosterChildIn As Boolean
        Public Property IsHighRisk As Boolean
        Public Property IsMiscarried As Boolean
        Public Property CurrentParticipantType As cParticipantType
        Public Property CurrentParticipantCarePlan As cParticipantCarePlan
        Public Property CurrentApplication As cApplication
        Public Property cFIList As New ClientList(Of cFI)
        Public Property BreastPumpLoanList As New ClientList(Of cBreastPumpLoan)
        ''' <summary>
        ''' The member this participant belongs to.
        ''' </summary>
        <XmlIgnore()> _
        Public Property FamilyMember As cFamilyMember
#End Region

#Region "Derived"
        Public ReadOnly Property IsDeceased As Boolean
            Get
                ' Any DeceasedDt value, past or future, makes the participant deceased.
                Return DeceasedDt.HasValue
            End Get
        End Property
        Public ReadOnly Property IsActiveStatus As Boolean
            Get
                Return WICStatusCd = "A"
            End Get
        End Property
        Public ReadOnly Property IsNoLongerWithFamily As Boolean
            Get
                ' Exact, untrimmed match on "L"; CurrentParticipants relies on it to drop departed
                ' participants.
                Return WICStatusCd = "L"
            End Get
        End Property
        Public ReadOnly Property FormattedWICStatus As String
            Get
                Select Case WICStatusCd
                    Case "A" : Return "Active"
                    Case "I" : Return "Inactive"
                    Case "L" : Return "No Longer With Family"
                    ' Unknown codes, including Nothing and lowercase letters, pass through
                    ' unchanged.
                    Case Else : Return WICStatusCd
                End Select
            End Get
        End Property
        Public ReadOnly Property Sex As String
            Get
                ' Trims and treats Nothing as an empty string for matching, but returns the raw
                ' SexCd when nothing matches, so Nothing stays Nothing.
                Select Case If(SexCd, "").Trim()
                    Case "F" : Return "Female"
                    Case "M" : Return "Male"
                    Case Else : Return SexCd
                End Select
            End Get
        End Property

        Private Function TypeIs(ByVal code As String) As Boolean
            ' With no CurrentParticipantType, every type test below is False.
            Return CurrentParticipantType IsNot Nothing AndAlso CurrentParticipantType.ParticipantTypeCD = code
        End Function
        Public ReadOnly Property IsPregnant As Boolean
            Get
                Return TypeIs("P")
            End Get
        End Property
        Public ReadOnly Property IsBreastfeeding As Boolean
            Get
                Return TypeIs("B")
            End Get
        End Property
        Public ReadOnly Property IsNotBreastfeeding As Boolean
            Get
                Return TypeIs("N")
            End Get
        End Property
        Public ReadOnly Property IsInfant As Boolean
            Get
                Return TypeIs("I")
            End Get
        End Property
        Public ReadOnly Property IsChild As Boolean
            Get
                Return TypeIs("C")
            End Get
        End Property

        Public ReadOnly Property AgeInDays As Integer
            Get
                If Not BirthDtDate.HasValue Then Return 0
                ' Counts whole calendar days, ignoring the time of day. A birth date in the future
                ' gives a negative count.
                Return (Date.Today - BirthDtDate.Value.Date).Days
            End Get
        End Property

        ''' <summary>
        ''' Whole months since birth.
        ''' </summary>
        Private ReadOnly Property AgeInMonths As Integer
            Get
                If Not BirthDtDate.HasValue Then Return 0
                Dim born As Date = BirthDtDate.Value
                ' Calendar-month difference, reduced by one when this month's day has not yet
                ' reached the birth day. For example, born on the 20th, today the 10th, 27
                ' calendar months later: 27 - 1 = 26.
                Dim months As Integer = (Date.Today.Year - born.Year) * 12 + Date.Today.Month - born.Month
                ' For a birth on the 31st, today the 30th of a 30-day month still counts as short
                ' of a full month.
                If Date.Today.Day < born.Day Then months -= 1
                Return months
            End Get
        End Property

        ''' <summary>
        ''' The age in years and months, such as "(2y 3m)".
        ''' </summary>
        Public ReadOnly Property AgeInBraces As String
            Get
                ' Integer division and Mod split the months, so 26 months gives "(2y 2m)". Without
                ' a birth date the text is "(0y 0m)".
                Return "(" & (AgeInMonths \ 12) & "y " & (AgeInMonths Mod 12) & "m)"
            End Get
        End Property
        Public ReadOnly Property IsUnder24MonthsOld As Boolean
            Get
                ' The HasValue check is needed because AgeInMonths returns 0 without a birth date,
                ' which would otherwise count as under 24 months.
                Return BirthDtDate.HasValue AndAlso AgeInMonths < 24
            End Get
        End Property
        Public ReadOnly Property DisplayGAAInHeaders As Boolean
            Get
                Return IsUnder24MonthsOld
            End Get
        End Property

        ''' <summary>
        ''' Weeks of gestation today, counted back from the 40 weeks that end on the expected
        ''' delivery date; 0 without one.
        ''' </summary>
        Public ReadOnly Property WeeksGestation As Integer
            Get
                If Not ExpectedDeliveryDate.HasValue Then Return 0
                ' Days until delivery are subtracted from 280, then integer-divided by 7. For
                ' example, due in 70 days gives 210 \ 7 = 30; 69 days gives 211 \ 7 = 30; a week
                ' overdue gives 287 \ 7 = 41. A date more than 280 days away gives a negative
                ' count.
                Return (280 - (ExpectedDeliveryDate.Value.Date - Date.Today).Days) \ 7
            End Get
        End Property
        Public ReadOnly Property WeeksGestationString As String
            Get
                Return WeeksGestation.ToString()
            End Get
        End Property

        Public ReadOnly Property LastFoodBenefitsDateForParticipantHeader As String
            Get
                ' Keeps only benefits that have a first-use date. With none, the header shows an
                ' empty string.
                Dim used = cFIList.Where(Function(fi) fi.FirstUseDt.HasValue).Select(Function(fi) fi.FirstUseDt.Value)
                If Not used.Any() Then Return String.Empty
                ' In a custom format "/" stands for the current culture's date separator, so the
                ' separator may differ from a slash.
                Return used.Max().ToString("MM/dd/yyyy")
            End Get
        End Property
        Public ReadOnly Property CertificationEndDateForHeader As String
            Get
                If Not CertificationEndDt.HasValue Then Return String.Empty
                Return CertificationEndDt.Value.ToString("MM/dd/yyyy")
            End Get
        End Property

        ''' <summary>
        ''' The earliest due-back date of the breast pumps not yet returned.
        ''' </summary>
        Public ReadOnly Property EarliestOutstandingBreastPumpDueBackDate As Date?
            Get
                ' Loans with a ReturnedDt are skipped. DueBackDt is not nullable, so each
                ' outstanding loan contributes a date. All loans returned, or none at all, gives
                ' Nothing.
                Dim due = BreastPumpLoanList.Where(Function(l) Not l.ReturnedDt.HasValue).Select(Function(l) l.DueBackDt)
                If Not due.Any() Then Return Nothing
                Return due.Min()
            End Get
        End Property

        Public ReadOnly Property HasBloodWorkDue As Boolean
            Get
                ' Only the start date decides; an end date without a start shows no blood work
                ' due.
                Return BloodWorkDueStartDt.HasValue
            End Get
        End Property
        Public ReadOnly Property BloodWorkDueDateRange As String
            Get
                If Not HasBloodWorkDue Then Return String.Empty
                Dim range As String = BloodWorkDueStartDt.Value.ToString("MM/dd/yyyy")
                ' A start date alone shows one date; with an end date the text becomes "start -
                ' end".
                If BloodWorkDueEndDt.HasValue Then range &= " - " & BloodWorkDueEndDt.Value.ToString("MM/dd/yyyy")
                Return range
            End Get
        End Property
#End Region

    End Class

    ''' <summary>
    ''' The participant's category: P pregnant, B breastfeeding, N not breastfeeding, I infant,
    ''' C child.
    ''' </summary>
    Public Class cParticipantType
        Public Property ParticipantTypeCD As String
        Public Property Category As String
    End Class

    Public Class cParticipantCarePlan
        Public Property ParticipantGoals As String
    End Class

    Public Class cApplication
        Public Property Part_ID As Guid
        Public Property ApplicationDt As Date
    End Class

    ''' <summary>
    ''' A food benefit issued to a participant.
    ''' </summary>
    Public Class cFI
        Public Property FirstUseDt As Date?
    End Class

    Public Class cBreastPumpLoan
        ''' <summary>
        ''' Not nullable, so every loan has a due-back date, and
        ''' EarliestOutstandingBreastPumpDueBackDate can take the minimum without checking for
        ''' missing values.
        ''' </summary>
        Public Property DueBackDt As Date
        Public Property ReturnedDt As Date?
    End Class

End Namespace

Imports System.Drawing
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

''' <summary>
''' The family's own data on the Family screen: its fields, rules, saving and who may edit it.
''' </summary>
Public Class FamilyDataTests

    <Fact>
    Public Sub TheFamilyIdLinkAsksTheShellToChooseAFamilyId()
        ' Composition builds the shell from its data file and shows the window. Clicking the link
        ' must publish the choose-family-ID topic, which the window answers by writing the opened
        ' family's forward-facing id, 1001, to its status line.
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim link = c.Find(Of LinkLabel)("lblFamilyID")
        Assert.True(link.Visible)
        Composition.Click(link)
        Assert.Equal("Choose Family ID: family 1001", c.Window.Status.Text)
    End Sub

    <Fact>
    Public Sub ReferralAndOrganizationFollowTheChosenCodes()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' This is the service's current family, so the checks below read what the screen has
        ' written into it.
        Dim family = c.Services.BenefitFamily
        Dim organizations = Function() c.Find(Of ComboBox)("cboOrganization").Items.Cast(Of cOrganizationReadOnly)().Select(Function(o) o.Name).ToList()
        ' Of the clinic's health clinics, the active ones used for outreach.
        Assert.Equal({"Northside Health Center", "Family Care Partners"}, organizations())
        ' A red label marks a field that is required in the current state; under family A's stored
        ' referral, the organization type is one.
        Assert.Equal(Color.Red, c.Find(Of Label)("lblOrganizationType").ForeColor)

        ' Picking hospitals narrows the organizations to the one general hospital, and the
        ' family's referring organization becomes that hospital's id.
        Composition.Pick(c.Find(Of ComboBox)("cboOrganizationType"), "HOSP")
        Assert.Equal({"General Hospital"}, organizations())
        Assert.Equal(New Guid("e0000000-0000-0000-0000-000000000005"), family.RefOrg_ID)

        ' Choosing another referral moves the required mark from the organization type to the
        ' description. The missing description reaches the shell's error list through
        ' IErrorMessageService.
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "OTHR")
        Assert.Equal("OTHR", family.ReferredToWICCd)
        Assert.Equal(Color.Red, c.Find(Of Label)("lblOtherDesc").ForeColor)
        Assert.NotEqual(Color.Red, c.Find(Of Label)("lblOrganizationType").ForeColor)
        Assert.Contains("The other referral must be described.", c.Errors())

        ' A referral that needs no organization clears both the organization id and its type, so
        ' no earlier choice stays on the family.
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "FAMF")
        Assert.Null(family.RefOrg_ID)
        Assert.Null(family.OrganizationTypeCd)
    End Sub

    <Fact>
    Public Sub TheReferralShowsOnlyTheFieldsThatBelongToIt()
        ' StartNew reserves a forward-facing id and opens an empty family. shown lists, in a fixed
        ' order, which of the three referral fields are visible, so each expected string names
        ' exactly the shown ones.
        Dim c = New Composition().StartNew()
        Dim shown = Function() String.Join(" ", {"cboOrganizationType", "cboOrganization", "txtReferOther"}.Where(Function(n) c.Find(Of Control)(n).Visible))
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "OUTR")
        Assert.Equal("cboOrganizationType cboOrganization", shown())
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "OTHR")
        Assert.Equal("txtReferOther", shown())
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "NONE")
        Assert.Equal("", shown())
    End Sub

    <Fact>
    Public Sub StateInvestigatorNeedsFullSecurityAndNoneHidesTheCombo()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim combo = c.Find(Of ComboBox)("cboInvestigator")
        ' Setting SelectedValue alone, without Pick, must already write the code into the family.
        combo.SelectedValue = "LOCL"
        Assert.Equal("LOCL", c.Services.BenefitFamily.InvestigatorCd)
        ' Without full security on the investigator unit, choosing State shows a message box.
        ' AnswerMessageBox closes it and returns its text, and both the family and the combo keep
        ' LOCL.
        Assert.Contains("You do not have the security permissions to select State.", Composition.AnswerMessageBox(Sub() combo.SelectedValue = "STAT"))
        Assert.Equal("LOCL", c.Services.BenefitFamily.InvestigatorCd)
        Assert.Equal("LOCL", combo.SelectedValue)

        ' Levels are read from the shared data each time, so raising this one to Full lets the
        ' same open screen accept State. None is checked only after reopening, where it hides the
        ' combo.
        c.Services.Data.UnitLevels.Single(Function(u) u.Unit = "IN - Family Investigator").Security = Level.Full
        combo.SelectedValue = "STAT"
        Assert.Equal("STAT", c.Services.BenefitFamily.InvestigatorCd)

        c.Services.Data.UnitLevels.Single(Function(u) u.Unit = "IN - Family Investigator").Security = Level.None
        c.Open(Composition.FamilyA)
        Assert.False(c.Find(Of ComboBox)("cboInvestigator").Visible)
    End Sub

    <Fact>
    Public Sub FamilyFieldsOfferActiveListsShowStoredValuesAndFeedThePrintoutMenu()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim spoken = c.Find(Of ComboBox)("cboSpokenLanguage")
        ' The stored language is no longer active, yet it shows beside the active ones.
        Assert.Equal("Latin", spoken.Text)
        ' The list starts with an empty entry, then the active codes, then the stored inactive
        ' LAT.
        Assert.Equal({"", "ENG", "SPA", "VIE", "LAT"}, spoken.Items.Cast(Of Object)().Select(Function(i) CStr(i.AssignedCd)))
        ' The counselor list holds an empty entry and then the active counselors, and the stored
        ' one shows by name.
        Assert.Equal("Ann Lee", c.Find(Of ComboBox)("cboPeerCounselor").Text)
        Assert.Equal({"", "Ann Lee", "Zoe Park"}, c.Find(Of ComboBox)("cboPeerCounselor").Items.Cast(Of Object)().Select(Function(i) CStr(i.FirstLastName)))
        Assert.True(c.Find(Of ComboBox)("cboPeerCounselor").Enabled)
        Assert.True(c.Find(Of ComboBox)("cboEducator").Visible)
        Assert.Equal("Edith Young", c.Find(Of ComboBox)("cboEducator").Text)
        Assert.True(c.Find(Of Label)("lblPan").Visible)

        ' The printout item reads the current family's output language when it is clicked, so
        ' after picking SPA it reports SPA.
        Composition.Pick(c.Find(Of ComboBox)("cboOutputLanguage"), "SPA")
        Assert.Equal("SPA", c.Services.BenefitFamily.OutputLanguageCd)
        c.Window.Printouts.DropDownItems(0).PerformClick()
        Assert.Equal("Printout asked for: family summary in SPA", c.Window.Status.Text)

        ' Nobody in a new family is pregnant or breastfeeding, so the counselor stays as it is.
        c.StartNew()
        Assert.False(c.Find(Of ComboBox)("cboPeerCounselor").Enabled)
    End Sub

    <Fact>
    Public Sub ValidationReportsTheMissingRequiredValues()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' Clearing the education level runs the rules again. The errors arrive in this order, the
        ' second from family A's member Leo Lopez, and the alerts line shows the update data the
        ' screen published.
        Composition.Pick(c.Find(Of ComboBox)("cboEducationLevel"), "")
        Assert.Equal({"Mother's education level is required.", "Food benefit issuance is required for Leo Lopez."}, c.Errors())
        Assert.Equal("Alerts refreshed: Dates, Endorser", c.Window.Alerts.Text)
    End Sub

    <Fact>
    Public Sub SaveStoresAValidFamilyAndRefusesAnInvalidOne()
        Dim c = New Composition().StartNew()
        ' The id is kept to look the family up among the stored ones and to reopen it after the
        ' save.
        Dim id = c.Services.BenefitFamily.ID
        Composition.Pick(c.Find(Of ComboBox)("cboEducationLevel"), "COLL")
        ' The first save fails for the missing output language, so nothing is stored and the
        ' screen keeps the picked value.
        c.Window.SaveFamily()
        Assert.Contains("Output language is required.", c.Errors())
        Assert.DoesNotContain(c.Services.Data.Families, Function(f) f.ID = id)
        Assert.Equal("College", c.Find(Of ComboBox)("cboEducationLevel").Text)

        Composition.Pick(c.Find(Of ComboBox)("cboOutputLanguage"), "ENG")
        Composition.Pick(c.Find(Of ComboBox)("cboReferredToWIC"), "NONE")
        ' With an output language and a referral that needs nothing more, the save empties the
        ' error list. Reopening by id finds a stored family that is no longer new and shows the
        ' saved codes.
        c.Window.SaveFamily()
        Assert.Equal(New String() {}, c.Errors())
        c.Open(id)
        Assert.False(c.Services.BenefitFamily.isNew)
        Assert.Equal({"COLL", "ENG", "NONE"}, {c.Services.BenefitFamily.MotherEducationCd, c.Services.BenefitFamily.OutputLanguageCd, c.Services.BenefitFamily.ReferredToWICCd})
        Assert.Equal("College", c.Find(Of ComboBox)("cboEducationLevel").Text)
    End Sub

    <Fact>
    Public Sub AUserWhoMayOnlyViewGetsAReadOnlyScreen()
        ' Family B opens view-only for this user. Its fields and panel combos are disabled, no
        ' label is marked required, and the new-member link is hidden. Reopening family A in the
        ' same window must bring editing back.
        Dim c = New Composition().Open(Composition.FamilyB)
        Assert.False(c.Find(Of ComboBox)("cboEducationLevel").Enabled)
        Assert.False(c.Find(Of CheckBox)("chkInterpreter").Enabled)
        Assert.NotEqual(Color.Red, c.Find(Of Label)("lblMothersEducationLevel").ForeColor)
        Assert.NotEqual(Color.Red, c.Find(Of Label)("lblSpokenLanguage").ForeColor)
        Assert.False(c.Find(Of LinkLabel)("lblNewMember").Visible)
        Assert.False(Composition.Part(Of ComboBox)(c.Panel("Elena Ruiz"), "cboFBIssuance").Enabled)

        c.Open(Composition.FamilyA)
        Assert.True(c.Find(Of ComboBox)("cboEducationLevel").Enabled)
        Assert.Equal(Color.Red, c.Find(Of Label)("lblMothersEducationLevel").ForeColor)
    End Sub

    <Fact>
    Public Sub GetClinicsFollowsTheUpdateLevelAndTheKindOfLogin()
        Dim c = New Composition().StartNew()
        ' GetClinics is read again on each call, so changes to the shared levels and login take
        ' effect at once for the new family.
        Dim names = Function() c.Presenter.GetClinics.Select(Function(k) k.Name).ToList()
        Dim familyLevel = c.Services.Data.UnitLevels.Single(Function(u) u.Unit = "IN Family")
        ' With the starting update level only Northside is offered. Supervisor adds Lakeview, Cap
        ' offers all four in this order, and None offers none.
        Assert.Equal({"Northside Clinic"}, names())
        familyLevel.Update = Level.Supervisor
        Assert.Equal({"Northside Clinic", "Lakeview Clinic"}, names())
        familyLevel.Update = Level.Cap
        Assert.Equal({"Northside Clinic", "Northside Mobile Unit", "Lakeview Clinic", "Southside Clinic"}, names())
        familyLevel.Update = Level.None
        Assert.Empty(names())

        ' A disconnected login sees its agency's clinics that are not split off.
        familyLevel.Update = Level.Cap
        c.Services.Data.User.IsDisconnectedLogin = True
        Assert.Equal({"Northside Clinic", "Lakeview Clinic"}, names())
        ' A split-off clinic sees only itself.
        c.Services.Data.User.ClinicID = New Guid("c0000000-0000-0000-0000-000000000002")
        Assert.Equal({"Northside Mobile Unit"}, names())
        ' Editing a stored family offers every active clinic.
        c.Services.Data.User.IsDisconnectedLogin = False
        c.Open(Composition.FamilyA)
        Assert.Equal(4, names().Count)
    End Sub

    <Fact>
    Public Sub PresenterValuesFromTheSystemParametersAndServices()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim p = c.Presenter
        ' The default issuance code keeps its trailing spaces, so the match is exact, padding
        ' included.
        Assert.Equal("B   ", p.DefaultFBIssuance)
        Assert.Equal("Endorser:", p.EndorserLabel)
        Assert.Equal("Endorser", p.HeadOfHouseholdLabel)
        ' Each list starts with an empty entry. The active counselors leave out Bea Stone, and one
        ' of the four investigator codes is inactive.
        Assert.Equal({"", "Edith Young"}, p.Educators.Select(Function(e) e.Name))
        Assert.Equal({"", "Ann Lee", "Zoe Park"}, p.ActiveBFPCs.Select(Function(b) b.FirstLastName))
        Assert.Equal({"", "Ann Lee", "Bea Stone", "Zoe Park"}, p.BFPCs.Select(Function(b) b.FirstLastName))
        Assert.Equal(4, p.InvestigatorFamilyCodes.cCodeList.Count)
        Assert.Equal(3, p.ActiveInvestigatorFamilyCodes.cCodeList.Count)
        ' The issuance cycle takes effect when the family is reopened: set to Calendar, the
        ' reopened family starts issuance on day 1 and hides the issuance-day label.
        c.Services.Data.SystemParameters.Single(Function(s) s.Name = "FI.FoodIssuanceCycle").CharacterValue = "Calendar"
        c.Open(Composition.FamilyA)
        Assert.Equal("1", c.Presenter.FirstDayOfIssuance)
        Assert.False(c.Find(Of Label)("lblIssuanceDay").Visible)
        ' Raising the clear event leaves the presenter with no family.
        c.Presenter.RaiseClearEvent()
        Assert.Null(c.Presenter.BenefitFamily)
    End Sub

End Class

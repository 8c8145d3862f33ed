Imports System.Drawing
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.NewFamily

''' <summary>
''' The shell's topics and commands, each reaching its handler in the module.
''' </summary>
Public Class ModuleTests

    <Fact>
    Public Sub LoadAddsTheControlledWorkItemWhoseControllerAnswersTheTopics()
        Dim c As New Composition()
        ' Building the Composition alone is expected to add exactly one ControlledWorkItem of
        ' ModuleController, whose controller points back to that same work item.
        Dim controlled = c.Root.WorkItems.OfType(Of ControlledWorkItem(Of ModuleController))().Single()
        Assert.Same(controlled, controlled.Controller.WorkItem)
        c.Open(Composition.FamilyA)
        Assert.IsType(Of NewFamily.NewFamily)(c.Screen)
    End Sub

    <Fact>
    Public Sub OpeningAStoredFamilyBindsItsFieldsMembersIssuanceDayAndValidation()
        Dim c = New Composition().Open(Composition.FamilyA)
        Assert.Equal("Family", c.Screen.HeaderText)
        Assert.Equal("High School", c.Find(Of ComboBox)("cboEducationLevel").Text)
        Assert.Equal("Maria Lopez", c.Panels()(0).lblEndorserData.Text)
        ' Rolling cycle: the newest application is Leo's, whose latest use after it is on the 30th.
        Assert.Equal("28", c.Find(Of Label)("lblIssuanceDayData").Text)
        ' Leo's blank issuance is the only validation error on the stored family.
        Assert.Equal({"Food benefit issuance is required for Leo Lopez."}, c.Errors())
        ' The shell header starts with the family id and the endorser's name.
        Assert.StartsWith("Family 1001 - Maria Lopez", c.Window.Header.Text)
    End Sub

    <Fact>
    Public Sub NewFamilyKeepsItsIdAndIsCreatedForTheUsersClinic()
        ' Family ids come from the data in order: the first new family gets 2001 and the next
        ' 2002, and each is stored under the root item FFFamilyID.
        Dim c = New Composition().StartNew()
        Assert.Equal("New Family", c.Screen.HeaderText)
        Assert.Equal(2001, c.Root.Items("FFFamilyID"))
        Assert.True(c.Services.BenefitFamily.isNew)
        Assert.Equal(2001, c.Services.BenefitFamily.FamilyID)
        Assert.Equal(c.Services.Data.User.ClinicID, c.Services.BenefitFamily.ClinicId)
        Assert.True(c.Find(Of LinkLabel)("lblNewMember").Enabled)
        c.StartNew()
        Assert.Equal(2002, c.Root.Items("FFFamilyID"))
        c.Open(Composition.FamilyA)
        ' Opening a stored family leaves FFFamilyID as it was, so only starting a new family
        ' writes it.
        Assert.Equal(2002, c.Root.Items("FFFamilyID"))
    End Sub

    <Fact>
    Public Sub FamilyIntakeShowsTheFamilyInMemoryAgain()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim inMemory = c.Services.BenefitFamily
        ' The change is made only in memory, so seeing College afterwards shows the intake rebinds
        ' the same object rather than reloading it.
        inMemory.MotherEducationCd = "COLL"
        c.Window.ShowFamilyIntake()
        Composition.Pump()
        Assert.Same(inMemory, c.Services.BenefitFamily)
        Assert.Equal("College", c.Find(Of ComboBox)("cboEducationLevel").Text)
        Assert.Equal("Family", c.Screen.HeaderText)
    End Sub

    <Fact>
    Public Sub OverAgeAndDeceasedMembersAreShownOnRequestAndFlaggedWhileHidden()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' This is a function so that every call reads the panels again, since the toggle rebuilds
        ' them.
        Dim names = Function() c.Panels().Select(Function(p) p.lblEndorserData.Text).ToList()
        Assert.DoesNotContain("Diego Lopez", names())
        Assert.DoesNotContain("Lucia Lopez", names())
        ' While members are hidden, both the hidden-member label and the header tag show it; both
        ' go away once the toggle shows them.
        Assert.True(c.Find(Of Label)("lblHiddenMember").Visible)
        Assert.Contains("[hidden members]", c.Window.Header.Text)

        c.Window.ToggleOverAgeAndDeceased()
        Composition.Pump()
        Assert.Contains("Diego Lopez", names())
        Assert.Equal(Color.Orange, c.Panel("Lucia Lopez").BackColor)
        Assert.False(c.Find(Of Label)("lblHiddenMember").Visible)
        Assert.DoesNotContain("[hidden members]", c.Window.Header.Text)
    End Sub

    <Fact>
    Public Sub RefreshRebindsTheFamilyOrStartsANewOneWhenNoneIsLoaded()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' Clearing education and refreshing must run validation again.
        c.Services.BenefitFamily.MotherEducationCd = Nothing
        c.Window.RefreshFamily()
        Assert.Contains("Mother's education level is required.", c.Errors())

        ' After the clear event no family is loaded, so refresh starts a new one and takes the
        ' first free id, 2001.
        c.Presenter.RaiseClearEvent()
        c.Window.RefreshFamily()
        Composition.Pump()
        Assert.Equal(2001, c.Services.BenefitFamily.FamilyID)
        Assert.Equal("New Family", c.Screen.HeaderText)

        c.Services.Data.FamilyIDs.Clear()
        c.Presenter.RaiseClearEvent()
        ' With no family ids left, refresh shows the message and leaves no family loaded.
        Assert.Contains("No Family IDs are available.", Composition.AnswerMessageBox(Sub() c.Window.RefreshFamily()))
        Assert.Null(c.Services.BenefitFamily)
    End Sub

    <Fact>
    Public Sub CloseReleasesThePanelsAndClosesTheView()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim screen = c.Screen
        Dim panels = c.Panels()
        Dim presenter = c.Presenter
        ' Choosing an output language adds one printout entry, and closing removes it again.
        c.Find(Of ComboBox)("cboOutputLanguage").SelectedIndex = 2
        Assert.Equal(1, c.Window.Printouts.DropDownItems.Count)

        c.Window.CloseFamily()
        Composition.Pump()
        Assert.Null(c.Window.MainWorkspace.ActiveSmartPart)
        Assert.True(screen.IsDisposed)
        ' Each panel is detached from its parent and loses its member on close.
        Assert.All(panels, Sub(p) Assert.True(p.Parent Is Nothing AndAlso p.member Is Nothing))
        Assert.Equal(0, c.Window.Printouts.DropDownItems.Count)
        ' The closed screen's presenter no longer answers the shell.
        c.Window.SaveFamily()
        ' The closed presenter is taken out of the work item's items.
        Assert.DoesNotContain(presenter, c.Root.WorkItems.Single().Items.OfType(Of NewFamilyPresenter)())
    End Sub

    <Fact>
    Public Sub OpeningAnotherFamilyClosesTheScreenShownFirst()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim screen = c.Screen
        ' Starting a new family disposes the first screen and leaves exactly one presenter.
        c.StartNew()
        Assert.True(screen.IsDisposed)
        Assert.Single(c.Root.WorkItems.Single().Items.OfType(Of NewFamilyPresenter)())
    End Sub

    <Fact>
    Public Sub LeavingTheAreaSwitchesTheClinicChangePromptOff()
        Dim c = New Composition().Open(Composition.FamilyA)
        Assert.True(c.Screen.PromptForClinicChange)
        ' ChangeArea turns the clinic change prompt off on the open screen.
        c.Window.ChangeArea()
        Assert.False(c.Screen.PromptForClinicChange)
    End Sub

End Class

Imports System.Drawing
Imports TALMEBEX.NewFamily

''' <summary>
''' The member panels and what is done on them.
''' </summary>
Public Class MemberTests

    <Fact>
    Public Sub OnePanelPerMemberByRoleWithItsCaptionColourAndIndicators()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim panels = c.Panels()
        ' Panels come in role order: endorser, participants, additional endorser, proxy, then the
        ' inactive roles; the participant and proxy captions keep a space after the colon, and the
        ' expected text must include it.
        Assert.Equal({"Endorser:|Maria Lopez", "Participant: |Sofia Lopez", "Participant: |Leo Lopez", "Participant: |Mateo Lopez",
                      "Additional Endorser:|Carlos Lopez", "Proxy: |Rosa Diaz", "Inactive Endorser:|Jose Lopez", "Inactive Proxy: |Ana Diaz"},
                     panels.Select(Function(p) p.lblEndorser.Text & "|" & p.lblEndorserData.Text))
        ' Index 0 is Maria, 1 is Sofia and 3 is Mateo in the order above, so each member is
        ' expected to have a different background colour.
        Assert.Equal({Color.FromArgb(250, 250, 200), Color.FromArgb(255, 192, 192), Color.LightGray},
                     {panels(0).BackColor, panels(1).BackColor, panels(3).BackColor})

        Dim maria = c.Panel("Maria Lopez")
        Assert.Equal({"HR", "BP"}, {maria.lblHighRisk.Text, maria.lblBreastPump.Text})
        Assert.Equal(Color.Red, maria.lblBreastPump.ForeColor)
        ' Part fetches a child control of the panel by name, here the tooltip component, so the
        ' breast pump date can be read from the label's tooltip.
        Assert.Equal("12/01/2026", Composition.Part(Of ToolTip)(maria, "ttParticipant").GetToolTip(maria.lblBreastPump))
        Assert.Equal("Breastfeeding Woman", maria.lblCategoryData.Text)
        ' The age part comes from the participant's own AgeInBraces, so the expectation follows
        ' whatever that property yields instead of a fixed age.
        Assert.Equal("03/10/1994 " & maria.member.cParticipantList(0).AgeInBraces, maria.lblDOBData.Text)
        ' Issuance codes are compared with their trailing spaces, four characters in all.
        Assert.Equal("B   ", Composition.Part(Of ComboBox)(maria, "cboFBIssuance").SelectedValue)

        Dim leo = c.Panel("Leo Lopez")
        ' Each value is compared as exact text, spacing included.
        Assert.Equal({"FM", "36 wks", "Fully Breastfed", "Exclusive breastfeedingto six months", "Active", "05/01/2027", "12/30/2026"},
                     {leo.lblFM.Text, leo.lblGAAData.Text, leo.lblCategoryOther.Text, leo.lblGoals.Text, leo.lblWICStatusData.Text, leo.lblCertEndData.Text, leo.lblLastFBData.Text})
        Assert.Equal("Infant (Male)", leo.lblCategoryData.Text)

        Dim sofia = c.Panel("Sofia Lopez")
        Assert.Equal({"Foster", "BW"}, {sofia.lblFoster.Text, sofia.lblBloodWork.Text})
        Assert.Equal("12/01/2026 - 01/31/2027", Composition.Part(Of ToolTip)(sofia, "ttParticipant").GetToolTip(sofia.lblBloodWork))

        Dim carlos = c.Panel("Carlos Lopez")
        ' Carlos, the additional endorser, is expected to get a panel only 33 high with no
        ' issuance choice.
        Assert.Equal(33, carlos.Height)
        Assert.Equal("SN", carlos.lblSpecialNeeds.Text)
        Assert.False(Composition.Part(Of ComboBox)(carlos, "cboFBIssuance").Visible)
    End Sub

    <Fact>
    Public Sub APregnantMemberShowsDeliveryDateWeeksOfGestationAndMiscarriage()
        Dim c = New Composition().Open(Composition.FamilyB)
        Dim elena = c.Panel("Elena Ruiz")
        ' The weeks value comes from the participant's WeeksGestationString, so the label must
        ' show that string unchanged.
        Assert.Equal({"Pregnant Woman", "03/01/2027", "Wks Gest:", elena.member.cParticipantList(0).WeeksGestationString, "MC", "IN"},
                     {elena.lblCategoryData.Text, elena.lblCategoryOther.Text, Composition.Part(Of Label)(elena, "lblGAA").Text, elena.lblGAAData.Text, elena.lblMC.Text, elena.lblInterpreter.Text})
    End Sub

    <Fact>
    Public Sub NewMemberReservesAMemberIdAndAsksTheShellToBuildTheParticipant()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' A current member is set first so the test can show that New Member clears it.
        c.Services.CurrentFamilyMember = c.Services.BenefitFamily.cFamilyMemberList(0)
        Composition.Click(c.Find(Of LinkLabel)("lblNewMember"))
        Assert.Null(c.Services.CurrentFamilyMember)
        ' The first click reserves member id 3001, and the status shows the build request followed
        ' by the refresh topic.
        Assert.StartsWith("Build Participant: member id 3001", c.Window.Status.Text)
        Assert.EndsWith("BenefitFamilyDatasetEntityRefreshed", c.Window.Status.Text)
        Composition.Click(c.Find(Of LinkLabel)("lblNewMember"))
        ' The second click takes the next id, 3002, so ids are handed out in order and never
        ' reused.
        Assert.StartsWith("Build Participant: member id 3002", c.Window.Status.Text)

        ' With no member ids left and the status blanked, the click must only show the message and
        ' must not ask the shell to build anything.
        c.Services.Data.MemberIDs.Clear()
        c.Window.Status.Text = ""
        Assert.Contains("No Family Member IDs are available.", Composition.AnswerMessageBox(Sub() Composition.Click(c.Find(Of LinkLabel)("lblNewMember"))))
        Assert.Equal("", c.Window.Status.Text)
    End Sub

    <Fact>
    Public Sub EditingAMemberOpensItAndGivesBlankIssuanceTheStateDefault()
        Dim c = New Composition().Open(Composition.FamilyA)
        Composition.Click(Composition.Part(Of LinkLabel)(c.Panel("Leo Lopez"), "lnkEdit"))
        ' Pump runs before these checks, so the pop-up, the current member and the default code
        ' are only expected once it has run.
        Composition.Pump()
        Assert.Equal("Leo Lopez", c.Services.CurrentFamilyMember.FullNameFirstNameFirst)
        Assert.StartsWith("ExistingMemberPopUp: Leo Lopez, view only False", c.Window.Status.Text)
        ' Leo's issuance code starts blank (see the module test's validation error) and is given
        ' "B   " when he is edited; the combo shows it and no errors remain.
        Assert.Equal("B   ", c.Services.CurrentFamilyMember.cParticipantList(0).FIIssuanceCd)
        Assert.Equal("B   ", Composition.Part(Of ComboBox)(c.Panel("Leo Lopez"), "cboFBIssuance").SelectedValue)
        Assert.Empty(c.Errors())
    End Sub

    <Fact>
    Public Sub PickingAnIssuanceStoresItOnTheParticipantAndRevalidates()
        Dim c = New Composition().Open(Composition.FamilyA)
        Dim combo = Composition.Part(Of ComboBox)(c.Panel("Leo Lopez"), "cboFBIssuance")
        combo.SelectedValue = "M   "
        ' Member 1 in the family list is Leo, so picking a value in his panel's combo writes
        ' straight to his first participant, and the missing-issuance error goes away at once.
        Assert.Equal("M   ", c.Services.BenefitFamily.cFamilyMemberList(1).cParticipantList(0).FIIssuanceCd)
        Assert.Empty(c.Errors())
    End Sub

    <Fact>
    Public Sub InterpreterNeededReachesEveryParticipantExceptOnProxies()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' Checking the family box sets the family flag, marks every participant and turns the
        ' spoken language label red.
        c.Find(Of CheckBox)("chkInterpreter").Checked = True
        Composition.Pump()
        Assert.True(c.Services.BenefitFamily.NeedInterpreterIn)
        Assert.All(c.Services.BenefitFamily.AllParticipants, Sub(p) Assert.True(p.IsInterpreterNeeded))
        Assert.Equal(Color.Red, c.Find(Of Label)("lblSpokenLanguage").ForeColor)
        Assert.Equal("IN", c.Panel("Sofia Lopez").lblInterpreter.Text)
        Assert.Equal("IN", c.Panel("Carlos Lopez").lblInterpreter.Text)
        ' Rosa Diaz is the proxy, and her panel shows no IN even though the family needs an
        ' interpreter.
        Assert.Equal("", c.Panel("Rosa Diaz").lblInterpreter.Text)
    End Sub

    <Fact>
    Public Sub MemberPanelIsYellowAndEditableForEndorsersAndProxiesAndOpensItsMember()
        Dim c = New Composition().Open(Composition.FamilyA)
        ' The role text passed to the constructor sets the colour and whether the endorser text
        ' box can be edited: "proxies" is yellow and editable, "participant" is pink-grey and
        ' read-only.
        Dim proxy As New MemberPanel("proxies")
        Dim other As New MemberPanel("participant")
        Assert.Equal(Color.FromArgb(250, 250, 200), proxy.BackColor)
        Assert.False(proxy.txtEndorserData.ReadOnly)
        Assert.Equal(Color.FromArgb(235, 222, 222), other.BackColor)
        Assert.True(other.txtEndorserData.ReadOnly)

        ' Member 3 in the family list is Rosa Diaz.
        proxy.member = c.Services.BenefitFamily.cFamilyMemberList(3)
        c.Find(Of Panel)("pnlMembers").Controls.Add(proxy)
        Composition.Click(CType(proxy.Controls("lnkEdit"), LinkLabel))
        Assert.StartsWith("ExistingMemberPopUp: Rosa Diaz, view only False", c.Window.Status.Text)
        ' Opening a member from a panel disposes that panel.
        Assert.True(proxy.IsDisposed)
        Dim edited As New MemberPanel("proxies")
        ' Passing True hides the panel's edit link.
        edited.HideEditLink(True)
        Assert.False(edited.Controls("lnkEdit").Visible)
    End Sub

End Class

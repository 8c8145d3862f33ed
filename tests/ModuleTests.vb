Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.NewFamily

Public Class ModuleTests

    <Fact>
    Public Sub J1_LoadAddsTheControlledWorkItemThatAnswersTheTopics()
        Dim c As New Composition()
        Dim controlled = c.Root.WorkItems.OfType(Of ControlledWorkItem(Of ModuleController))().Single()
        Assert.Same(c.Root, controlled.Controller.WorkItem.RootWorkItem)
        c.Open(Composition.FamilyA)
        Assert.NotNull(c.Screen)
    End Sub

    <Fact>
    Public Sub J2_OpeningAStoredFamilyShowsItsFieldsMembersAndValidation()
        Dim c = New Composition().Open(Composition.FamilyA)
        Assert.Equal("Family", c.Screen.HeaderText)
        Assert.Equal("High School", c.Find(Of ComboBox)("cboEducationLevel").Text)
        Assert.Equal("28", c.Find(Of Label)("lblIssuanceDayData").Text)
        Assert.Contains("Food benefit issuance is required for Leo Lopez.", c.Window.Errors.Items.Cast(Of String)())
        Assert.Equal("Maria Lopez", c.Panels()(0).lblEndorserData.Text)
    End Sub

End Class

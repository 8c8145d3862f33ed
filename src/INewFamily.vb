''' <summary>
''' Declares the members an implementer must supply for binding, loading, creating from an integer
''' id, focus, visibility and closing; it fixes no behaviour or call order.
''' </summary>
Public Interface INewFamily
    Sub BindData()
    Sub SetSearchResultGuid(ByVal SearchID As System.Guid)
    Sub LoadFamilyInMemory()
    Sub CreateNew(ByVal familyId As Integer)
    Sub SetFFID()
    Sub SetFocus()
    Sub ShowHidden(ByVal value As Boolean)
    Sub ResetDatasource()
    Property PromptForClinicChange() As Boolean
    ReadOnly Property Editing() As Boolean
    WriteOnly Property ShowOverAgeAndDeceased() As Boolean
    Sub LoadMembers()
    Sub PrepareToClose()
    Sub ClearOutPanelControl()
End Interface

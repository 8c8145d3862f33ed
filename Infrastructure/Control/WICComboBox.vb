Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' What a combo holds: one code, or a list of codes to choose from.
    ''' </summary>
    Public Enum AcceptedType
        Code
        Codes
    End Enum

    ''' <summary>
    ''' A combo that offers the active list for choosing, while a bound value that is found only in
    ''' the full list (an inactive code, say) still shows.
    ''' </summary>
    Public Class WICComboBox
        Inherits ComboBox

#Region "Fields"
        Private _myList As IList
        Private _myActiveList As IList
        Private _readOnly As Boolean
        ''' <summary>
        ''' The list of the last selection change; another one means the list was replaced.
        ''' </summary>
        Private _lastList As Object
#End Region

        Public Sub New()
            AddHandler DataBindings.CollectionChanged, AddressOf OnBindingsChanged
        End Sub

#Region "Properties"
        Public Property AllowNull As Boolean
        Public Property Type As AcceptedType

        ''' <summary>
        ''' Every item, used to show a bound value that the active list lacks.
        ''' </summary>
        Public Property MyList() As IList
            Get
                Return _myList
            End Get
            Set(ByVal value As IList)
                _myList = value
            End Set
        End Property

        ''' <summary>
        ''' The items offered for choosing.
        ''' </summary>
        Public Property MyActiveList() As IList
            Get
                Return _myActiveList
            End Get
            Set(ByVal value As IList)
                _myActiveList = value
                If value IsNot Nothing Then DataSource = ActiveItems()
            End Set
        End Property

        ''' <summary>
        ''' True stops the user changing the value.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                Enabled = Not value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' A value picked from the list is written to the bound value at once, so the screen's own
        ''' handlers see it; the selection that comes with a new list is not.
        ''' </summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            Dim b As Binding = DataBindings("SelectedValue")
            If b IsNot Nothing AndAlso SelectedIndex >= 0 AndAlso DataSource Is _lastList AndAlso b.BindingManagerBase.Position >= 0 Then
                b.WriteValue()
                ReadDerivedValues(b.BindingManagerBase)
            End If
            _lastList = DataSource
            MyBase.OnSelectedIndexChanged(e)
        End Sub

        ''' <summary>
        ''' Bindings to the item's read-only (derived) values are read again after a write: Mono's
        ''' CurrencyManager does not push them when the item changes, as .NET Framework does.
        ''' </summary>
        Private Shared Sub ReadDerivedValues(ByVal manager As BindingManagerBase)
            Dim properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(manager.Current)
            For Each b As Binding In manager.Bindings
                Dim p As PropertyDescriptor = properties.Find(b.BindingMemberInfo.BindingField, True)
                If p IsNot Nothing AndAlso p.IsReadOnly Then b.ReadValue()
            Next
        End Sub

        Private Sub OnBindingsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim b As Binding = TryCast(e.Element, Binding)
            If e.Action = CollectionChangeAction.Add AndAlso b IsNot Nothing AndAlso b.PropertyName = "SelectedValue" Then
                AddHandler b.Format, AddressOf OnBoundValueFormat
            End If
        End Sub

        ''' <summary>
        ''' When the bound value is only in the full list, its item joins the active ones so that it
        ''' shows.
        ''' </summary>
        Private Sub OnBoundValueFormat(ByVal sender As Object, ByVal e As ConvertEventArgs)
            If _myActiveList Is Nothing OrElse _myList Is Nothing OrElse Holds(TryCast(DataSource, IList), e.Value) Then Return
            Dim items As IList = ActiveItems()
            For Each item As Object In _myList
                If Object.Equals(ValueOf(item), e.Value) Then items.Add(item)
            Next
            DataSource = items
        End Sub

        ''' <summary>
        ''' A new list of the active list's kind holding its items.
        ''' </summary>
        Private Function ActiveItems() As IList
            Dim items As IList = CType(Activator.CreateInstance(_myActiveList.GetType()), IList)
            For Each item As Object In _myActiveList
                items.Add(item)
            Next
            Return items
        End Function

        Private Function Holds(ByVal items As IList, ByVal value As Object) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return True
            If items Is Nothing Then Return False
            For Each item As Object In items
                If Object.Equals(ValueOf(item), value) Then Return True
            Next
            Return False
        End Function

        Private Function ValueOf(ByVal item As Object) As Object
            If String.IsNullOrEmpty(ValueMember) Then Return item
            Return TypeDescriptor.GetProperties(item)(ValueMember).GetValue(item)
        End Function
#End Region

    End Class

End Namespace

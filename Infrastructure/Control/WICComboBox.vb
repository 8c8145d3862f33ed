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
        Private _boundValue As Object
#End Region

        Public Sub New()
            AddHandler DataBindings.CollectionChanged, AddressOf OnBindingsChanged
        End Sub

#Region "Properties"
        Public Property AllowNull As Boolean
        Public Property Type As AcceptedType

        ''' <summary>
        ''' Every item, used to show a stored value that the active list lacks.
        ''' </summary>
        Public Property MyList() As IList
            Get
                Return _myList
            End Get
            Set(ByVal value As IList)
                _myList = value
                RefreshList()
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
                RefreshList()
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
        Private Sub OnBindingsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim b As Binding = TryCast(e.Element, Binding)
            If e.Action = CollectionChangeAction.Add AndAlso b IsNot Nothing AndAlso b.PropertyName = "SelectedValue" Then
                AddHandler b.Format, AddressOf OnBoundValueFormat
            End If
        End Sub

        ''' <summary>
        ''' Notes the value the binding is about to show, and adds its item when the list lacks it.
        ''' </summary>
        Private Sub OnBoundValueFormat(ByVal sender As Object, ByVal e As ConvertEventArgs)
            _boundValue = e.Value
            If Not Holds(TryCast(DataSource, IList), _boundValue) Then RefreshList()
        End Sub

        ''' <summary>
        ''' Binds the active list plus the full list's item for the bound value, when only the full
        ''' list holds it.
        ''' </summary>
        Private Sub RefreshList()
            If _myActiveList Is Nothing Then Return
            Dim items As IList = CType(Activator.CreateInstance(_myActiveList.GetType()), IList)
            For Each item As Object In _myActiveList
                items.Add(item)
            Next
            If Not Holds(items, _boundValue) AndAlso _myList IsNot Nothing Then
                For Each item As Object In _myList
                    If Object.Equals(ValueOf(item), _boundValue) Then items.Add(item)
                Next
            End If
            DataSource = items
            Dim b As Binding = DataBindings("SelectedValue")
            If b IsNot Nothing AndAlso b.BindingManagerBase IsNot Nothing AndAlso b.BindingManagerBase.Count > 0 Then b.ReadValue()
        End Sub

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

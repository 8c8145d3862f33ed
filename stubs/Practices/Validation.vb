' Stand-in for the Enterprise Library Validation Application Block (Microsoft.Practices.EnterpriseLibrary.Validation): self-validation only.

Imports System.Runtime.ExceptionServices

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>Entry point for validating objects.</summary>
    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        ''' <summary>Runs the target's self-validation methods and returns the results.</summary>
        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults()
            If target Is Nothing Then Return results
            Dim type As Type = target.GetType()
            If Not Attribute.IsDefined(type, GetType(Validators.HasSelfValidationAttribute), True) Then Return results

            Dim invoked As New HashSet(Of MethodInfo)
            Dim flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly
            Dim current As Type = type
            While current IsNot Nothing
                For Each method As MethodInfo In current.GetMethods(flags)
                    If Not Attribute.IsDefined(method, GetType(Validators.SelfValidationAttribute), False) Then Continue For
                    Dim params As ParameterInfo() = method.GetParameters()
                    If params.Length <> 1 OrElse params(0).ParameterType IsNot GetType(ValidationResults) Then Continue For
                    ' An override and its base share a base definition; run it once (virtual dispatch).
                    If Not invoked.Add(method.GetBaseDefinition()) Then Continue For
                    Try
                        method.Invoke(target, New Object() {results})
                    Catch ex As TargetInvocationException When ex.InnerException IsNot Nothing
                        ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                Next
                current = current.BaseType
            End While
            Return results
        End Function

    End Class

    ''' <summary>A collection of validation failures.</summary>
    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        ''' <summary>Adds a failure.</summary>
        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        ''' <summary>True when no failure has been added.</summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                Return _results.Count = 0
            End Get
        End Property

        ''' <summary>Enumerates the failures.</summary>
        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    ''' <summary>One validation failure.</summary>
    Public Class ValidationResult

        Private ReadOnly _message As String
        Private ReadOnly _target As Object
        Private ReadOnly _key As String

        ''' <summary>Creates a failure with message, validated object and key.</summary>
        Public Sub New(ByVal message As String, ByVal target As Object, ByVal key As String)
            _message = message
            _target = target
            _key = key
        End Sub

        ''' <summary>The failure message.</summary>
        Public ReadOnly Property Message As String
            Get
                Return _message
            End Get
        End Property

        ''' <summary>The validated object.</summary>
        Public ReadOnly Property Target As Object
            Get
                Return _target
            End Get
        End Property

        ''' <summary>The key (usually a member name).</summary>
        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property

    End Class

End Namespace

Namespace Microsoft.Practices.EnterpriseLibrary.Validation.Validators

    ''' <summary>Marks a class whose SelfValidation methods are run by Validate.</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class HasSelfValidationAttribute
        Inherits Attribute
    End Class

    ''' <summary>Marks a method (ByVal results As ValidationResults) as a validation rule.</summary>
    <AttributeUsage(AttributeTargets.Method)>
    Public NotInheritable Class SelfValidationAttribute
        Inherits Attribute
    End Class

End Namespace

Imports System.Runtime.CompilerServices
Imports System.Reflection

Namespace TALMEBEX.Infrastructure.Interface

    Public Module WICExtensions

        ''' <summary>
        ''' True when both texts are the same, ignoring case and surrounding spaces. Nothing equals
        ''' only Nothing.
        ''' </summary>
        <Extension()> _
        Public Function IsEqual(ByVal value As String, ByVal other As String) As Boolean
            If value Is Nothing OrElse other Is Nothing Then Return value Is other
            Return String.Equals(value.Trim(), other.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' The date and time a nullable date holds, or Nothing.
        ''' </summary>
        <Extension()> _
        Public Function GetDateTime(ByVal value As Date?) As Date?
            Return value
        End Function

        ''' <summary>
        ''' The value of an object's property, the name matched ignoring case, as the lists and
        ''' sorts name them in strings.
        ''' </summary>
        Friend Function PropertyValue(ByVal item As Object, ByVal propertyName As String) As Object
            Dim info As PropertyInfo = item.GetType().GetProperty(propertyName, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If info Is Nothing Then Throw New ArgumentException(item.GetType().Name & " has no property " & propertyName)
            Return info.GetValue(item, Nothing)
        End Function

    End Module

End Namespace

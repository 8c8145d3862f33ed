' Stand-in for the Composite UI Application Block's and ObjectBuilder's marker attributes, ModuleInit and ServiceMissingException (Microsoft.Practices.CompositeUI, Microsoft.Practices.ObjectBuilder).

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>Marks a constructor parameter or property to be filled from the WorkItem's services.</summary>
    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)>
    Public NotInheritable Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    ''' <summary>Base class for a module's initializer; Load is an empty hook.</summary>
    Public Class ModuleInit

        ''' <summary>Called when the module is loaded.</summary>
        Public Overridable Sub Load()
        End Sub

    End Class

    ''' <summary>Thrown when a required service cannot be found.</summary>
    Public Class ServiceMissingException
        Inherits Exception

        ''' <summary>Creates the exception naming the missing service type.</summary>
        Public Sub New(ByVal serviceType As Type)
            MyBase.New("Service " & If(serviceType Is Nothing, "(null)", serviceType.FullName) & " is not available in the current context.")
        End Sub

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>Marks a class as a smart part (marker only).</summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class SmartPartAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    ''' <summary>Marks the constructor to use when building an object.</summary>
    <AttributeUsage(AttributeTargets.Constructor)>
    Public NotInheritable Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

    ''' <summary>Marks a property to be set to a newly built object of its type.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public NotInheritable Class CreateNewAttribute
        Inherits Attribute
    End Class

End Namespace

Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services
Imports Microsoft.Practices.CompositeUI.Commands
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports Microsoft.Practices.ObjectBuilder
''' <summary>
''' Module entry point. ObjectBuilder injects the root WorkItem through the constructor, and
''' Load then hangs this module's controller WorkItem beneath it.
''' </summary>
Public Class ModuleInitializer
    Inherits ModuleInit
#Region " Methods "

    ' Constructor receives WorkItem via service dependency
    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)

        ' Load uses this field, so it must be set before the module is loaded.
        _rootWorkItem = rootWorkItem

    End Sub

    ' Called by base class Initialize method, when Module is loaded
    Public Overrides Sub Load()

        ' Call base method (important)
        MyBase.Load()

        ' Add module controller to the root WorkItem
        _rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))().Controller.Run()


    End Sub

#End Region

#Region " Data "

    Private _rootWorkItem As WorkItem

#End Region
End Class

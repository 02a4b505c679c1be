Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.LorreNia

Namespace TALMEBEX.LorreNia
    Public Class ModuleInitializer
        Inherits ModuleInit

        Dim _rootWorkItem As WorkItem

        <InjectionConstructor()> _
        Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
            _rootWorkItem = rootWorkItem
        End Sub

        Public Overrides Sub Load()
            MyBase.Load()
        End Sub

        Public Overrides Sub AddServices()
            ' Registers one proxy instance on the root WorkItem under ILorreNia,
            ' so every child WorkItem resolves that same instance.
            _rootWorkItem.Services.AddNew(Of LorreNia, ILorreNia)()
            MyBase.AddServices()
        End Sub
    End Class
End Namespace

Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.LorreNia

Public Class ModuleTests

    <Fact>
    Public Sub AddServicesRegistersOneLorreNiaUnderILorreNia()
        ' Connected is set before the initializer runs. AddServices and then Load are called in
        ' the order the shell would use.
        Dim rootWorkItem As New WorkItem()
        rootWorkItem.Items.Add(True, "Connected")
        Dim moduleInitializer As New ModuleInitializer(rootWorkItem)

        moduleInitializer.AddServices()
        moduleInitializer.Load()

        Dim service As ILorreNia = rootWorkItem.Services.Get(Of ILorreNia)(True)
        Assert.IsType(Of LorreNia)(service)
        ' A second Get returns the same instance, so one LorreNia is registered rather than one
        ' made per lookup.
        Assert.Same(service, rootWorkItem.Services.Get(Of ILorreNia)(True))
    End Sub

End Class

' Stand-in for the Composite UI Application Block (CAB): a root WorkItem with its Items and Services,
' no more than the module calls.
Imports Microsoft.Practices.CompositeUI.Collections

Namespace Microsoft.Practices.CompositeUI

    Public Class WorkItem

        Private ReadOnly _items As New ManagedObjectCollection(Of Object)
        Private ReadOnly _services As ServiceCollection

        Public Sub New()
            _services = New ServiceCollection(Me)
        End Sub

        Public ReadOnly Property Items As ManagedObjectCollection(Of Object)
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Services As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        ''' <summary>
        ''' Only root WorkItems exist here, so every WorkItem is its own root.
        ''' </summary>
        Public ReadOnly Property RootWorkItem As WorkItem
            Get
                Return Me
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The services of one WorkItem, one instance for each registered type.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        ''' <summary>
        ''' Builds a TService, sets its ServiceDependency WorkItem properties to the owning WorkItem and
        ''' registers it under TRegisterAs.
        ''' </summary>
        Public Function AddNew(Of TService, TRegisterAs)() As TService
            Dim service As TService = Activator.CreateInstance(Of TService)()
            For Each prop As System.Reflection.PropertyInfo In GetType(TService).GetProperties()
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) AndAlso prop.PropertyType Is GetType(WorkItem) Then
                    prop.SetValue(service, _owner, Nothing)
                End If
            Next
            _services(GetType(TRegisterAs)) = service
            Return service
        End Function

        Public Sub Add(Of TService)(ByVal serviceInstance As TService)
            _services(GetType(TService)) = serviceInstance
        End Sub

        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Dim service As Object = Nothing
            If _services.TryGetValue(GetType(TService), service) Then Return CType(service, TService)
            If ensureExists Then Throw New InvalidOperationException("Service " & GetType(TService).FullName & " is not registered.")
            Return Nothing
        End Function

    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' A module: the program calls AddServices, then Load.
    ''' </summary>
    Public MustInherit Class ModuleInit

        Public Overridable Sub AddServices()
        End Sub

        Public Overridable Sub Load()
        End Sub

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Collections

    ''' <summary>
    ''' Objects kept under string ids; an Add under an id already there replaces the object.
    ''' </summary>
    Public Class ManagedObjectCollection(Of TItem)

        Private ReadOnly _items As New Dictionary(Of String, TItem)

        Public Function Add(ByVal item As TItem, ByVal id As String) As TItem
            _items(id) = item
            Return item
        End Function

        Public Function [Get](ByVal id As String) As TItem
            Dim item As TItem = Nothing
            _items.TryGetValue(id, item)
            Return item
        End Function

        Public Function Contains(ByVal id As String) As Boolean
            Return _items.ContainsKey(id)
        End Function

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.Services

    ''' <summary>
    ''' Signs the user on; the shell hands in its own implementation.
    ''' </summary>
    Public Interface IAuthenticationService
        Sub Authenticate()
    End Interface

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    <AttributeUsage(AttributeTargets.Constructor)> _
    Public Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

End Namespace

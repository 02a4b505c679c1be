Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.LorreNia

''' <summary>
''' The program's shortest shell: builds the root WorkItem, loads the module and signs on.
''' Usage: mono Start.exe USER PASSWORD [local]
''' </summary>
Public Module Shell

    ''' <summary>
    ''' Signs on again with the shell's user and password when the host has lost the session.
    ''' </summary>
    Public Class ShellAuthenticationService
        Implements IAuthenticationService

        Private ReadOnly _rootWorkItem As WorkItem
        Private ReadOnly _userID As String
        Private ReadOnly _password As String

        Public Sub New(ByVal rootWorkItem As WorkItem, ByVal userID As String, ByVal password As String)
            _rootWorkItem = rootWorkItem
            _userID = userID
            _password = password
        End Sub

        Public Sub Authenticate() Implements IAuthenticationService.Authenticate
            _rootWorkItem.Services.Get(Of ILorreNia)(True).SignOn(_userID, _password)
        End Sub
    End Class

    ''' <summary>
    ''' Builds the root WorkItem with the Connected and SessionID items and the shell's
    ''' authentication service, then adds and loads the module.
    ''' </summary>
    Public Function LoadModule(ByVal connected As Boolean, ByVal userID As String, ByVal password As String) As WorkItem
        Dim rootWorkItem As New WorkItem()
        rootWorkItem.Items.Add(connected, "Connected")
        rootWorkItem.Items.Add(Guid.NewGuid(), "SessionID")
        rootWorkItem.Services.Add(Of IAuthenticationService)(New ShellAuthenticationService(rootWorkItem, userID, password))
        Dim moduleInitializer As New ModuleInitializer(rootWorkItem)
        moduleInitializer.AddServices()
        moduleInitializer.Load()
        Return rootWorkItem
    End Function

    Sub Main(ByVal args() As String)
        Dim rootWorkItem As WorkItem = LoadModule(args.Length < 3 OrElse args(2) <> "local", args(0), args(1))
        Dim service As ILorreNia = rootWorkItem.Services.Get(Of ILorreNia)(True)
        Dim response = service.SignOn(args(0), args(1))
        Console.WriteLine("Result: " & response.Result)
        Console.WriteLine("SecurityToken: " & response.SecurityToken)
        For Each message As String In response.ServiceMessage
            Console.WriteLine("Message: " & message)
        Next
        Console.WriteLine("Signed off: " & service.SignOff(response.SecurityToken))
    End Sub

End Module

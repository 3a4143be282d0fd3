' Stand-in for the Composite UI Application Block's WorkItem, which no registry serves: only the
' members that the module and its shell call.
Imports System.Reflection

Namespace Microsoft.Practices.CompositeUI

    Public Class WorkItem

        Private ReadOnly _items As New ItemCollection()
        Private ReadOnly _services As ServiceCollection

        Public Sub New()
            _services = New ServiceCollection(Me)
        End Sub

        Public ReadOnly Property Items() As ItemCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        ''' <summary>
        ''' This stand-in makes no child work items, so every WorkItem is its own root.
        ''' </summary>
        Public ReadOnly Property RootWorkItem() As WorkItem
            Get
                Return Me
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The WorkItem's items, each under a string ID.
    ''' </summary>
    Public Class ItemCollection

        Private ReadOnly _byId As New Dictionary(Of String, Object)()

        ''' <summary>
        ''' Nothing when no item has the ID.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal id As String) As Object
            Get
                Dim value As Object = Nothing
                _byId.TryGetValue(id, value)
                Return value
            End Get
        End Property

        Public Function Contains(ByVal id As String) As Boolean
            Return _byId.ContainsKey(id)
        End Function

        Public Function [Get](Of T)(ByVal id As String) As T
            Return CType(Me(id), T)
        End Function

        ''' <summary>
        ''' Throws ArgumentException when the ID is already taken.
        ''' </summary>
        Public Sub Add(ByVal item As Object, ByVal id As String)
            _byId.Add(id, item)
        End Sub

        Public Sub Remove(ByVal id As String)
            _byId.Remove(id)
        End Sub

    End Class

    ''' <summary>
    ''' The WorkItem's services, each registered under a type.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _workItem As WorkItem
        Private ReadOnly _byType As New Dictionary(Of Type, Object)()

        Friend Sub New(ByVal workItem As WorkItem)
            _workItem = workItem
        End Sub

        ''' <summary>
        ''' Nothing when no service is registered under T, unless ensureExists is True: then it throws.
        ''' </summary>
        Public Function [Get](Of T)(ByVal ensureExists As Boolean) As T
            Dim service As Object = Nothing
            If Not _byType.TryGetValue(GetType(T), service) AndAlso ensureExists Then
                Throw New InvalidOperationException("No service is registered as " & GetType(T).FullName & ".")
            End If
            Return CType(service, T)
        End Function

        ''' <summary>
        ''' Creates a TService, sets each of its ServiceDependency properties that takes a WorkItem to
        ''' this collection's WorkItem, and registers it as TRegisterAs.
        ''' </summary>
        Public Function AddNew(Of TService As New, TRegisterAs)() As TService
            Dim service As New TService()
            For Each prop As PropertyInfo In GetType(TService).GetProperties()
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) AndAlso prop.PropertyType.IsAssignableFrom(GetType(WorkItem)) Then
                    prop.SetValue(service, _workItem, Nothing)
                End If
            Next
            _byType.Add(GetType(TRegisterAs), service)
            Return service
        End Function

    End Class

End Namespace

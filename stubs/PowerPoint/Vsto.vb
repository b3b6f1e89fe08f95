' Stand-in for the VSTO runtime (Microsoft.Office.Tools and Microsoft.VisualStudio.Tools.Applications.Runtime):
' the add-in base class, its factory and task pane collection, and the attribute that marks the
' add-in's entry class. Only what the add-in's generated plumbing calls.

Namespace Microsoft.Office.Tools

    ''' <summary>
    ''' Creates the add-in's host-side objects.
    ''' </summary>
    Public Interface Factory
        Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostItemProvider As IHostItemProvider, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection
    End Interface

    ''' <summary>
    ''' Hands out host items; only the type of a parameter here.
    ''' </summary>
    Public Interface IHostItemProvider
    End Interface

    ''' <summary>
    ''' The add-in's task panes (it has none).
    ''' </summary>
    Public Interface CustomTaskPaneCollection
        Inherits IDisposable
        Sub BeginInit()
        Sub EndInit()
    End Interface

    ''' <summary>
    ''' The data cache of a document-level customization; an add-in has none.
    ''' </summary>
    Public Interface ICachedDataProvider
        ReadOnly Property IsCacheInitialized As Boolean
        Sub FillCachedData(hostItem As Object)
        Sub StartCaching(hostItem As Object, memberName As String)
        Sub StopCaching(hostItem As Object, memberName As String)
        Function IsCached(hostItem As Object, memberName As String) As Boolean
        Function NeedsFill(hostItem As Object, memberName As String) As Boolean
    End Interface

    ''' <summary>
    ''' The sequence the runtime runs on the add-in when the host loads it, in this order:
    ''' Initialize, CreateRibbonExtensibilityObject, InitializeDataBindings, FinishInitialization;
    ''' OnShutdown when the host closes.
    ''' </summary>
    Public Interface IAddInEntryPoint
        Sub Initialize()
        Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        Sub InitializeDataBindings()
        Sub FinishInitialization()
        Sub OnShutdown()
    End Interface

    ''' <summary>
    ''' Base of the add-in's entry class. Raises Startup from OnStartup and Shutdown from OnShutdown.
    ''' </summary>
    Public MustInherit Class AddInBase
        Implements IAddInEntryPoint

        Private ReadOnly mServiceProvider As IServiceProvider

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Protected Sub New(factory As Factory, serviceProvider As IServiceProvider, primaryCookie As String, identifier As String)
            mServiceProvider = serviceProvider
        End Sub

        ''' <summary>
        ''' An add-in has no cached data, so this is always Nothing.
        ''' </summary>
        Protected ReadOnly Property DataHost As ICachedDataProvider
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The host object of the given type, as the host's service provider hands it out.
        ''' </summary>
        Protected Function GetHostItem(Of T)(primaryType As Type, primaryCookie As String) As T
            Return CType(mServiceProvider.GetService(primaryType), T)
        End Function

        Protected Overridable Sub Initialize()
        End Sub

        Protected Overridable Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
            Return Nothing
        End Function

        Protected Overridable Sub InitializeDataBindings()
        End Sub

        Protected Overridable Sub FinishInitialization()
        End Sub

        Protected Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit()
        End Sub

        Public Sub EndInit()
        End Sub

        Private Sub EntryInitialize() Implements IAddInEntryPoint.Initialize
            Initialize()
        End Sub

        Private Function EntryCreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility Implements IAddInEntryPoint.CreateRibbonExtensibilityObject
            Return CreateRibbonExtensibilityObject()
        End Function

        Private Sub EntryInitializeDataBindings() Implements IAddInEntryPoint.InitializeDataBindings
            InitializeDataBindings()
        End Sub

        Private Sub EntryFinishInitialization() Implements IAddInEntryPoint.FinishInitialization
            FinishInitialization()
        End Sub

        Private Sub EntryOnShutdown() Implements IAddInEntryPoint.OnShutdown
            OnShutdown()
        End Sub
    End Class

    ''' <summary>
    ''' The factory the host gives the add-in.
    ''' </summary>
    Friend NotInheritable Class AddInFactory
        Implements Factory

        Public Function CreateCustomTaskPaneCollection(serviceProvider As IServiceProvider, hostItemProvider As IHostItemProvider, primaryCookie As String, identifier As String, containerComponent As Object) As CustomTaskPaneCollection Implements Factory.CreateCustomTaskPaneCollection
            Return New TaskPaneCollection()
        End Function
    End Class

    ''' <summary>
    ''' An empty task pane collection.
    ''' </summary>
    Friend NotInheritable Class TaskPaneCollection
        Implements CustomTaskPaneCollection

        Public Sub BeginInit() Implements CustomTaskPaneCollection.BeginInit
        End Sub

        Public Sub EndInit() Implements CustomTaskPaneCollection.EndInit
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>
    ''' Marks the add-in's entry class; the host looks for it.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)>
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Public Sub New(order As Integer)
        End Sub
    End Class

End Namespace

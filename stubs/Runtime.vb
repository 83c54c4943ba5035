' Stand-in for the VSTO runtime's startup contract, which no registry serves: what the stand-in
' Excel (Excel.vb) and a document customization such as CodeGen's add-in say to each other.
Namespace Microsoft.VisualStudio.Tools.Applications.Runtime

    ''' <summary>
    ''' Marks a class of the customization that the host creates when the document opens; the
    ''' lowest index starts first.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public NotInheritable Class StartupObjectAttribute
        Inherits Attribute

        Private ReadOnly _index As Integer

        Public Sub New(ByVal index As Integer)
            _index = index
        End Sub

        Public ReadOnly Property Index() As Integer
            Get
                Return _index
            End Get
        End Property
    End Class

    ''' <summary>The steps that the host calls on every startup object, each on all of them in turn.</summary>
    Public Interface IStartup
        Sub Initialize()
        Sub InitializeDataBindings()
        Sub FinishInitialization()
    End Interface

    ''' <summary>The host's services, which the startup objects are constructed with.</summary>
    Public Interface IRuntimeServiceProvider
        Function GetService(ByVal serviceType As Type) As Object
    End Interface

    ''' <summary>Gives a host item or control the host's object that it stands for, by its cookie.</summary>
    Public Interface IHostItemProvider
        Function GetHostObject(ByVal primaryCookie As String) As Object
    End Interface

    ''' <summary>Data cached in the document; the stand-in keeps none and offers no such service.</summary>
    Public Interface ICachedDataProvider
        ReadOnly Property IsCacheInitialized() As Boolean
        Sub FillCachedData(ByVal hostItem As Object)
        Sub StartCaching(ByVal hostItem As Object, ByVal memberName As String)
        Sub StopCaching(ByVal hostItem As Object, ByVal memberName As String)
        Function IsCached(ByVal hostItem As Object, ByVal memberName As String) As Boolean
        Function NeedsFill(ByVal hostItem As Object, ByVal memberName As String) As Boolean
    End Interface

End Namespace

' Stand-in for the Excel host items of Visual Studio Tools for Office, which no registry serves:
' the workbook, its worksheets and named ranges, over the sheet that the stand-in Excel
' (Excel.vb) opened.
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Interop.Excel

Namespace Microsoft.Office.Tools.Excel

    ''' <summary>What a workbook and a worksheet share: the object the host gives them, and their events.</summary>
    Public MustInherit Class HostItem
        Implements System.ComponentModel.ISupportInitialize

        Protected ReadOnly HostObject As Object

        Public Event Startup As EventHandler
        Public Event Shutdown As EventHandler

        Protected Sub New(ByVal hostItemProvider As IHostItemProvider, ByVal runtimeServiceProvider As IRuntimeServiceProvider, ByVal primaryCookie As String, ByVal container As Object, ByVal identifier As String)
            HostObject = hostItemProvider.GetHostObject(primaryCookie)
        End Sub

        ''' <summary>Raises Startup, once the host has initialized every startup object.</summary>
        Public Sub OnStartup()
            RaiseEvent Startup(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Raises Shutdown, when the host closes the document.</summary>
        Public Overridable Sub OnShutdown()
            RaiseEvent Shutdown(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class Workbook
        Inherits HostItem

        Private ReadOnly _actionsPane As New UserControl()

        Public Sub New(ByVal hostItemProvider As IHostItemProvider, ByVal runtimeServiceProvider As IRuntimeServiceProvider, ByVal primaryCookie As String, ByVal container As Object, ByVal identifier As String)
            MyBase.New(hostItemProvider, runtimeServiceProvider, primaryCookie, container, identifier)
        End Sub

        ''' <summary>The pane beside the sheet that holds the customization's controls.</summary>
        Public ReadOnly Property ActionsPane() As UserControl
            Get
                Return _actionsPane
            End Get
        End Property
    End Class

    Public Class Worksheet
        Inherits HostItem

        Public Sub New(ByVal hostItemProvider As IHostItemProvider, ByVal runtimeServiceProvider As IRuntimeServiceProvider, ByVal primaryCookie As String, ByVal container As Object, ByVal identifier As String)
            MyBase.New(hostItemProvider, runtimeServiceProvider, primaryCookie, container, identifier)
        End Sub

        ''' <summary>The cell at the row and column, counted from 1.</summary>
        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
            Get
                Return CType(HostObject, Range).Offset(RowIndex - 1, ColumnIndex - 1)
            End Get
        End Property
    End Class

    ''' <summary>A named block of cells of a worksheet; For Each gives its cells.</summary>
    Public Class NamedRange
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize, IEnumerable

        Private ReadOnly _range As Range

        Public Sub New(ByVal hostItemProvider As IHostItemProvider, ByVal runtimeServiceProvider As IRuntimeServiceProvider, ByVal primaryCookie As String, ByVal container As Object, ByVal identifier As String)
            _range = CType(hostItemProvider.GetHostObject(primaryCookie), Range)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _range.GetEnumerator()
        End Function
    End Class

End Namespace

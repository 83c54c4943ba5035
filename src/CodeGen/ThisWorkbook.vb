Option Strict On
Option Explicit On

Namespace CodeGen
''' <summary>
''' The workbook of the table definition; when it starts, it puts ConfigAction on its actions pane.
''' </summary>
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0)> _
Public NotInheritable Class ThisWorkbook

    Inherits Microsoft.Office.Tools.Excel.Workbook
    Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup

    ''' <summary>
    ''' Takes the IHostItemProvider from the runtime's services and hands it to the base, which
    ''' looks up the host object by the cookie "ThisWorkbook".
    ''' </summary>
    Public Sub New(ByVal RuntimeCallback As Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IRuntimeServiceProvider)
        MyBase.New(CType(RuntimeCallback.GetService(GetType(Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider)), Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IHostItemProvider), RuntimeCallback, "ThisWorkbook", Nothing, "ThisWorkbook")
    End Sub

    ''' <summary>
    ''' The host calls Initialize on every startup object before any of them gets
    ''' InitializeDataBindings or FinishInitialization, so Globals.ThisWorkbook is set before any
    ''' Startup handler runs.
    ''' </summary>
    Public Sub Initialize() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.Initialize
        Globals.ThisWorkbook = Me
    End Sub

    ''' <summary>
    ''' Nothing is bound to data, so this step is empty.
    ''' </summary>
    Public Sub InitializeDataBindings() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.InitializeDataBindings
    End Sub

    Public Sub FinishInitialization() Implements Global.Microsoft.VisualStudio.Tools.Applications.Runtime.IStartup.FinishInitialization
        ' Raises Startup, which ThisWorkbook_Startup handles. It comes in the host's last pass,
        ' after all items are initialized.
        Me.OnStartup()
    End Sub

    'アクションペインに ConfigAction を表示
    Private Sub ThisWorkbook_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup
        ' The host docks this pane to fill its window, so ConfigAction is all the window shows.
        Me.ActionsPane.Controls.Add(New ConfigAction())
    End Sub

End Class
End Namespace

' Stand-in for the Excel program, which is not to be had here. It opens a sheet from a
' tab-separated text file (a line a row, a tab between cells), loads a document customization
' the way the VSTO runtime does, and shows the workbook's actions pane in a window:
'     Excel.exe <customization.dll> <sheet file> <NamedRange1's address, such as A6:A20>
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.VisualStudio.Tools.Applications.Runtime
Imports Microsoft.Office.Tools.Excel
Imports Microsoft.Office.Interop.Excel

Public Class ExcelHost
    Implements IRuntimeServiceProvider, IHostItemProvider

    Private ReadOnly _sheet As New List(Of String())
    Private ReadOnly _namedRange As Range
    Private ReadOnly _items As New List(Of Object)

    <STAThread()> _
    Public Shared Sub Main(ByVal args As String())
        Application.Run(New ExcelHost(args(1), args(2)).Open(Assembly.LoadFrom(args(0))))
    End Sub

    Public Sub New(ByVal sheetFile As String, ByVal namedRangeAddress As String)
        For Each line As String In File.ReadAllLines(sheetFile)
            _sheet.Add(line.Split(ControlChars.Tab))
        Next
        Dim first As Integer() = CellOf(namedRangeAddress.Split(":"c)(0))
        Dim last As Integer() = CellOf(namedRangeAddress.Split(":"c).Last())
        _namedRange = New Range(_sheet, first(0), first(1), last(0) - first(0) + 1, last(1) - first(1) + 1)
    End Sub

    ''' <summary>Row and column, counted from 1, of an address such as C4.</summary>
    Private Shared Function CellOf(ByVal address As String) As Integer()
        Dim m As Match = Regex.Match(address.Trim().ToUpperInvariant(), "^([A-Z]+)([0-9]+)$")
        Dim column As Integer = 0
        For Each letter As Char In m.Groups(1).Value
            column = column * 26 + Asc(letter) - Asc("A"c) + 1
        Next
        Return New Integer() {CInt(m.Groups(2).Value), column}
    End Function

    ''' <summary>
    ''' Creates the customization's classes marked with StartupObjectAttribute, in its order, with
    ''' this host as their runtime services; calls Initialize on all of them, then
    ''' InitializeDataBindings, then FinishInitialization; and returns the window that shows the
    ''' workbook's actions pane, which shuts the host items down when it closes.
    ''' </summary>
    Public Function Open(ByVal customization As Assembly) As Form
        Dim startupTypes = From t In customization.GetTypes()
                           Let a = t.GetCustomAttribute(Of StartupObjectAttribute)()
                           Where a IsNot Nothing
                           Order By a.Index
                           Select t
        For Each t As Type In startupTypes
            _items.Add(Activator.CreateInstance(t, New Object() {Me}))
        Next
        For Each item As IStartup In _items
            item.Initialize()
        Next
        For Each item As IStartup In _items
            item.InitializeDataBindings()
        Next
        For Each item As IStartup In _items
            item.FinishInitialization()
        Next

        Dim window As New Form()
        window.Text = "Excel - " & customization.GetName().Name
        For Each book As Workbook In _items.OfType(Of Workbook)()
            book.ActionsPane.Dock = DockStyle.Fill
            window.Controls.Add(book.ActionsPane)
        Next
        AddHandler window.FormClosed, Sub()
                                          For Each item As HostItem In _items.OfType(Of HostItem)()
                                              item.OnShutdown()
                                          Next
                                      End Sub
        Return window
    End Function

    ''' <summary>Offers the host items this host; no cached data is kept, so that service is Nothing.</summary>
    Public Function GetService(ByVal serviceType As Type) As Object Implements IRuntimeServiceProvider.GetService
        If serviceType Is GetType(IHostItemProvider) Then Return Me
        Return Nothing
    End Function

    ''' <summary>Sheet1 stands for the sheet from its cell A1, NamedRange1 for the block given at the start.</summary>
    Public Function GetHostObject(ByVal primaryCookie As String) As Object Implements IHostItemProvider.GetHostObject
        Select Case primaryCookie
            Case "Sheet1"
                Return New Range(_sheet, 1, 1, 1, 1)
            Case "NamedRange1"
                Return _namedRange
        End Select
        Return Nothing
    End Function
End Class

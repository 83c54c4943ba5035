Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' The add-in as the stand-in Excel joins it: the workbook opens on a sheet file, once for the
''' whole run, since a workbook's host items start once.
''' </summary>
Public Class AddInTests

    ''' <summary>
    ''' A shared initializer opens the workbook once, and every fact reads the same pane.
    ''' </summary>
    Private Shared ReadOnly Pane As Form = OpenWorkbook()

    Private Shared Function OpenWorkbook() As Form
        Dim sheet As String = Path.GetTempFileName()
        ' Rows 1 to 3 are empty and row 4 holds the table name in column C. Row 5 holds headers.
        ' In rows 6 to 8, row 7 has no name in column A.
        File.WriteAllLines(sheet, {"", "", "", "テーブル名" & vbTab & vbTab & "M_USER", "項目名" & vbTab & "データ型" & vbTab & "桁数",
                                   "USER_ID" & vbTab & "CHAR" & vbTab & "8", vbTab & "INT" & vbTab & "4", "MAIL" & vbTab & "VARCHAR" & vbTab & "100"})
        ' A6:A10 also takes rows 9 and 10, which lie past the file's last line, so their Value is
        ' Nothing, like row 7's empty name.
        Dim window As Form = New ExcelHost(sheet, "A6:A10").Open(GetType(Global.CodeGen.ConfigAction).Assembly)
        window.Show()
        ' Handles the messages queued by showing the window, so the pane's controls are loaded and
        ' filled before a fact reads them.
        Application.DoEvents()
        Return window
    End Function

    Private Shared Function Find(ByVal name As String) As Control
        ' Searches nested controls. Single throws unless exactly one control has the name.
        Return Pane.Controls.Find(name, True).Single()
    End Function

    ''' <summary>Clicks the button and returns the text of each message box that it shows, confirming them.</summary>
    Private Shared Function MessagesOf(ByVal button As Button) As List(Of String)
        Dim messages As New List(Of String)
        Dim answered As New HashSet(Of Form)
        ' The Tick handler runs on this thread while the message box's modal loop pumps messages,
        ' so it fires even though PerformClick has not returned.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible).ToList()
                                           ' Close is only posted, so the box can still be visible
                                           ' on the next tick. The set keeps it from being read
                                           ' twice.
                                           If answered.Add(box) Then
                                               messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                               box.BeginInvoke(New Action(AddressOf box.Close))
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            button.PerformClick()
        End Using
        Return messages
    End Function

    <Fact>
    Public Sub Generate_ShowsTheCreateTableOfTheSheet_SkippingRowsWithoutAName()
        ' Built from the pane's current date and user text, so the expected text does not depend
        ' on when or by whom the test runs. Row 7 and the empty rows 9 and 10 are left out.
        Dim expected As String = "--------------------" & vbCrLf &
                                 "--" & Find("dtpDate").Text & vbCrLf &
                                 "--" & Find("txtUser").Text & vbCrLf &
                                 "--------------------" & vbCrLf & vbCrLf &
                                 "CREATE TABLE M_USER (" & vbCrLf &
                                 "USER_ID" & vbTab & vbTab & "CHAR(8)," & vbCrLf &
                                 "MAIL" & vbTab & vbTab & "VARCHAR(100))" & vbCrLf
        Assert.Equal({expected}, MessagesOf(CType(Find("btnGen"), Button)))
    End Sub

    <Fact>
    Public Sub Load_FillsTheUserWithTheWindowsUser()
        ' The user is written as domain, backslash, user name.
        Assert.Equal(Environment.UserDomainName & "\" & Environment.UserName, Find("txtUser").Text)
    End Sub

End Class

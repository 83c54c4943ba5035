' Builds a CREATE TABLE script from the table-definition sheet and shows it in a message box.
' Loading fills the user box with the Windows user name. Clicking generate turns each filled row
' of the named range into a column line, then puts a header with the chosen date and user above
' it.
Imports Microsoft.Office.Interop

Namespace CodeGen
Public Class ConfigAction

    Private Sub ConfigAction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'ユーザ名の初期入力
        My.User.InitializeWithWindowsUser()
        txtUser.Text = My.User.Name

    End Sub

    Private Sub btnGen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGen.Click
        Dim InsSQL As String

        '入力されたデータ項目の取り出し
        'A列：項目名
        Dim List1 As New List(Of String)
        For Each rng As Excel.Range In Globals.TblDef.NamedRange1
            If rng.Value <> "" Then
                'INSERT (項目名　データ型（桁数）,)
                InsSQL = rng.Value & vbTab
                InsSQL &= vbTab & rng.Offset(0, 1).Value
                InsSQL &= "(" & rng.Offset(0, 2).Value & "),"
                List1.Add(InsSQL)
            End If
        Next

        '"--------------------"
        '"--日付"
        '"--ユーザ"
        '"--------------------"
        'CREATE TABLE テーブル名 (項目文)
        Dim CreateSQL As String

        CreateSQL = "--------------------" & vbCrLf
        CreateSQL &= "--" & dtpDate.Text & vbCrLf
        CreateSQL &= "--" & txtUser.Text & vbCrLf
        CreateSQL &= "--------------------" & vbCrLf
        CreateSQL &= vbCrLf & "CREATE TABLE "

        ' Row 4, column 3 is cell C4, which holds the table name.
        Dim tmp As Excel.Range = Globals.TblDef.Cells(4, 3)
        CreateSQL &= tmp.Value & " ("

        'INSERT文の連結
        For Each ins As String In List1
            CreateSQL &= vbCrLf & ins
        Next

        '表示
        MessageBox.Show(System.Text.RegularExpressions.Regex.Replace(CreateSQL, ",$", ")" & vbCrLf), "VSTOでCREATE文を生成")

    End Sub
End Class
End Namespace

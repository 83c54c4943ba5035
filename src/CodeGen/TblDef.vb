' Startup and shutdown handlers for the sheet the form reads from; both are empty, so neither
' event does anything.
Option Strict On
Option Explicit On 

Namespace CodeGen
Partial Public Class TblDef

    Private Sub Sheet1_Startup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Startup

    End Sub

    Private Sub Sheet1_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown

    End Sub

End Class
End Namespace

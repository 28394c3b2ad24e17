''' <summary>
''' Splash form whose Load handler ends early when an application title is set.
''' </summary>
Public NotInheritable Class frmSplashScreen

    Private Sub frmSplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If My.Application.Info.Title <> "" Then Exit Sub

    End Sub


End Class

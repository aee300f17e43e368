Imports Elvetix.Core.Win.UI

Namespace Window
    ''' <summary>
    ''' A wrong password on the command-line or dialog login (LoginHelper.TryLogin) is refused with the
    ''' program's message for bad credentials, not the general "error logging in" dialog.
    ''' </summary>
    <Collection("Client")>
    Public Class WrongPasswordTests

        <Fact>
        Public Sub TryLogin_RefusesAWrongPasswordWithTheBadCredentialsMessage()
            Using session As New UI.StandinSession()
                session.Props.Password = "wrong"
                Dim captions As New List(Of String)
                ' The message box is modal: a timer of this thread closes it and notes its caption.
                Using closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick,
                        Sub()
                            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                captions.Add(f.Text)
                                f.Close()
                            Next
                        End Sub
                    closer.Start()

                    Assert.False(LoginHelper.TryLogin(Nothing, session.Props, False))
                End Using
                Assert.Equal({"Authentication Error"}, captions)
            End Using
        End Sub
    End Class
End Namespace

''' <summary>
''' Runs the program twice with the agreement not yet accepted. Accepting must show Form1, set
''' EULAdisplayed and write True to MLUv1.xml. Declining must dispose the agreement form and leave
''' Form1 hidden.
''' </summary>
Public Class AgreementTests
    <Fact>
    Sub AcceptOpensTheTreeAndDeclineEndsTheProgram()
        ' False writes EULAaccepted as False, so the agreement controls stay visible.
        Dim form = StartProgram(Nothing, Nothing, False)
        Dim agreement As Form2 = My.MyProject.Forms.Form2
        Try
            Assert.True(agreement.Visible And Not form.Visible)
            agreement.eulaAcceptButton.PerformClick()
            Assert.True(agreement.EULAdisplayed And form.Visible)
            Assert.Contains("True", File.ReadAllText(Path.Combine(Application.StartupPath, "MLUv1.xml")))
        Finally
            EndProgram()
        End Try
        form = StartProgram(Nothing, Nothing, False)
        agreement = My.MyProject.Forms.Form2
        Try
            agreement.eulaDeclineButton.PerformClick()
            Assert.True(agreement.IsDisposed And Not form.Visible)
        Finally
            EndProgram()
        End Try
    End Sub
End Class

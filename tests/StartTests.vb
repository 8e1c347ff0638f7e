''' <summary>
''' Starts with a registry list holding a missing file and a port@host. It then checks the
''' full-version title, the registry node's children in list order with the missing file in red, and
''' that closing Form1 also disposes the splash form.
''' </summary>
Public Class StartTests
    <Fact>
    Sub StartShowsFullVersionAndRegistryList()
        Dim form = StartProgram("/tmp/SyveDorMissing.lic;1717@srv", Nothing)
        Dim splash As Form2 = My.MyProject.Forms.Form2
        Try
            'My.Application.Info names the test runner's version here
            Assert.Matches("^License Utility  \(v[0-9.]+ - Full version\)$", form.Text)
            Dim regNode = form.TreeView1.Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "MGLS_LICENSE_FILE - Registry Entry")
            Assert.Equal({"/tmp/SyveDorMissing.lic", "1717@srv"}, NodeTexts(regNode.Nodes))
            Assert.Equal(Color.Red, regNode.Nodes(0).ForeColor)
            form.Close()
            Assert.True(splash.IsDisposed)
        Finally
            EndProgram()
        End Try
    End Sub
End Class

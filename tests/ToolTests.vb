''' <summary>
''' Drives the main form's diagnostic and report menu commands against temporary license files and
''' checks what they show or write. Each test starts the program with the two values passed to
''' StartProgram, then clicks tree nodes and menu items. It then inspects Messages, files in the
''' temp folder, or the text returned by WatchNotepad. Every Finally block calls EndProgram, so each
''' test begins with a fresh program. TwoFeatures supplies one feature with a future expiry and one
''' whose date has passed, which several tests use to tell valid output from expired output.
''' </summary>
Public Class ToolTests
    ''' <summary>
    ''' featA expires 31-dec-2030 with 5 licenses and featB expired 1-jan-2020 with 2. The issued
    ''' counts and the expiry outcome are what the status and lmdiag assertions look for. Lines end
    ''' in LF only.
    ''' </summary>
    Private Const TwoFeatures As String = "FEATURE featA mgcld 1.0 31-dec-2030 5 SIGN=1" & vbLf & "FEATURE featB mgcld 2.0 1-jan-2020 2 SIGN=2" & vbLf

    ''' <summary>
    ''' Writes the text to a new temp file and returns its path. Nothing here deletes these files,
    ''' so each call leaves one behind.
    ''' </summary>
    Private Function LicenseFile(ByVal text As String) As String
        LicenseFile = Path.GetTempFileName()
        File.WriteAllText(LicenseFile, text)
    End Function

    <Fact>
    Sub StatusInquiryCountsTheFeaturesAndConnectsToAServer()
        ' Port 0 lets the OS pick a free port, so connecting to the port@host entry succeeds and
        ' the status inquiry reports a connected server. The listener is stopped in Finally.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim server As String = CType(listener.LocalEndpoint, IPEndPoint).Port & "@localhost"
        ' The list holds the license file first and the port@host entry second, so child node 0 is
        ' the file and child node 1 is the server.
        Dim form = StartProgram(LicenseFile(TwoFeatures) & ";" & server, Nothing)
        Try
            ' The clicks run in this order: all licenses on the file, licenses in use on the file,
            ' then all licenses on the server. Messages indexes 0 to 2 follow that order.
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0))
            form.AllLicensesToolStripMenuItem.PerformClick()
            form.LicensesInUseToolStripMenuItem.PerformClick()
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(1))
            form.AllLicensesToolStripMenuItem.PerformClick()
            ' Message 0 comes from the file's all-licenses view and must list both features with
            ' the issued counts from TwoFeatures.
            Assert.Contains("Users of featA:  (Total of 5 licenses issued", Messages(0))
            Assert.Contains("Users of featB:  (Total of 2 licenses issued", Messages(0))
            ' Message 1 is the in-use view, where featB has no users. Message 2 comes from the
            ' server node that reached the listener.
            Assert.Contains("no users of featB", Messages(1))
            Assert.Contains("Connected to license server system at " & server, Messages(2))
        Finally
            listener.Stop()
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub LmdiagTellsTheExpiredFeatureFromTheValidOne()
        Dim form = StartProgram(LicenseFile(TwoFeatures), Nothing)
        Try
            ClickNode(form, form.TreeView1.Nodes(0).Nodes(0))
            form.FlexNetLmdiagToolStripMenuItem.PerformClick()
            ' The regex requires featA's line to be followed by the checkout text and then featB's
            ' line by the expired text, so the output keeps the file's feature order. Single also
            ' requires exactly one message.
            Assert.Matches("featA.*\n *This license can be checked out\.\n.*featB.*\n *This license has expired\.", Messages.Single())
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub FlexNetNodeViewsAndDiagnosesTheDefaultLicenseFile()
        'Under Mono c:\flexlm\license.dat is a file of that name in the program's folder, which
        'only a process outside Mono's path mapping can write
        Dim copyStart As New ProcessStartInfo("cp", """" & LicenseFile(TwoFeatures) & """ ""c:\flexlm\license.dat""")
        ' With UseShellExecute off, cp runs with the program folder as its working directory,
        ' which is where the default path resolves as described above.
        copyStart.UseShellExecute = False
        copyStart.WorkingDirectory = Application.StartupPath
        Process.Start(copyStart).WaitForExit()
        ' With both values Nothing, the tree shows only the default license file node, as the next
        ' assertion checks.
        Dim form = StartProgram(Nothing, Nothing)
        Try
            Assert.Equal({"c:\flexlm\license.dat (DOES exist)"}, NodeTexts(form.TreeView1.Nodes))
            ' WatchNotepad is called before the click, and its result is called afterwards to get
            ' the text the view command opened, which must equal the copied file.
            Dim notepadFile = WatchNotepad()
            form.mnuViewFileFlexlm.PerformClick()
            Assert.Equal(TwoFeatures, notepadFile())
            form.DiagnoselmdiagToolStripMenuItem.PerformClick()
            Assert.Contains("This license has expired.", Messages.Single())
        Finally
            EndProgram()
            ' The same start info is reused with rm, so the copy is removed from the program
            ' folder even when an assertion failed.
            copyStart.FileName = "rm"
            copyStart.Arguments = """c:\flexlm\license.dat"""
            Process.Start(copyStart).WaitForExit()
        End Try
    End Sub

    <Fact>
    Sub GetHostidsShowsThisMachinesId()
        Dim form = StartProgram(Nothing, Nothing)
        Try
            form.GetHostidsToolStripMenuItem.PerformClick()
            ' The message must contain the host ID as twelve lowercase hex digits inside quotes.
            Assert.Matches("host ID of this machine is ""[0-9a-f]{12}""", Messages.Single())
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub AdminTestSaysWhetherTheUserIsAnAdministrator()
        Dim form = StartProgram(Nothing, Nothing)
        Try
            form.TestAdminToolStripMenuItem1.PerformClick()
            ' The first click runs under the current principal, which this test expects to be an
            ' administrator. Swapping in a guest principal with no roles makes the second click
            ' report no admin permissions.
            Threading.Thread.CurrentPrincipal = New GenericPrincipal(New GenericIdentity("guest"), {})
            form.TestAdminToolStripMenuItem1.PerformClick()
            Assert.Equal({"You have Administrator permissions.", "You do not have Administrator permissions."}, Messages)
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub ReportsMarkEachEntryAndTheRuntimeReportAddsItsStatus()
        Dim licFile As String = LicenseFile(TwoFeatures)
        ' Both report commands write to this fixed name in the temp folder, so the runtime report
        ' overwrites the standard one.
        Dim reportFile As String = Path.GetTempPath() & "LicenseUtilityReport.txt"
        ' One existing file, one missing path and one port@host entry cover each kind of label the
        ' report gives an entry.
        Dim form = StartProgram(licFile & ";/tmp/missing.lic;1717@localhost", Nothing)
        Try
            form.StandardToolStripMenuItem.PerformClick()
            Dim report As String = File.ReadAllText(reportFile)
            ' CRs are removed before comparing because the expected text uses LF only. Each entry
            ' sits on its own line, indented four spaces and followed by its label.
            Assert.Contains("MGLS_LICENSE_FILE - Registry Entry:" & vbLf & "    " & licFile & " (exists)" & vbLf & "    /tmp/missing.lic (missing)" & vbLf & "    1717@localhost (port@host)", report.Replace(vbCr, ""))
            Assert.Contains("LM_LICENSE_FILE - Registry Entry:" & vbLf & "    (not set)", report.Replace(vbCr, ""))
            Assert.Contains("host ID of this machine", report)
            ' The standard report leaves out feature usage; only the runtime report adds the Users
            ' lines.
            Assert.DoesNotContain("Users of featA", report)
            form.RuntimeToolStripMenuItem.PerformClick()
            Assert.Contains("Users of featA", File.ReadAllText(reportFile))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub SystemInformationFileDescribesThisMachine()
        Dim sysInfoFile As String = Path.GetTempPath() & "SystemInformation.txt"
        ' Deleting the file first ensures that the text read back was written by this click.
        File.Delete(sysInfoFile)
        Dim form = StartProgram(Nothing, Nothing)
        Try
            form.CreateSystemInformationFileToolStripMenuItem.PerformClick()
            Assert.Contains("Computer name: " & Environment.MachineName, File.ReadAllText(sysInfoFile))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub SeparateByHostIdWritesAFileForEachHostId()
        ' featB's INCREMENT line continues onto the next line after a backslash, so its HOSTID
        ' sits on the continuation line. featC has no HOSTID.
        Dim licFile As String = LicenseFile("SERVER srv 0123456789ab 1717" & vbLf & "FEATURE featA mgcld 1.0 31-dec-2030 5 HOSTID=aaa SIGN=1" & vbLf & _
            "INCREMENT featB mgcld 2.0 31-dec-2030 2 \" & vbLf & "    HOSTID=bbb SIGN=2" & vbLf & "FEATURE featC mgcld 1.0 permanent uncounted SIGN=3" & vbLf)
        Dim form = StartProgram(Nothing, Nothing)
        Try
            Dim licBase As String = Path.ChangeExtension(licFile, Nothing)
            ' Each output file is named from the license path without its extension, plus an
            ' underscore, the host ID and .tmp. The returned message lists the aaa file and then
            ' the bbb file.
            Assert.Equal("Files written:" & vbCrLf & licBase & "_aaa.tmp" & vbCrLf & licBase & "_bbb.tmp", form.separateLicenseFileByHostID(licFile))
            Dim aaaText As String = File.ReadAllText(licBase & "_aaa.tmp")
            Dim bbbText As String = File.ReadAllText(licBase & "_bbb.tmp")
            ' SERVER and the featC line, which has no HOSTID, appear in both files. Each feature
            ' that has a HOSTID appears only in its own host's file.
            Assert.True(aaaText.Contains("SERVER") And aaaText.Contains("featA") And aaaText.Contains("featC") And Not aaaText.Contains("featB"))
            Assert.True(bbbText.Contains("SERVER") And bbbText.Contains("HOSTID=bbb") And bbbText.Contains("featC") And Not bbbText.Contains("featA"))
            ' A file with no HOSTID= returns a message that starts with this text.
            Assert.StartsWith("No HOSTID= found", form.separateLicenseFileByHostID(LicenseFile(TwoFeatures)))
        Finally
            EndProgram()
        End Try
    End Sub
End Class

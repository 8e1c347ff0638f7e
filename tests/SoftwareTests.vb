''' <summary>
''' Drives Form1's tool items, Update File, license install and web items through the helper, which
''' closes each message box and records its text in Messages. The assertions read those texts to
''' tell which branch each handler took.
''' </summary>
Public Class SoftwareTests
    <Fact>
    Sub ToolItemsStartTheProgramsOfTheFilesFolder()
        Dim form = StartProgram(Nothing, Nothing)
        Try
            For Each toolItem In {form.RunLmtoolsToolStripMenuItem, form.RunPclsokToolStripMenuItem, form.PADSLicenseWizardToolStripMenuItem, form.InstallLicensingSoftwareToolStripMenuItem, _
                    form.RemoveLicensingSoftwareToolStripMenuItem, form.UpgradeLicenseManagerToolStripMenuItem, form.TestInstallHardwareKeyDriversToolStripMenuItem}
                toolItem.PerformClick()
            Next
            ' No recorded message means each Process.Start call returned without raising, since no
            ' can't-find box appeared.
            Assert.Empty(Messages)
            ' Pointing MLUv1Dir at the temp folder, which is expected to lack Files\lmtools.exe,
            ' sends the click into the can't-find branch.
            form.MLUv1Dir = Path.GetTempPath()
            form.RunLmtoolsToolStripMenuItem.PerformClick()
            ' The expected text is built by the same concatenation as runFilesProgram, whatever
            ' separator the temp path ends with.
            Assert.Equal("Can't find " & Path.GetTempPath() & "\Files\lmtools.exe", Messages.Single())
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub UpdateFileCopiesIntoThePickedFolder()
        Dim form = StartProgram(Nothing, Nothing)
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "SyveDorUpdate")).FullName
        Try
            form.copyFileToFolder(form.MLUv1Dir & "\Files\MGLS\older\mgls.dll", folder)
            Assert.Contains("older FlexNet version", File.ReadAllText(Path.Combine(folder, "mgls.dll")))
            Assert.Equal("Copied to " & folder & "\mgls.dll", Messages.Single())
            ' A destination subfolder that does not exist makes File.Copy throw, which gives the
            ' second recorded message.
            form.copyFileToFolder(form.MLUv1Dir & "\Files\mgc.pkginfo", folder & "/missing")
            Assert.Equal("Can't copy " & form.MLUv1Dir & "\Files\mgc.pkginfo to " & folder & "/missing", Messages(1))
        Finally
            Directory.Delete(folder, True)
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub InstallLicensePutsTheEntryFirstInTheSystemVariableAndSaves()
        Dim form = StartProgram("/tmp/a.lic", Nothing)
        Try
            form.installLicense("/tmp/e.lic")
            'the file dialog cancelled, a port@host typed instead
            InputAnswer = "27003@lm"
            form.installLicenseButton.PerformClick()
            ' Newest first: the typed port@host precedes the file installed just before it.
            Assert.Equal({"27003@lm", "/tmp/e.lic"}, form.formLicArray(0))
            Assert.Equal("MGLS_LICENSE_FILE - System Variable", form.TreeView1.Nodes(0).Text)
            ' The registry entry still holds the value set at start, so installing changes only
            ' the system variable list.
            Assert.Equal("/tmp/a.lic", Microsoft.Win32.Registry.GetValue(MglsKey, "MGLS_LICENSE_FILE", Nothing))
        Finally
            EndProgram()
        End Try
    End Sub

    <Fact>
    Sub WebItemsNameTheirAddressAndAboutTheVersion()
        Dim form = StartProgram(Nothing, Nothing)
        Try
            form.downloadLicenseButton.PerformClick()
            form.HelpToolStripMenuItem1.PerformClick()
            form.SupportNetToolStripMenuItem.PerformClick()
            form.FtpmentorcomToolStripMenuItem.PerformClick()
            form.AboutToolStripMenuItem.PerformClick()
            ' Each address is expected to fail to open here, so the messages arrive in click
            ' order, with the About text last.
            Assert.Equal({"Can't open https://supportnet.vendor.example/licensing/download", "Can't open https://supportnet.vendor.example/docs/license-utility", _
                "Can't open https://supportnet.vendor.example/", "Can't open ftp://ftp.vendor.example/", form.Text}, Messages)
        Finally
            EndProgram()
        End Try
    End Sub
End Class

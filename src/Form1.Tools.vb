Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs lmutil (lmutilLoc) with the given arguments and returns what it printed.
    ''' </summary>
    Public Function runLmutil(ByVal lmutilArgs As String) As String
        ' The child is started directly with no window, and its standard output is piped back so
        ' the text can go into a message box or a report.
        Dim lmutilProcess As New Process
        lmutilProcess.StartInfo.FileName = lmutilLoc
        lmutilProcess.StartInfo.Arguments = lmutilArgs
        lmutilProcess.StartInfo.UseShellExecute = False
        lmutilProcess.StartInfo.RedirectStandardOutput = True
        lmutilProcess.StartInfo.CreateNoWindow = True
        Try
            ' Standard output is read to its end before WaitForExit, so a child that writes more
            ' than the pipe buffer holds is not left blocked waiting for a reader. Standard error
            ' is not redirected, so it does not reach the returned text.
            lmutilProcess.Start()
            runLmutil = lmutilProcess.StandardOutput.ReadToEnd()
            lmutilProcess.WaitForExit()
        Catch ex As Exception
            ' Any exception from starting or reading, such as no program at lmutilLoc, becomes
            ' this message, so callers receive text to display instead of an exception.
            runLmutil = "Can't run " & lmutilLoc
        End Try
    End Function

    Private Sub AllLicensesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllLicensesToolStripMenuItem.Click
        ' The active node's text is passed to -c inside double quotes, so a path containing spaces
        ' stays one argument.
        MsgBox(runLmutil("lmstat -a -c """ & activeNodeText & """"), MsgBoxStyle.OkOnly, "All licenses")
    End Sub

    Private Sub LicensesInUseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicensesInUseToolStripMenuItem.Click
        ' Differs from the all-licenses item only in passing -f instead of -a to lmstat, for the
        ' same quoted node text.
        MsgBox(runLmutil("lmstat -f -c """ & activeNodeText & """"), MsgBoxStyle.OkOnly, "Licenses in use")
    End Sub

    Private Sub FlexNetLmdiagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlexNetLmdiagToolStripMenuItem.Click
        MsgBox(runLmutil("lmdiag -n -c """ & activeNodeText & """"), MsgBoxStyle.OkOnly, "Diagnose (lmdiag)")
    End Sub

    Private Sub DiagnoselmdiagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnoselmdiagToolStripMenuItem.Click
        ' This diagnosis ignores the tree selection and checks only the fixed license.dat path
        ' written into the argument.
        MsgBox(runLmutil("lmdiag -n -c ""c:\flexlm\license.dat"""), MsgBoxStyle.OkOnly, "Diagnose (lmdiag)")
    End Sub

    Private Sub GetHostidsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetHostidsToolStripMenuItem.Click
        MsgBox(runLmutil("lmhostid"), MsgBoxStyle.OkOnly, "Get Hostids")
    End Sub

    Private Sub TestAdminToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestAdminToolStripMenuItem1.Click
        If determineIfAdmin() Then
            MsgBox("You have Administrator permissions.", MsgBoxStyle.OkOnly, "Admin Test")
        Else
            MsgBox("You do not have Administrator permissions.", MsgBoxStyle.OkOnly, "Admin Test")
        End If
    End Sub

    ''' <summary>
    ''' Two menu items share this handler, and both build the standard report without the per-entry
    ''' lmstat runs.
    ''' </summary>
    Private Sub StandardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardToolStripMenuItem.Click, DiagnosticReportToolStripMenuItem.Click
        openInNotepad(createDiagnosticReport(False))
    End Sub

    Private Sub RuntimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RuntimeToolStripMenuItem.Click
        ' Passing True makes createDiagnosticReport run lmstat once for each license entry, so
        ' this can take as long as all those queries together.
        openInNotepad(createDiagnosticReport(True))
    End Sub

    ''' <summary>
    ''' Writes the diagnostic report to the temp folder and returns its location. The run-time
    ''' report adds lmstat -a for each entry.
    ''' </summary>
    Public Function createDiagnosticReport(ByVal runtime As Boolean) As String
        ' Any entry containing an @ is reported as port@host and is never tested as a file,
        ' because the regex is checked before File.Exists.
        Dim verifyIfHost As New Regex("@")
        Dim report As New System.Text.StringBuilder
        report.AppendLine("License Utility diagnostic report")
        report.AppendLine("Date: " & Now)
        report.AppendLine("Computer: " & Environment.MachineName)
        report.AppendLine("User: " & Environment.UserName)
        report.AppendLine("Administrator: " & determineIfAdmin())
        report.AppendLine("Version: " & Me.Text)
        ' envLicNamesLong and formLicArray are read as parallel arrays: index n names a license
        ' variable and holds its list of entries.
        For n As Integer = 0 To UBound(envLicNamesLong)
            report.AppendLine()
            report.AppendLine(envLicNamesLong(n) & ":")
            ' VB string equality treats Nothing and the empty string alike, so a list whose first
            ' entry is empty is also reported as not set, and its remaining entries are skipped.
            If formLicArray(n)(0) = Nothing Then
                report.AppendLine("    (not set)")
                Continue For
            End If
            For Each licEntry As String In formLicArray(n)
                If verifyIfHost.IsMatch(licEntry) Then
                    report.AppendLine("    " & licEntry & " (port@host)")
                ElseIf File.Exists(licEntry) Then
                    report.AppendLine("    " & licEntry & " (exists)")
                Else
                    report.AppendLine("    " & licEntry & " (missing)")
                End If
                ' With runtime set, the lmstat output (or runLmutil's failure text) follows each
                ' entry, including file entries marked missing.
                If runtime Then report.AppendLine(runLmutil("lmstat -a -c """ & licEntry & """"))
            Next
        Next
        report.AppendLine()
        report.AppendLine("c:\flexlm\license.dat exists: " & File.Exists("c:\flexlm\license.dat"))
        report.AppendLine()
        report.AppendLine("lmhostid:")
        report.AppendLine(runLmutil("lmhostid"))
        ' GetTempPath ends with a separator, so plain concatenation gives a valid path. Because
        ' the name is fixed, each report overwrites the previous one.
        Dim reportFile As String = Path.GetTempPath() & "LicenseUtilityReport.txt"
        File.WriteAllText(reportFile, report.ToString())
        Return reportFile
    End Function

    Private Sub openInNotepad(ByVal fileToOpen As String)
        Try
            ' The path is quoted so notepad receives a path with spaces as one argument; a failed
            ' start for any reason shows the PATH message.
            System.Diagnostics.Process.Start("notepad.exe", """" & fileToOpen & """")
        Catch ex As Exception
            MsgBox("Can't find notepad.exe in the PATH!", MsgBoxStyle.OkOnly, "Notepad")
        End Try
    End Sub

    Private Sub CreateSystemInformationFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateSystemInformationFileToolStripMenuItem.Click
        Dim sysInfoFile As String = Path.GetTempPath() & "SystemInformation.txt"
        Try
            ' Waiting for msinfo32 to exit makes sure the report file is written before notepad is
            ' asked to open it.
            System.Diagnostics.Process.Start("msinfo32.exe", "/report """ & sysInfoFile & """").WaitForExit()
        Catch ex As Exception
            MsgBox("Can't find msinfo32.exe in the PATH!", MsgBoxStyle.OkOnly, "System Information")
            Exit Sub
        End Try
        openInNotepad(sysInfoFile)
    End Sub

    Private Sub SeparateLicenseFileByHostIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeparateLicenseFileByHostIDToolStripMenuItem.Click
        If addLicenseDialog.ShowDialog() = DialogResult.OK Then
            MsgBox(separateLicenseFileByHostID(addLicenseDialog.FileName), MsgBoxStyle.OkOnly, "Separate License File By HostID")
        End If
    End Sub

    ''' <summary>
    ''' Writes one file for each HOSTID= of the FEATURE/INCREMENT entries, named
    ''' name_hostid.ext beside the license file, and says which files it wrote and which one it
    ''' could not write. Every other line, and every entry without HOSTID=, goes into each file.
    ''' </summary>
    Public Function separateLicenseFileByHostID(ByVal licFile As String) As String
        ' The regex matches an entry that starts, after optional spaces, with FEATURE or INCREMENT
        ' and a space. It then lazily crosses any characters, newlines included, up to the first
        ' HOSTID=. Group 2 captures the value after an optional double quote, up to a space, quote
        ' or backslash, ignoring case. For example, a FEATURE line continued onto a line holding
        ' HOSTID="ABC123" yields ABC123.
        Dim featureHostId As New Regex("^\s*(FEATURE|INCREMENT)\s[\s\S]*?\bHOSTID=""?([^\s""\\]+)", RegexOptions.IgnoreCase)
        'An entry is a line together with the lines its trailing "\" continues it onto
        Dim licEntries As New List(Of String)
        Dim licEntry As String = ""
        For Each licLine As String In File.ReadAllLines(licFile)
            ' Lines are rejoined with CRLF, so the written files use CRLF line ends whatever the
            ' source used.
            licEntry &= licLine & vbCrLf
            ' Trailing blanks after the backslash are ignored, so a line ending in a backslash
            ' followed by spaces still continues onto the next line.
            If Not licLine.TrimEnd().EndsWith("\") Then
                licEntries.Add(licEntry)
                licEntry = ""
            End If
        Next
        ' A last line that ends in a backslash leaves an unfinished entry, which is kept rather
        ' than dropped.
        If licEntry <> "" Then licEntries.Add(licEntry)
        Dim hostIds As New List(Of String)
        For Each licEntry In licEntries
            ' When the regex does not match, Groups(2).Value is the empty string, which marks the
            ' entry as having no HOSTID.
            Dim hostId As String = featureHostId.Match(licEntry).Groups(2).Value
            ' Host IDs are kept in first-seen order and compared case-sensitively, so ABC and abc
            ' would give two separate files.
            If hostId <> "" And Not hostIds.Contains(hostId) Then hostIds.Add(hostId)
        Next
        If hostIds.Count = 0 Then Return "No HOSTID= found in " & licFile & ", no files were written."
        ' Only the last extension is stripped. C:\lic\site.dat gives C:\lic\site and, for host
        ' ABC, the file C:\lic\site_ABC.dat. A path with no extension is kept whole.
        Dim licBase As String = licFile.Substring(0, licFile.Length - Path.GetExtension(licFile).Length)
        separateLicenseFileByHostID = "Files written:"
        For Each hostId As String In hostIds
            Dim hostFile As String = licBase & "_" & hostId & Path.GetExtension(licFile)
            Dim hostText As New System.Text.StringBuilder
            For Each licEntry In licEntries
                ' Each entry is matched again for every host. An entry goes into the file when its
                ' HOSTID equals that host or when it has none, so every line that is not a FEATURE
                ' or INCREMENT with HOSTID= appears in each file.
                Dim entryHostId As String = featureHostId.Match(licEntry).Groups(2).Value
                If entryHostId = "" Or entryHostId = hostId Then hostText.Append(licEntry)
            Next
            Try
                File.WriteAllText(hostFile, hostText.ToString())
            Catch ex As Exception
                ' The first failed write ends the whole run: the result lists the files already
                ' written plus this one, and later host IDs are not attempted.
                Return separateLicenseFileByHostID & vbCrLf & "Can't write " & hostFile
            End Try
            separateLicenseFileByHostID &= vbCrLf & hostFile
        Next
    End Function

    ''' <summary>
    ''' Starts a program of the Files folder beside the utility, e.g. "PCLS\setup.exe".
    ''' </summary>
    Private Sub runFilesProgram(ByVal programLoc As String, Optional ByVal programArgs As String = "")
        Try
            ' The path is built by plain concatenation onto MLUv1Dir, and the error message
            ' repeats the same string, so the message shows exactly the path that was tried.
            System.Diagnostics.Process.Start(MLUv1Dir & "\Files\" & programLoc, programArgs)
        Catch ex As Exception
            MsgBox("Can't find " & MLUv1Dir & "\Files\" & programLoc, MsgBoxStyle.OkOnly, "Files")
        End Try
    End Sub

    Private Sub RunLmtoolsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunLmtoolsToolStripMenuItem.Click
        runFilesProgram("lmtools.exe")
    End Sub

    Private Sub RunPclsokToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunPclsokToolStripMenuItem.Click
        runFilesProgram("PCLS\pcls_ok.exe")
    End Sub

    Private Sub PADSLicenseWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PADSLicenseWizardToolStripMenuItem.Click
        runFilesProgram("PCLS\pads_license_wizard.exe")
    End Sub

    Private Sub InstallLicensingSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallLicensingSoftwareToolStripMenuItem.Click
        runFilesProgram("PCLS\setup.exe")
    End Sub

    Private Sub RemoveLicensingSoftwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveLicensingSoftwareToolStripMenuItem.Click
        runFilesProgram("PCLS\setup.exe", "/remove")
    End Sub

    Private Sub UpgradeLicenseManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpgradeLicenseManagerToolStripMenuItem.Click
        runFilesProgram("PCLS\setup.exe", "/upgrade")
    End Sub

    Private Sub TestInstallHardwareKeyDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestInstallHardwareKeyDriversToolStripMenuItem.Click
        runFilesProgram("Drivers\setup.exe")
    End Sub

    Private Sub MgcpkginfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MgcpkginfoToolStripMenuItem.Click
        updateFile(MLUv1Dir & "\Files\mgc.pkginfo")
    End Sub

    Private Sub CurrentFlexNetVersiondefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentFlexNetVersiondefaultToolStripMenuItem.Click, Mglsdll116ToolStripMenuItem.Click
        updateFile(MLUv1Dir & "\Files\MGLS\current\mgls.dll")
    End Sub

    Private Sub OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem.Click
        updateFile(MLUv1Dir & "\Files\MGLS\older\mgls.dll")
    End Sub

    Private Sub OtherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OtherToolStripMenuItem.Click
        Dim otherFileDialog As New OpenFileDialog
        If otherFileDialog.ShowDialog() = DialogResult.OK Then updateFile(otherFileDialog.FileName)
    End Sub

    Private Sub updateFile(ByVal sourceFile As String)
        Dim folderDialog As New FolderBrowserDialog
        ' The caller chooses the source and the destination is picked here; cancelling the folder
        ' dialog ends the update without a message.
        If folderDialog.ShowDialog() = DialogResult.OK Then copyFileToFolder(sourceFile, folderDialog.SelectedPath)
    End Sub

    ''' <summary>
    ''' Copies a file into the folder picked for Update File and says where it went.
    ''' </summary>
    Public Sub copyFileToFolder(ByVal sourceFile As String, ByVal destFolder As String)
        ' The file name is the part after the last backslash or forward slash, so
        ' X\Files\MGLS\older\mgls.dll becomes mgls.dll and lands at the picked folder, a backslash
        ' and that name.
        Dim destFile As String = destFolder & "\" & sourceFile.Split("\"c, "/"c).Last()
        Try
            ' Overwrite is True, so an existing file of that name is replaced. A failure, such as
            ' a missing folder, reports the attempted copy and stops before the success message.
            File.Copy(sourceFile, destFile, True)
        Catch ex As Exception
            MsgBox("Can't copy " & sourceFile & " to " & destFolder, MsgBoxStyle.OkOnly, "Update File")
            Exit Sub
        End Try
        MsgBox("Copied to " & destFile, MsgBoxStyle.OkOnly, "Update File")
    End Sub

    Private Sub installLicenseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles installLicenseButton.Click, InstallLicenseFileToolStripMenuItem.Click
        ' Cancelling the file dialog falls back to asking for a port@host instead of ending the
        ' install.
        If addLicenseDialog.ShowDialog() = DialogResult.OK Then
            installLicense(addLicenseDialog.FileName)
        Else
            ' InputBox returns an empty string when cancelled, which installLicense treats as
            ' nothing to do.
            installLicense(InputBox("Enter the port@host of the license server", "port@host"))
        End If
    End Sub

    ''' <summary>
    ''' Puts a license file or port@host first in MGLS_LICENSE_FILE - System Variable and saves.
    ''' </summary>
    Public Sub installLicense(ByVal licEntry As String)
        ' An empty entry, as from a cancelled InputBox, leaves the list and the saved environment
        ' untouched.
        If licEntry = "" Then Exit Sub
        addLicEntry(0, licEntry, True)
        ' The save button's handler is called directly, with Nothing for sender and arguments, to
        ' store the updated list.
        saveToEnvButton_Click(Nothing, Nothing)
    End Sub

    Private Sub openWebPage(ByVal url As String)
        Try
            ' Passing an address lets the shell open it with the handler registered for its
            ' scheme; if that fails, the message names the address.
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            MsgBox("Can't open " & url, MsgBoxStyle.OkOnly, "Web page")
        End Try
    End Sub

    Private Sub downloadLicenseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles downloadLicenseButton.Click, DownloadLicenseFileToolStripMenuItem.Click
        openWebPage("https://supportnet.vendor.example/licensing/download")
    End Sub

    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        openWebPage("https://supportnet.vendor.example/docs/license-utility")
    End Sub

    Private Sub SupportNetToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportNetToolStripMenuItem2.Click, SupportNetToolStripMenuItem.Click, SupportNetToolStripMenuItem1.Click
        openWebPage("https://supportnet.vendor.example/")
    End Sub

    Private Sub FTPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FTPToolStripMenuItem.Click, FtpmentorcomToolStripMenuItem.Click
        openWebPage("ftp://ftp.vendor.example/")
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox(Me.Text, MsgBoxStyle.OkOnly, "About")
    End Sub

End Class

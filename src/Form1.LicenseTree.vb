' Loads six license search lists into formLicArray, shows them in TreeView1 and lets the user edit
' them before writing them back. The six lists are two variable names, each kept as a machine
' variable, a user variable and a value under HKEY_LOCAL_MACHINE. Each list becomes one parent
' node, with one child node per entry. Clicks store the active node in shared fields, and the
' context-menu handlers use those fields to change formLicArray, then clear the tree and rebuild
' it with populateForm1All. When empty lists are hidden, tree positions no longer equal array
' indexes, so calculateBlankNodes and calculateBlankNodesParent map them back. The edited lists
' are written to the environment or registry on save, or to and from an XML file.
Imports System.Text.RegularExpressions
Imports System.IO
Imports Microsoft.Win32


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reads the machine-level value. Both "x64" and "AMD64" set arch to "x64", which makes the
        ' registry reads and writes use the Wow6432Node branch; any other value leaves arch
        ' unchanged.
        Dim procArch As String = Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE", EnvironmentVariableTarget.Machine)
        If procArch = "x64" Then
            arch = "x64"
        ElseIf procArch = "AMD64" Then
            arch = "x64"
        End If
        ' Relative entries in the lists are checked with File.Exists, so they resolve against
        ' rootDir once the current directory is set here.
        Directory.SetCurrentDirectory(rootDir)
        If Not Form2.EULAdisplayed Then
            ' Blocks the UI thread for 2.5 seconds, then minimizes and restores the window; this
            ' runs only when Form2 has not shown its agreement text.
            System.Threading.Thread.Sleep(2500)
            Me.WindowState = FormWindowState.Minimized
            Me.WindowState = FormWindowState.Normal
        End If
        ' isAdmin decides which lists can be saved (only the user lists 1 and 4 otherwise), which
        ' parent nodes turn red and which title suffix is shown.
        isAdmin = determineIfAdmin()
        If Not isAdmin Then MsgBox("You do not have Administrator permissions and will only be able" & vbCrLf & _
        "to save ""User Variables"". Some additional options are also disabled.", MsgBoxStyle.OkOnly, "Not Admin")
        ' The order matters: the lists are read through envLicNamesShort, and the tree uses
        ' envLicNamesLong and formLicArray, so the names must be filled first.
        populateLicHeadingNames()
        populateAllLicElementsFromEnv()
        populateForm1All()
        ' If the box starts unchecked, this raises CheckedChanged, which clears the tree and
        ' rebuilds it with empty lists hidden.
        hideEmptyVarsCheckbox.Checked = True
        TreeView1.AllowDrop = False
        ' Builds "title  (vMajor.Minor.Build - " and leaves the closing part open; version 2.1.5
        ' gives "title  (v2.1.5 - Full version)" on the next line, or another edition text from
        ' checkForLiteNonAdminVersions.
        Dim myVer As String = String.Format("{0}  (v{1}.{2}.{3} - ", form1Title, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
        Me.Text = myVer & "Full version)"
        ' Setting the minimum and maximum to the current size makes the window size fixed.
        Me.MinimumSize = Me.Size
        Me.MaximumSize = Me.Size
        ' Must run before setupTooltips, because that method reads installLicenseButton.Enabled,
        ' which this call may turn off.
        checkForLiteNonAdminVersions(myVer)
        setupTooltips()
        blankTooltip()
        ' The hint appears only when installing is enabled, the agreement was shown, the tree has
        ' no nodes and element 0 of all six lists is Nothing, which is the empty-list marker.
        If installLicenseButton.Enabled And Form2.EULAdisplayed AndAlso (TreeView1.Nodes.Count = 0 And _
                formLicArray(0)(0) = Nothing And formLicArray(1)(0) = Nothing And formLicArray(2)(0) = Nothing And _
                formLicArray(3)(0) = Nothing And formLicArray(4)(0) = Nothing And formLicArray(5)(0) = Nothing) Then
            MsgBox("To install a new license file or point to the port@host of a license server, click the ""Install License"" button in the lower right side of the main form", MsgBoxStyle.OkOnly, "No licensing setup on machine")
        End If
    End Sub

    ''' <summary>
    ''' The tree hint about installing is set only while the install button is enabled. Each button
    ''' gets its own ToolTip instance with a one-second initial delay and a half-second reshow
    ''' delay.
    ''' </summary>
    Private Sub setupTooltips()
        'Establish tooltip for license treeview
        If installLicenseButton.Enabled Then
            toolTipInstallLicTreeview.Active = True
            toolTipInstallLicTreeview.AutoPopDelay = 5000
            toolTipInstallLicTreeview.InitialDelay = 1500
            toolTipInstallLicTreeview.ReshowDelay = 1500
            toolTipInstallLicTreeview.SetToolTip(Me.TreeView1, "Click the ""Install License"" button to install a new license file or port@host")
        End If
        Dim buttonInstallLicenseFile As New System.Windows.Forms.ToolTip()
        buttonInstallLicenseFile.Active = True
        buttonInstallLicenseFile.AutoPopDelay = 5000
        buttonInstallLicenseFile.InitialDelay = 1000
        buttonInstallLicenseFile.ReshowDelay = 500
        buttonInstallLicenseFile.SetToolTip(Me.installLicenseButton, "Install a nodelocked and/or floating license file or port@host")
        Dim buttonSave As New System.Windows.Forms.ToolTip()
        buttonSave.Active = True
        buttonSave.AutoPopDelay = 5000
        buttonSave.InitialDelay = 1000
        buttonSave.ReshowDelay = 500
        buttonSave.SetToolTip(Me.saveToEnvButton, "Save changes from this session to the Windows environment")
        Dim buttonRefresh As New System.Windows.Forms.ToolTip()
        buttonRefresh.Active = True
        buttonRefresh.AutoPopDelay = 5000
        buttonRefresh.InitialDelay = 1000
        buttonRefresh.ReshowDelay = 500
        buttonRefresh.SetToolTip(Me.refreshButton, "Reload licensing information from the Windows environment")
        Dim buttonExpandAll As New System.Windows.Forms.ToolTip()
        buttonExpandAll.Active = True
        buttonExpandAll.AutoPopDelay = 5000
        buttonExpandAll.InitialDelay = 1000
        buttonExpandAll.ReshowDelay = 500
        buttonExpandAll.SetToolTip(Me.expandAllButton, "Expand all nodes in the treeview")
        Dim buttonCollapseAll As New System.Windows.Forms.ToolTip()
        buttonCollapseAll.Active = True
        buttonCollapseAll.AutoPopDelay = 5000
        buttonCollapseAll.InitialDelay = 1000
        buttonCollapseAll.ReshowDelay = 500
        buttonCollapseAll.SetToolTip(Me.collapseAllButton, "Collapse all nodes in the treeview")
        Dim buttonShowSetVarsOnly As New System.Windows.Forms.ToolTip()
        buttonShowSetVarsOnly.Active = True
        buttonShowSetVarsOnly.AutoPopDelay = 5000
        buttonShowSetVarsOnly.InitialDelay = 1000
        buttonShowSetVarsOnly.ReshowDelay = 500
        buttonShowSetVarsOnly.SetToolTip(Me.hideEmptyVarsCheckbox, "Only show environment variable and registry entries that are set")
        Dim buttonDownload As New System.Windows.Forms.ToolTip()
        buttonDownload.Active = True
        buttonDownload.AutoPopDelay = 5000
        buttonDownload.InitialDelay = 1000
        buttonDownload.ReshowDelay = 500
        buttonDownload.SetToolTip(Me.downloadLicenseButton, "Download a current copy of your license file from SupportNet")
    End Sub

    ''' <summary>
    ''' The title is overwritten by each check in turn, so a non-admin always ends with "Non-Admin
    ''' version)". For an admin, a missing first folder disables the install and software items, and
    ''' a missing second folder disables only the driver test. Either one gives "Lite version)".
    ''' </summary>
    Private Sub checkForLiteNonAdminVersions(ByVal myVer As String)
        If Not Directory.Exists(MLUv1Dir & "\\Files\\PCLS") Or Not isAdmin Then
            Me.Text = myVer & "Lite version)"
            installLicenseButton.Enabled = False
            InstallLicenseFileToolStripMenuItem.Enabled = False
            InstallLicensingSoftwareToolStripMenuItem.Enabled = False
            RemoveLicensingSoftwareToolStripMenuItem.Enabled = False
            UpgradeLicenseManagerToolStripMenuItem.Enabled = False
            PADSLicenseWizardToolStripMenuItem.Enabled = False
        End If
        If Not Directory.Exists(MLUv1Dir & "\\Files\\Drivers") Or Not isAdmin Then
            Me.Text = myVer & "Lite version)"
            TestInstallHardwareKeyDriversToolStripMenuItem.Enabled = False
        End If
        If Not isAdmin Then
            Me.Text = myVer & "Non-Admin version)"
        End If
    End Sub

    ''' <summary>
    ''' Closing the main form also closes Form2.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form2.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the current Windows user is in the Administrators role, and False
    ''' otherwise.
    ''' </summary>
    Private Function determineIfAdmin()
        If My.User.IsInRole("Administrators") Then
            determineIfAdmin = True
        Else
            determineIfAdmin = False
        End If
    End Function

    Private Sub populateAllLicElementsFromEnv()
        ' Concatenating with "" turns a Nothing result from a missing variable or registry value
        ' into an empty string before TrimStart is called.
        For n As Integer = 0 To UBound(envLicNamesShort)
            ' An unset variable or missing registry value splits into a single empty element, so
            ' element 0 compared to Nothing marks an entry as empty. Example: "a.lic;1717@srv"
            ' gives two entries. Leading ";" are dropped first, so ";a.lic" gives one entry.
            formLicArray(n) = Split((populateOneLicElementFromEnv(n) & "").TrimStart(";"c), ";")
        Next
    End Sub

    ''' <summary>
    ''' The index picks the source. 0 and 3 are machine variables, 1 and 4 are user variables, and 2
    ''' and 5 are registry values under HKEY_LOCAL_MACHINE, read from Wow6432Node when arch is
    ''' "x64". A missing value returns Nothing, and an index outside 0–5 returns "".
    ''' saveOneLicElementToEnv writes to the same places.
    ''' </summary>
    Private Function populateOneLicElementFromEnv(ByVal licElementNum As Integer)
        Dim licElementPaths As String = ""
        Select Case licElementNum
            Case 0
                licElementPaths = Environment.GetEnvironmentVariable(envLicNamesShort(licElementNum), EnvironmentVariableTarget.Machine)
            Case 1
                licElementPaths = Environment.GetEnvironmentVariable(envLicNamesShort(licElementNum), EnvironmentVariableTarget.User)
            Case 2
                If arch = "x64" Then
                    licElementPaths = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Wow6432Node\ValdalinGraphics\Licensing", envLicNamesShort(licElementNum), Nothing)
                Else
                    licElementPaths = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\ValdalinGraphics\Licensing", envLicNamesShort(licElementNum), Nothing)
                End If
            Case 3
                licElementPaths = Environment.GetEnvironmentVariable(envLicNamesShort(licElementNum), EnvironmentVariableTarget.Machine)
            Case 4
                licElementPaths = Environment.GetEnvironmentVariable(envLicNamesShort(licElementNum), EnvironmentVariableTarget.User)
            Case 5
                If arch = "x64" Then
                    licElementPaths = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Wow6432Node\Flexlm License Manager", envLicNamesShort(licElementNum), Nothing)
                Else
                    licElementPaths = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Flexlm License Manager", envLicNamesShort(licElementNum), Nothing)
                End If
        End Select
        Return licElementPaths
    End Function

    ''' <summary>
    ''' Indexes 0–2 share the first variable name and 3–5 the second. The long name adds the source
    ''' suffix and serves as the parent node text. It is also the key used by
    ''' calculateBlankNodesParent, the tooltip checks and the XML import and export, so the index
    ''' order must match the read, save and menu code.
    ''' </summary>
    Private Sub populateLicHeadingNames()
        'Set up the speicific string for each of the variables.
        Dim systemVar As String = " - System Variable"
        Dim userVar As String = " - User Variable"
        Dim regEntry As String = " - Registry Entry"
        envLicNamesShort(0) = "MGLS_LICENSE_FILE"
        envLicNamesLong(0) = envLicNamesShort(0) & systemVar
        envLicNamesShort(1) = "MGLS_LICENSE_FILE"
        envLicNamesLong(1) = envLicNamesShort(1) & userVar
        envLicNamesShort(2) = "MGLS_LICENSE_FILE"
        envLicNamesLong(2) = envLicNamesShort(2) & regEntry
        envLicNamesShort(3) = "LM_LICENSE_FILE"
        envLicNamesLong(3) = envLicNamesShort(3) & systemVar
        envLicNamesShort(4) = "LM_LICENSE_FILE"
        envLicNamesLong(4) = envLicNamesShort(4) & userVar
        envLicNamesShort(5) = "LM_LICENSE_FILE"
        envLicNamesLong(5) = envLicNamesShort(5) & regEntry
    End Sub

    ''' <summary>
    ''' Appends nodes and never removes any, so every caller clears TreeView1.Nodes first or the
    ''' nodes would appear twice. List nodes are added in index order, and the node for the fixed
    ''' default license file comes last, so it never shifts the positions of the list nodes.
    ''' </summary>
    Public Sub populateForm1All()
        'fill nodes that have keys
        For n = 0 To UBound(envLicNamesLong)
            populateForm1Node(n)
        Next
        Form2.Hide()
        'Check for default FlexNet file. If present, different menu options are present
        'relative to other EDA node context menus.
        defaultFlexNetExists = False
        ' This flag chooses the node text and turns the view and diagnose menu items on or off.
        If File.Exists("c:\flexlm\license.dat") Then
            defaultFlexNetExists = True
        End If
        Dim parentNodeFlexNet As New TreeNode
        parentNodeFlexNet.Tag = "flexlmNodeContextMenu"
        parentNodeFlexNet.NodeFont = New Font("Arial", 11, FontStyle.Regular)
        If defaultFlexNetExists = True Then
            parentNodeFlexNet.Text = "c:\flexlm\license.dat (DOES exist)"
            mnuViewFileFlexlm.Enabled = True
            DiagnoselmdiagToolStripMenuItem.Enabled = True
        Else
            parentNodeFlexNet.Text = "c:\flexlm\license.dat (does NOT exist)"
            mnuViewFileFlexlm.Enabled = False
            DiagnoselmdiagToolStripMenuItem.Enabled = False
        End If
        ' With empty entries hidden and the default file absent, the node is left out entirely.
        If hideEmptyVarsCheckbox.Checked = True And defaultFlexNetExists = False Then
            Exit Sub
        Else
            TreeView1.Nodes.Add(parentNodeFlexNet)
            Try
                TreeView1.SelectedNode = parentNodeFlexNet
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub populateForm1Node(ByVal licElementNum As Integer)
        ' A hidden empty list gets no node, which is why tree positions can fall behind array
        ' indexes.
        If hideEmptyVarsCheckbox.Checked = True AndAlso formLicArray(licElementNum)(0) = Nothing Then Exit Sub
        'Create the ParentNode
        Dim parentNode As New TreeNode
        parentNode.Text = envLicNamesLong(licElementNum)
        parentNode.Tag = "parentNodeContextMenu"
        ' Selecting the new parent is needed because the child nodes below are added through
        ' TreeView1.SelectedNode.
        TreeView1.Nodes.Add(parentNode)
        Try
            TreeView1.SelectedNode = parentNode
        Catch ex As Exception
        End Try
        'Reduced menu options (disabled) if existing user can't change variables in the environment
        If isAdmin = False Then
            ' The number is matched as text, so any index containing 0, 2, 3 or 5 matches; within
            ' 0–5 those are the machine and registry lists, which a non-admin cannot save, so they
            ' are shown red.
            Dim adminOnlyVars As New Regex("(0|2|3|5)")
            If adminOnlyVars.IsMatch(licElementNum) Then parentNode.ForeColor = Color.Red
        Else
            'change node color if settings are being ignored
            If formLicArray(licElementNum)(0) <> Nothing And (licElementNum = 0 Or licElementNum = 3) Then
                ' For an admin, a machine list (0 or 3) turns red when the user list of the same
                ' name (1 or 4) also has entries; the parent tooltip says the machine variable is
                ' ignored in that case.
                If formLicArray(licElementNum + 1)(0) <> Nothing Then parentNode.ForeColor = Color.Red
            End If
        End If

        'Create each of the child nodes
        If formLicArray(licElementNum)(0) <> Nothing Then
            ' One child per entry. An entry is red when it is neither an existing file nor
            ' contains "@": "1717@srv" keeps the default color, while a path to a missing file
            ' turns red.
            For n = 0 To UBound(formLicArray(licElementNum))
                Dim childNode As New TreeNode
                childNode.Text = formLicArray(licElementNum)(n)
                childNode.Tag = "childNodeContextMenu"
                Try
                    TreeView1.SelectedNode.Nodes.Add(childNode)
                Catch ex As Exception
                End Try
                childNode.NodeFont = New Font("Tahoma", 9, FontStyle.Regular)
                Dim verifyIfHost As New Regex("@")
                If Not File.Exists(childNode.Text) And Not verifyIfHost.IsMatch(childNode.Text) Then childNode.ForeColor = Color.Red
            Next n
        End If
    End Sub

    Private Sub Form1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        blankTooltip()
    End Sub

    ''' <summary>
    ''' Resets toolTip1's timings and gives the tree an empty tip, which hides any tip left from the
    ''' previous node.
    ''' </summary>
    Private Sub blankTooltip()
        toolTip1.Active = True
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1
        toolTip1.ReshowDelay = 500
        'Blank tooltip
        toolTip1.SetToolTip(Me.TreeView1, "")
    End Sub

    Private Sub Treeview1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove

        Dim tvn As TreeNode = Me.TreeView1.GetNodeAt(e.X, e.Y)

        ' hoveredNode keeps the last node under the mouse, so the tooltip is rebuilt only when the
        ' mouse reaches a different node or leaves one.
        If tvn Is hoveredNode Then
            Exit Sub
        Else
            hoveredNode = tvn
        End If

        Dim verifyIfHost As New Regex("@")
        toolTip1.Active = True
        'If tooltip already exists reset the activity parameters
        blankTooltip()
        ' Over empty space GetNodeAt returns Nothing, and reading tvn.Level then throws; the Catch
        ' below handles that case by restoring the install hint. On a child node the tip depends
        ' on the text: a missing file without "@" warns at once, an existing file offers viewing,
        ' and text with "@" offers a status inquiry.
        Try
            '#######################################
            'Code block if in a child node
            If tvn.Level > 0 Then

                ' Reset the tooltip if it is doing a different node
                If hoveredNode Is Nothing Then
                    toolTip1.SetToolTip(Me.TreeView1, "")
                    Exit Sub
                End If

                ' Check for nodes that are file entries and whether the file exists 
                If tvn.Text <> Nothing And Not (File.Exists(tvn.Text)) And Not verifyIfHost.IsMatch(tvn.Text) Then
                    toolTip1.AutoPopDelay = 5000
                    toolTip1.InitialDelay = 1
                    toolTip1.ReshowDelay = 500
                    toolTipInstallLicTreeview.Active = False
                    toolTip1.SetToolTip(Me.TreeView1, "* File does not exist *")
                    'Check if node is a file that points to a license and it DOES exist
                ElseIf File.Exists(tvn.Text) Then
                    toolTip1.AutoPopDelay = 5000
                    toolTip1.InitialDelay = 1500
                    toolTip1.ReshowDelay = 1500
                    toolTipInstallLicTreeview.Active = False
                    toolTip1.SetToolTip(Me.TreeView1, "Double-click to view file. Right-click for other options")
                ElseIf verifyIfHost.IsMatch(tvn.Text) Then
                    toolTip1.AutoPopDelay = 5000
                    toolTip1.InitialDelay = 1500
                    toolTip1.ReshowDelay = 1500
                    toolTipInstallLicTreeview.Active = False
                    toolTip1.SetToolTip(Me.TreeView1, "Double-click to run a status inquiry. Right-click for other options")
                End If

                Exit Sub

                '#######################################
                'Code block if in a parent node
            ElseIf tvn.Level = 0 Then

                'When in a parent node
                toolTip1.AutoPopDelay = 5000
                ' On a parent node the general hint is set first; the checks below can replace it
                ' with a more specific warning.
                toolTip1.InitialDelay = 1500
                toolTip1.ReshowDelay = 1500
                toolTipInstallLicTreeview.Active = False
                toolTip1.SetToolTip(Me.TreeView1, "Right-click for available options")
                'Warn non-admins if the variable they are attempting to change requires admin permissions to access
                If isAdmin = False Then
                    ' Finds the list whose long name equals the node text, then applies the same
                    ' digit test as populateForm1Node to warn about lists that only an admin can
                    ' save.
                    Dim adminOnlyVars As New Regex("(0|2|3|5)")
                    For z = 0 To 5
                        If envLicNamesLong(z) = tvn.Text And adminOnlyVars.IsMatch(z) Then
                            toolTipInstallLicTreeview.Active = False
                            toolTip1.InitialDelay = 500
                            toolTip1.ReshowDelay = 500
                            toolTip1.SetToolTip(Me.TreeView1, "* You do not have permission to save changes to this variable *")
                        End If
                    Next z
                    'Check if variable being set is working. Ignore if other variable has a value (i.e. system variable is ignored if a user variable is set)
                Else
                    ' x takes only 0 and 3, the machine lists. The warning appears when the
                    ' matching user list x+1 also has entries; for example, hovering over list 0
                    ' while list 1 is set names "... - User Variable" in the tip.
                    For x = 0 To 3 Step 3
                        If envLicNamesLong(x) = tvn.Text And formLicArray(x)(0) <> Nothing And formLicArray(x + 1)(0) <> Nothing Then
                            toolTip1.AutoPopDelay = 5000
                            toolTip1.InitialDelay = 500
                            toolTip1.ReshowDelay = 500
                            toolTipInstallLicTreeview.Active = False
                            toolTip1.SetToolTip(Me.TreeView1, "Variable is ignored because """ & envLicNamesLong(x + 1) & """ is set")
                        End If
                    Next x
                End If
            End If
            'Code block if mouse is moving in the treeview, but NOT over a node
        Catch
            'Reset tooltip if mouse is being moved but not hovering over a valid node
            Try
                ' Reached when no node is under the mouse. The install tree tip is switched off
                ' while its text and delays are set, then switched back on.
                If installLicenseButton.Enabled Then
                    toolTipInstallLicTreeview.Active = False
                    toolTipInstallLicTreeview.AutoPopDelay = 5000
                    toolTipInstallLicTreeview.InitialDelay = 1500
                    toolTipInstallLicTreeview.ReshowDelay = 1500
                    toolTipInstallLicTreeview.SetToolTip(Me.TreeView1, "Click the ""Install License"" button to install a new license file or port@host")
                    toolTipInstallLicTreeview.Active = True
                End If
            Catch
                Exit Sub
            End Try
        End Try

    End Sub

    Private Sub mnuViewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFile.Click
        openInNotepad(activeNodeText)
    End Sub

    ''' <summary>
    ''' Maps the clicked child's parent to {tree position, number of empty lists before it}, and
    ''' callers add the two values to get the array index. With lists 0 and 1 empty and a child of
    ''' list 3 clicked, x=3 gives nodesBlank=2 and returns {1, 2}: tree node 1, array index 3. With
    ''' nothing hidden, the parent's own index is returned with a count of 0.
    ''' </summary>
    Public Function calculateBlankNodes()
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer = 0
        If hideEmptyVarsCheckbox.Checked = True Then
            For x = 0 To UBound(envLicNamesLong)
                ' TreeNode.ToString gives "TreeNode: " plus the text, and activeNodeParentName was
                ' stored that way, so the prefix is needed for the comparison.
                Dim envVarText As String = "TreeNode: " & envLicNamesLong(x)
                If formLicArray(x)(0) = Nothing Then
                    nodesBlank += 1
                End If
                If activeNodeParentName = envVarText Then
                    nodeOfEnvVar = x - nodesBlank
                    ' Setting the loop variable to its upper bound ends the loop after this pass,
                    ' so empty lists after the match are not counted.
                    x = UBound(envLicNamesLong)
                End If
            Next x
        End If
        If hideEmptyVarsCheckbox.Checked = False Then
            nodeOfEnvVar = activeNodeParentIndex
        End If
        Dim twoVars(1) As Integer
        twoVars(0) = nodeOfEnvVar
        twoVars(1) = nodesBlank
        Return twoVars
    End Function

    ''' <summary>
    ''' Same mapping as calculateBlankNodes, but for a clicked parent node: it compares
    ''' activeNodeText with the long name directly and, with nothing hidden, uses activeNodeIndex,
    ''' which is then the parent's own index.
    ''' </summary>
    Public Function calculateBlankNodesParent()
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer = 0
        If hideEmptyVarsCheckbox.Checked = True Then
            For y = 0 To UBound(envLicNamesLong)
                If formLicArray(y)(0) = Nothing Then
                    nodesBlank += 1
                End If
                If activeNodeText = envLicNamesLong(y) Then
                    nodeOfEnvVar = y - nodesBlank
                    y = UBound(envLicNamesLong)
                End If
            Next y
        End If
        If hideEmptyVarsCheckbox.Checked = False Then
            nodeOfEnvVar = activeNodeIndex
        End If
        Dim twoVars(1) As Integer
        twoVars(0) = nodeOfEnvVar
        twoVars(1) = nodesBlank
        Return twoVars
    End Function

    Private Sub mnuDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDown.Click
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer
        Dim varToMove As String = ""
        Dim twoVars As Integer()
        twoVars = calculateBlankNodes()
        nodeOfEnvVar = twoVars(0)
        nodesBlank = twoVars(1)
        ' Swaps the active entry with the next one: {a,b,c} with index 0 becomes {b,a,c}. Down is
        ' enabled only when a next node exists, so m+1 stays in range.
        For m = 0 To UBound(formLicArray(nodeOfEnvVar + nodesBlank))
            If m = activeNodeIndex Then
                varToMove = formLicArray(nodeOfEnvVar + nodesBlank)(m)
                formLicArray(nodeOfEnvVar + nodesBlank)(m) = formLicArray(nodeOfEnvVar + nodesBlank)(m + 1)
            End If
            If m = activeNodeIndex + 1 Then
                formLicArray(nodeOfEnvVar + nodesBlank)(m) = varToMove
            End If
        Next m
        TreeView1.Nodes.Clear()
        populateForm1All()
        Try
            ' After the rebuild the moved entry sits one place lower under the same tree node,
            ' which is selected and expanded.
            TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(activeNodeIndex + 1)
            TreeView1.SelectedNode.Expand()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTop.Click
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer
        Dim varToMove As String = ""
        Dim twoVars As Integer()
        twoVars = calculateBlankNodes()
        nodeOfEnvVar = twoVars(0)
        nodesBlank = twoVars(1)
        varToMove = formLicArray(nodeOfEnvVar + nodesBlank)(activeNodeIndex)
        ' Shifts the entries above the active one down by one, then puts it first: {a,b,c} with
        ' index 2 becomes {c,a,b}.
        For n As Integer = activeNodeIndex To 1 Step -1
            formLicArray(nodeOfEnvVar + nodesBlank)(n) = formLicArray(nodeOfEnvVar + nodesBlank)(n - 1)
        Next n
        formLicArray(nodeOfEnvVar + nodesBlank)(0) = varToMove
        TreeView1.Nodes.Clear()
        populateForm1All()
        Try
            TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(0)
            TreeView1.SelectedNode.Expand()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuBottom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBottom.Click
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer
        Dim varToMove As String = ""
        Dim twoVars As Integer()
        twoVars = calculateBlankNodes()
        nodeOfEnvVar = twoVars(0)
        nodesBlank = twoVars(1)
        varToMove = formLicArray(nodeOfEnvVar + nodesBlank)(activeNodeIndex)
        ' Shifts the entries below the active one up by one, then puts it last: {a,b,c} with index
        ' 0 becomes {b,c,a}.
        For n As Integer = activeNodeIndex To UBound(formLicArray(nodeOfEnvVar + nodesBlank)) - 1
            formLicArray(nodeOfEnvVar + nodesBlank)(n) = formLicArray(nodeOfEnvVar + nodesBlank)(n + 1)
        Next n
        formLicArray(nodeOfEnvVar + nodesBlank)(UBound(formLicArray(nodeOfEnvVar + nodesBlank))) = varToMove
        TreeView1.Nodes.Clear()
        populateForm1All()
        Try
            TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(UBound(formLicArray(nodeOfEnvVar + nodesBlank)))
            TreeView1.SelectedNode.Expand()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer
        Dim twoVars As Integer()
        twoVars = calculateBlankNodes()
        nodeOfEnvVar = twoVars(0)
        nodesBlank = twoVars(1)
        ' A sole entry is replaced by two Nothing slots. The ReDim below drops one of them,
        ' leaving the single Nothing element that marks an empty list.
        If activeNodeIndex = 0 And activeNodeIndex = UBound(formLicArray(nodeOfEnvVar + nodesBlank)) Then
            Dim blank(1) As String
            formLicArray(nodeOfEnvVar + nodesBlank) = blank
        Else
            ' Otherwise later entries shift up over the removed one and the ReDim drops the
            ' duplicate last slot: removing index 1 from {a,b,c} gives {a,c,c} and then {a,c}.
            For n As Integer = activeNodeIndex To UBound(formLicArray(nodeOfEnvVar + nodesBlank)) - 1
                formLicArray(nodeOfEnvVar + nodesBlank)(n) = formLicArray(nodeOfEnvVar + nodesBlank)(n + 1)
            Next n
        End If
        Dim tempArray As String()
        tempArray = formLicArray(nodeOfEnvVar + nodesBlank)
        ReDim Preserve tempArray(UBound(formLicArray(nodeOfEnvVar + nodesBlank)) - 1)
        formLicArray(nodeOfEnvVar + nodesBlank) = tempArray
        TreeView1.Nodes.Clear()
        populateForm1All()
        Try
            ' If the list is now empty, nothing is selected; otherwise the same position is
            ' selected, or the last entry if the removed entry was last.
            If Not formLicArray(nodeOfEnvVar + nodesBlank)(0) = Nothing Then
                If UBound(formLicArray(nodeOfEnvVar + nodesBlank)) < activeNodeIndex Then
                    TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(UBound(formLicArray(nodeOfEnvVar + nodesBlank)))
                Else
                    TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(activeNodeIndex)
                End If
                TreeView1.SelectedNode.Expand()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUp.Click
        Dim nodeOfEnvVar As Integer
        Dim nodesBlank As Integer
        Dim varToMove As String = ""
        Dim twoVars As Integer()
        twoVars = calculateBlankNodes()
        nodeOfEnvVar = twoVars(0)
        nodesBlank = twoVars(1)
        ' At n = index-1 the previous entry is saved and replaced by activeNodeText; at n = index
        ' the saved entry takes its place: {a,b,c} with index 2 becomes {a,c,b}. This relies on
        ' activeNodeText still matching the clicked entry.
        For n = 0 To UBound(formLicArray(nodeOfEnvVar + nodesBlank))
            If n = activeNodeIndex - 1 Then
                varToMove = formLicArray(nodeOfEnvVar + nodesBlank)(n)
                formLicArray(nodeOfEnvVar + nodesBlank)(n) = activeNodeText
            End If
            If n = activeNodeIndex Then
                formLicArray(nodeOfEnvVar + nodesBlank)(n) = varToMove
            End If
        Next n
        TreeView1.Nodes.Clear()
        populateForm1All()
        Try
            TreeView1.SelectedNode = TreeView1.Nodes(nodeOfEnvVar).Nodes(activeNodeIndex - 1)
            TreeView1.SelectedNode.Expand()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        ' Stores the clicked node in the shared fields used by the menu handlers. For a parent
        ' node the parent fields keep the values from the last child click.
        TreeView1.SelectedNode = e.Node
        activeNodeText = e.Node.Text
        activeNodeIndex = e.Node.Index
        If e.Node.Level > 0 Then
            activeNodeParentIndex = e.Node.Parent.Index
            activeNodeParentName = e.Node.Parent.ToString()
            'Up is not possible for the first entry, Down not for the last
            mnuUp.Enabled = e.Node.PrevNode IsNot Nothing
            mnuDown.Enabled = e.Node.NextNode IsNot Nothing
        End If
        If e.Button = MouseButtons.Right Then
            'The node's Tag names its context menu
            Dim nodeMenu As ContextMenuStrip = childNodeContextMenu
            ' The Tag set in populateForm1All or populateForm1Node chooses the menu; any other Tag
            ' gets the child menu.
            If e.Node.Tag = "parentNodeContextMenu" Then nodeMenu = parentNodeContextMenu
            If e.Node.Tag = "flexlmNodeContextMenu" Then nodeMenu = flexlmNodeContextMenu
            nodeMenu.Show(TreeView1, e.Location)
        End If
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        ' Parent nodes do nothing on double-click. A child containing "@" runs the status inquiry,
        ' and any other child is opened as a file.
        If e.Node.Level = 0 Then Exit Sub
        activeNodeText = e.Node.Text
        Dim verifyIfHost As New Regex("@")
        If verifyIfHost.IsMatch(activeNodeText) Then
            AllLicensesToolStripMenuItem_Click(sender, e)
        Else
            mnuViewFile_Click(sender, e)
        End If
    End Sub

    Private Sub hideEmptyVarsCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hideEmptyVarsCheckbox.CheckedChanged
        ' Rebuilds from formLicArray without reading the environment again, so unsaved edits are
        ' kept.
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    Private Sub expandAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles expandAllButton.Click, ExpandAllToolStripMenuItem.Click
        TreeView1.ExpandAll()
    End Sub

    Private Sub collapseAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles collapseAllButton.Click, CollapseAllToolStripMenuItem.Click
        TreeView1.CollapseAll()
    End Sub

    Private Sub refreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles refreshButton.Click, RefreshToolStripMenuItem.Click
        ' Reads the environment and registry again, which discards any unsaved edits before the
        ' tree is rebuilt.
        populateAllLicElementsFromEnv()
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Dim newText As String = InputBox("Rename the entry (the file itself is not renamed)", "Rename Entry", activeNodeText)
        ' An empty input, which is also what Cancel returns, leaves the entry unchanged.
        If newText = "" Then Exit Sub
        ' Uses the clicked child's parent to find the list, then replaces the entry at the clicked
        ' position.
        Dim twoVars As Integer() = calculateBlankNodes()
        formLicArray(twoVars(0) + twoVars(1))(activeNodeIndex) = newText
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    Private Sub mnuMGLSsys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMGLSsys.Click, mnuMGLSuser.Click, mnuMGLSreg.Click, mnuLMsys.Click, mnuLMuser.Click, mnuLMreg.Click
        'The menu items stand in the order of formLicArray
        Dim toLicElementNum As Integer = Array.IndexOf(New Object() {mnuMGLSsys, mnuMGLSuser, mnuMGLSreg, mnuLMsys, mnuLMuser, mnuLMreg}, sender)
        Dim varToMove As String = activeNodeText
        ' The entry is first removed from the clicked child's list and then appended to the target
        ' list.
        mnuRemove_Click(sender, e)
        addLicEntry(toLicElementNum, varToMove)
    End Sub

    Private Sub mnuAddLicenseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddLicenseFile.Click
        If addLicenseDialog.ShowDialog() = DialogResult.OK Then addToActiveList(addLicenseDialog.FileName)
    End Sub

    Private Sub mnuAddPortAtHost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddPortAtHost.Click
        ' Cancel returns "", which addLicEntry ignores.
        addToActiveList(InputBox("Enter the port@host of the license server", "port@host"))
    End Sub

    ''' <summary>
    ''' Adds an entry at the end of the list whose parent node was clicked.
    ''' </summary>
    Public Sub addToActiveList(ByVal licEntry As String)
        ' Works from a clicked parent node, so the parent mapping is used rather than the child
        ' one.
        Dim twoVars As Integer() = calculateBlankNodesParent()
        addLicEntry(twoVars(0) + twoVars(1), licEntry)
    End Sub

    Private Sub mnuDeleteVariable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteVariable.Click
        Dim twoVars As Integer() = calculateBlankNodesParent()
        ' A one-element array holding Nothing is the same empty marker that Split produces for an
        ' unset variable; the change stays in memory until it is saved.
        Dim blank(0) As String
        formLicArray(twoVars(0) + twoVars(1)) = blank
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    ''' <summary>
    ''' Adds an entry at the end of a list, or at its top; an empty entry adds nothing.
    ''' </summary>
    Private Sub addLicEntry(ByVal licElementNum As Integer, ByVal licEntry As String, Optional ByVal atTop As Boolean = False)
        ' An empty list holds one Nothing element, which is cleared so that the new entry becomes
        ' element 0 instead of following a blank one.
        If licEntry = "" Then Exit Sub
        Dim licEntries As New List(Of String)(formLicArray(licElementNum))
        If formLicArray(licElementNum)(0) = Nothing Then licEntries.Clear()
        If atTop Then licEntries.Insert(0, licEntry) Else licEntries.Add(licEntry)
        formLicArray(licElementNum) = licEntries.ToArray()
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    Private Sub mnuViewFileFlexlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFileFlexlm.Click
        openInNotepad("c:\flexlm\license.dat")
    End Sub

    Private Sub saveToEnvButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveToEnvButton.Click, SaveToolStripMenuItem.Click
        'Without admin rights only the user variables can be written
        For n As Integer = 0 To UBound(envLicNamesShort)
            ' Without admin rights only the user lists 1 and 4 are written.
            If isAdmin Or n = 1 Or n = 4 Then saveOneLicElementToEnv(n)
        Next
    End Sub

    ''' <summary>
    ''' Writes one list back where populateOneLicElementFromEnv reads it; an empty list removes it.
    ''' </summary>
    Private Sub saveOneLicElementToEnv(ByVal licElementNum As Integer)
        ' Join reverses the Split used when reading. An empty list, a single Nothing element,
        ' joins to "", and SetEnvironmentVariable removes a variable when given an empty value.
        Dim licElementPaths As String = Join(formLicArray(licElementNum), ";")
        Select Case licElementNum
            Case 0, 3
                Environment.SetEnvironmentVariable(envLicNamesShort(licElementNum), licElementPaths, EnvironmentVariableTarget.Machine)
            Case 1, 4
                Environment.SetEnvironmentVariable(envLicNamesShort(licElementNum), licElementPaths, EnvironmentVariableTarget.User)
            Case 2, 5
                ' These keys mirror the read paths in populateOneLicElementFromEnv, with
                ' Wow6432Node inserted for x64. CreateSubKey opens the key or creates it, and
                ' DeleteValue with False does not throw when the value is absent.
                Dim regKey As String = "Software\ValdalinGraphics\Licensing"
                If licElementNum = 5 Then regKey = "Software\Flexlm License Manager"
                If arch = "x64" Then regKey = regKey.Replace("Software\", "Software\Wow6432Node\")
                If licElementPaths = "" Then
                    Registry.LocalMachine.CreateSubKey(regKey).DeleteValue(envLicNamesShort(licElementNum), False)
                Else
                    Registry.LocalMachine.CreateSubKey(regKey).SetValue(envLicNamesShort(licElementNum), licElementPaths)
                End If
        End Select
    End Sub

    Private Sub ExportEnvironmentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportEnvironmentToolStripMenuItem.Click
        If exportSaveDialog.ShowDialog() = DialogResult.OK Then exportEnvironment(exportSaveDialog.FileName)
    End Sub

    ''' <summary>
    ''' Writes one Variable element per list, named by its long name, with the entries joined by
    ''' ";", e.g. name "… - User Variable", value "a.lic;1717@srv". Empty lists are written with an
    ''' empty value.
    ''' </summary>
    Public Sub exportEnvironment(ByVal exportFile As String)
        Dim envXml As New Xml.XmlDocument
        envXml.AppendChild(envXml.CreateElement("LicenseEnvironment"))
        For n As Integer = 0 To UBound(envLicNamesLong)
            Dim licElement As Xml.XmlElement = envXml.CreateElement("Variable")
            licElement.SetAttribute("name", envLicNamesLong(n))
            licElement.SetAttribute("value", Join(formLicArray(n), ";"))
            envXml.DocumentElement.AppendChild(licElement)
        Next
        Try
            envXml.Save(exportFile)
        Catch ex As Exception
            MsgBox("Can't write " & exportFile, MsgBoxStyle.OkOnly, "Export Environment")
        End Try
    End Sub

    Private Sub ImportEnvironmentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportEnvironmentToolStripMenuItem.Click
        If importEnvDialog.ShowDialog() = DialogResult.OK Then importEnvironment(importEnvDialog.FileName)
    End Sub

    Public Sub importEnvironment(ByVal importFile As String)
        Dim envXml As New Xml.XmlDocument
        envXml.Load(importFile)
        For Each licElement As Xml.XmlElement In envXml.DocumentElement.ChildNodes
            ' Lists are matched by long name; unknown names are skipped and lists missing from the
            ' file keep their current entries. The import changes only the in-memory lists until
            ' saved.
            Dim n As Integer = Array.IndexOf(envLicNamesLong, licElement.GetAttribute("name"))
            If n >= 0 Then formLicArray(n) = Split(licElement.GetAttribute("value").TrimStart(";"c), ";")
        Next
        TreeView1.Nodes.Clear()
        populateForm1All()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closing raises FormClosing, which also closes Form2.
        Me.Close()
    End Sub

End Class

Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.childNodeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuViewFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStatusInquiry = New System.Windows.Forms.ToolStripMenuItem
        Me.AllLicensesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LicensesInUseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FlexNetLmdiagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMove = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTop = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuUp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDown = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBottom = New System.Windows.Forms.ToolStripMenuItem
        Me.ToVariableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMGLSsys = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMGLSuser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMGLSreg = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLMsys = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLMuser = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLMreg = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.expandAllButton = New System.Windows.Forms.Button
        Me.collapseAllButton = New System.Windows.Forms.Button
        Me.hideEmptyVarsCheckbox = New System.Windows.Forms.CheckBox
        Me.saveToEnvButton = New System.Windows.Forms.Button
        Me.refreshButton = New System.Windows.Forms.Button
        Me.parentNodeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAddLicenseFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAddPortAtHost = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDeleteVariable = New System.Windows.Forms.ToolStripMenuItem
        Me.addLicenseDialog = New System.Windows.Forms.OpenFileDialog
        Me.flexlmNodeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuViewFileFlexlm = New System.Windows.Forms.ToolStripMenuItem
        Me.DiagnoselmdiagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.installLicenseButton = New System.Windows.Forms.Button
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportEnvironmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportEnvironmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CollapseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestAdminToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DiagnosticReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StandardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RuntimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateSystemInformationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GetHostidsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunLmtoolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RunPclsokToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MgcpkginfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Mglsdll116ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CurrentFlexNetVersiondefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OtherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadLicenseFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InstallLicenseFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.InstallLicensingSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveLicensingSoftwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SeparateLicenseFileByHostIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestInstallHardwareKeyDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpgradeLicenseManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportNetToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FTPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportNetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadNewVersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FtpmentorcomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportNetToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.exportSaveDialog = New System.Windows.Forms.SaveFileDialog
        Me.importEnvDialog = New System.Windows.Forms.OpenFileDialog
        Me.downloadLicenseButton = New System.Windows.Forms.Button
        Me.PADSLicenseWizardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.childNodeContextMenu.SuspendLayout()
        Me.parentNodeContextMenu.SuspendLayout()
        Me.flexlmNodeContextMenu.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BackColor = System.Drawing.Color.White
        Me.TreeView1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.Location = New System.Drawing.Point(11, 65)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(585, 282)
        Me.TreeView1.TabIndex = 1
        '
        'childNodeContextMenu
        '
        Me.childNodeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFile, Me.mnuStatusInquiry, Me.FlexNetLmdiagToolStripMenuItem, Me.mnuMove, Me.RenameToolStripMenuItem, Me.mnuRemove})
        Me.childNodeContextMenu.Name = "mnumenuitem"
        Me.childNodeContextMenu.Size = New System.Drawing.Size(172, 136)
        '
        'mnuViewFile
        '
        Me.mnuViewFile.Name = "mnuViewFile"
        Me.mnuViewFile.Size = New System.Drawing.Size(171, 22)
        Me.mnuViewFile.Text = "View/Edit File"
        '
        'mnuStatusInquiry
        '
        Me.mnuStatusInquiry.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllLicensesToolStripMenuItem, Me.LicensesInUseToolStripMenuItem})
        Me.mnuStatusInquiry.Name = "mnuStatusInquiry"
        Me.mnuStatusInquiry.Size = New System.Drawing.Size(171, 22)
        Me.mnuStatusInquiry.Text = "Status Inquiry"
        '
        'AllLicensesToolStripMenuItem
        '
        Me.AllLicensesToolStripMenuItem.Name = "AllLicensesToolStripMenuItem"
        Me.AllLicensesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AllLicensesToolStripMenuItem.Text = "All licenses"
        '
        'LicensesInUseToolStripMenuItem
        '
        Me.LicensesInUseToolStripMenuItem.Name = "LicensesInUseToolStripMenuItem"
        Me.LicensesInUseToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LicensesInUseToolStripMenuItem.Text = "Licenses in use"
        '
        'FlexNetLmdiagToolStripMenuItem
        '
        Me.FlexNetLmdiagToolStripMenuItem.Name = "FlexNetLmdiagToolStripMenuItem"
        Me.FlexNetLmdiagToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.FlexNetLmdiagToolStripMenuItem.Text = "Diagnose (lmdiag)"
        '
        'mnuMove
        '
        Me.mnuMove.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTop, Me.mnuUp, Me.mnuDown, Me.mnuBottom, Me.ToVariableToolStripMenuItem})
        Me.mnuMove.Name = "mnuMove"
        Me.mnuMove.Size = New System.Drawing.Size(171, 22)
        Me.mnuMove.Text = "Move"
        '
        'mnuTop
        '
        Me.mnuTop.Name = "mnuTop"
        Me.mnuTop.Size = New System.Drawing.Size(142, 22)
        Me.mnuTop.Text = "To Top"
        '
        'mnuUp
        '
        Me.mnuUp.Name = "mnuUp"
        Me.mnuUp.Size = New System.Drawing.Size(142, 22)
        Me.mnuUp.Text = "Up"
        '
        'mnuDown
        '
        Me.mnuDown.Name = "mnuDown"
        Me.mnuDown.Size = New System.Drawing.Size(142, 22)
        Me.mnuDown.Text = "Down"
        '
        'mnuBottom
        '
        Me.mnuBottom.Name = "mnuBottom"
        Me.mnuBottom.Size = New System.Drawing.Size(142, 22)
        Me.mnuBottom.Text = "To Bottom"
        '
        'ToVariableToolStripMenuItem
        '
        Me.ToVariableToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMGLSsys, Me.mnuMGLSuser, Me.mnuMGLSreg, Me.mnuLMsys, Me.mnuLMuser, Me.mnuLMreg})
        Me.ToVariableToolStripMenuItem.Name = "ToVariableToolStripMenuItem"
        Me.ToVariableToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.ToVariableToolStripMenuItem.Text = "To Variable..."
        '
        'mnuMGLSsys
        '
        Me.mnuMGLSsys.Name = "mnuMGLSsys"
        Me.mnuMGLSsys.Size = New System.Drawing.Size(274, 22)
        Me.mnuMGLSsys.Text = "MGLS_LICENSE_FILE - System Variable"
        '
        'mnuMGLSuser
        '
        Me.mnuMGLSuser.Name = "mnuMGLSuser"
        Me.mnuMGLSuser.Size = New System.Drawing.Size(274, 22)
        Me.mnuMGLSuser.Text = "MGLS_LICENSE_FILE - User Variable"
        '
        'mnuMGLSreg
        '
        Me.mnuMGLSreg.Name = "mnuMGLSreg"
        Me.mnuMGLSreg.Size = New System.Drawing.Size(274, 22)
        Me.mnuMGLSreg.Text = "MGLS_LICENSE_FILE - Registry Entry"
        '
        'mnuLMsys
        '
        Me.mnuLMsys.Name = "mnuLMsys"
        Me.mnuLMsys.Size = New System.Drawing.Size(274, 22)
        Me.mnuLMsys.Text = "LM_LICENSE_FILE - System Variable"
        '
        'mnuLMuser
        '
        Me.mnuLMuser.Name = "mnuLMuser"
        Me.mnuLMuser.Size = New System.Drawing.Size(274, 22)
        Me.mnuLMuser.Text = "LM_LICENSE_FILE - User Variable"
        '
        'mnuLMreg
        '
        Me.mnuLMreg.Name = "mnuLMreg"
        Me.mnuLMreg.Size = New System.Drawing.Size(274, 22)
        Me.mnuLMreg.Text = "LM_LICENSE_FILE - Registry Entry"
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.RenameToolStripMenuItem.Text = "Rename Entry"
        Me.RenameToolStripMenuItem.ToolTipText = "Does not rename the source file"
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(171, 22)
        Me.mnuRemove.Text = "Remove From List"
        Me.mnuRemove.ToolTipText = "Does not remove the file, just the entry in this list"
        '
        'expandAllButton
        '
        Me.expandAllButton.Location = New System.Drawing.Point(12, 27)
        Me.expandAllButton.Name = "expandAllButton"
        Me.expandAllButton.Size = New System.Drawing.Size(96, 23)
        Me.expandAllButton.TabIndex = 2
        Me.expandAllButton.Text = "Expand All"
        Me.expandAllButton.UseVisualStyleBackColor = True
        '
        'collapseAllButton
        '
        Me.collapseAllButton.Location = New System.Drawing.Point(128, 27)
        Me.collapseAllButton.Name = "collapseAllButton"
        Me.collapseAllButton.Size = New System.Drawing.Size(93, 23)
        Me.collapseAllButton.TabIndex = 3
        Me.collapseAllButton.Text = "Collapse All"
        Me.collapseAllButton.UseVisualStyleBackColor = True
        '
        'hideEmptyVarsCheckbox
        '
        Me.hideEmptyVarsCheckbox.AutoSize = True
        Me.hideEmptyVarsCheckbox.Location = New System.Drawing.Point(268, 33)
        Me.hideEmptyVarsCheckbox.Name = "hideEmptyVarsCheckbox"
        Me.hideEmptyVarsCheckbox.Size = New System.Drawing.Size(204, 17)
        Me.hideEmptyVarsCheckbox.TabIndex = 4
        Me.hideEmptyVarsCheckbox.Text = "Hide Empty Variables/Registry Entries"
        Me.hideEmptyVarsCheckbox.UseVisualStyleBackColor = True
        '
        'saveToEnvButton
        '
        Me.saveToEnvButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.saveToEnvButton.Location = New System.Drawing.Point(12, 362)
        Me.saveToEnvButton.Name = "saveToEnvButton"
        Me.saveToEnvButton.Size = New System.Drawing.Size(96, 26)
        Me.saveToEnvButton.TabIndex = 5
        Me.saveToEnvButton.Text = "Save"
        Me.saveToEnvButton.UseVisualStyleBackColor = True
        '
        'refreshButton
        '
        Me.refreshButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.refreshButton.Location = New System.Drawing.Point(128, 362)
        Me.refreshButton.Name = "refreshButton"
        Me.refreshButton.Size = New System.Drawing.Size(93, 26)
        Me.refreshButton.TabIndex = 6
        Me.refreshButton.Text = "Refresh"
        Me.refreshButton.UseVisualStyleBackColor = True
        '
        'parentNodeContextMenu
        '
        Me.parentNodeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddLicenseFile, Me.mnuAddPortAtHost, Me.mnuDeleteVariable})
        Me.parentNodeContextMenu.Name = "ContextMenuStrip1"
        Me.parentNodeContextMenu.Size = New System.Drawing.Size(160, 70)
        '
        'mnuAddLicenseFile
        '
        Me.mnuAddLicenseFile.Name = "mnuAddLicenseFile"
        Me.mnuAddLicenseFile.Size = New System.Drawing.Size(159, 22)
        Me.mnuAddLicenseFile.Text = "Add License File"
        '
        'mnuAddPortAtHost
        '
        Me.mnuAddPortAtHost.Name = "mnuAddPortAtHost"
        Me.mnuAddPortAtHost.Size = New System.Drawing.Size(159, 22)
        Me.mnuAddPortAtHost.Text = "Add Port@Host"
        '
        'mnuDeleteVariable
        '
        Me.mnuDeleteVariable.Name = "mnuDeleteVariable"
        Me.mnuDeleteVariable.Size = New System.Drawing.Size(159, 22)
        Me.mnuDeleteVariable.Text = "Delete Variable"
        '
        'addLicenseDialog
        '
        Me.addLicenseDialog.FileName = "License"
        Me.addLicenseDialog.Filter = "License Files (*.txt)|*.txt|License Files (*.dat)|*.dat|License Files (*.lic)|*.l" & _
            "ic|All Files (*.*)|*.*"
        '
        'flexlmNodeContextMenu
        '
        Me.flexlmNodeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFileFlexlm, Me.DiagnoselmdiagToolStripMenuItem})
        Me.flexlmNodeContextMenu.Name = "flexlmNodeContextMenu"
        Me.flexlmNodeContextMenu.Size = New System.Drawing.Size(172, 48)
        Me.flexlmNodeContextMenu.Tag = ""
        '
        'mnuViewFileFlexlm
        '
        Me.mnuViewFileFlexlm.Name = "mnuViewFileFlexlm"
        Me.mnuViewFileFlexlm.Size = New System.Drawing.Size(171, 22)
        Me.mnuViewFileFlexlm.Text = "View/Edit File"
        '
        'DiagnoselmdiagToolStripMenuItem
        '
        Me.DiagnoselmdiagToolStripMenuItem.Name = "DiagnoselmdiagToolStripMenuItem"
        Me.DiagnoselmdiagToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.DiagnoselmdiagToolStripMenuItem.Text = "Diagnose (lmdiag)"
        '
        'installLicenseButton
        '
        Me.installLicenseButton.Location = New System.Drawing.Point(491, 362)
        Me.installLicenseButton.Name = "installLicenseButton"
        Me.installLicenseButton.Size = New System.Drawing.Size(105, 26)
        Me.installLicenseButton.TabIndex = 7
        Me.installLicenseButton.Text = "Install License"
        Me.installLicenseButton.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.SetupToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(609, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripMenuItem, Me.ImportEnvironmentToolStripMenuItem, Me.ExportEnvironmentToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ImportEnvironmentToolStripMenuItem
        '
        Me.ImportEnvironmentToolStripMenuItem.Name = "ImportEnvironmentToolStripMenuItem"
        Me.ImportEnvironmentToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ImportEnvironmentToolStripMenuItem.Text = "Import Environment"
        '
        'ExportEnvironmentToolStripMenuItem
        '
        Me.ExportEnvironmentToolStripMenuItem.Name = "ExportEnvironmentToolStripMenuItem"
        Me.ExportEnvironmentToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ExportEnvironmentToolStripMenuItem.Text = "Export Environment"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(181, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CollapseAllToolStripMenuItem, Me.ExpandAllToolStripMenuItem, Me.RefreshToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'CollapseAllToolStripMenuItem
        '
        Me.CollapseAllToolStripMenuItem.Name = "CollapseAllToolStripMenuItem"
        Me.CollapseAllToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.CollapseAllToolStripMenuItem.Text = "Collapse Treeview Nodes"
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand Treeview Nodes"
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestAdminToolStripMenuItem1, Me.DiagnosticReportToolStripMenuItem, Me.CreateSystemInformationFileToolStripMenuItem, Me.GetHostidsToolStripMenuItem, Me.RunLmtoolsToolStripMenuItem, Me.RunPclsokToolStripMenuItem, Me.PADSLicenseWizardToolStripMenuItem, Me.UpdateFileToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'TestAdminToolStripMenuItem1
        '
        Me.TestAdminToolStripMenuItem1.Name = "TestAdminToolStripMenuItem1"
        Me.TestAdminToolStripMenuItem1.Size = New System.Drawing.Size(236, 22)
        Me.TestAdminToolStripMenuItem1.Text = "Admin Test"
        '
        'DiagnosticReportToolStripMenuItem
        '
        Me.DiagnosticReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardToolStripMenuItem, Me.RuntimeToolStripMenuItem})
        Me.DiagnosticReportToolStripMenuItem.Name = "DiagnosticReportToolStripMenuItem"
        Me.DiagnosticReportToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.DiagnosticReportToolStripMenuItem.Text = "Create Diagnostic Report"
        '
        'StandardToolStripMenuItem
        '
        Me.StandardToolStripMenuItem.Name = "StandardToolStripMenuItem"
        Me.StandardToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.StandardToolStripMenuItem.Text = "Standard"
        '
        'RuntimeToolStripMenuItem
        '
        Me.RuntimeToolStripMenuItem.Name = "RuntimeToolStripMenuItem"
        Me.RuntimeToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.RuntimeToolStripMenuItem.Text = "Run-time"
        '
        'CreateSystemInformationFileToolStripMenuItem
        '
        Me.CreateSystemInformationFileToolStripMenuItem.Name = "CreateSystemInformationFileToolStripMenuItem"
        Me.CreateSystemInformationFileToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.CreateSystemInformationFileToolStripMenuItem.Text = "Create System Information File"
        '
        'GetHostidsToolStripMenuItem
        '
        Me.GetHostidsToolStripMenuItem.Name = "GetHostidsToolStripMenuItem"
        Me.GetHostidsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.GetHostidsToolStripMenuItem.Text = "Get Hostids"
        '
        'RunLmtoolsToolStripMenuItem
        '
        Me.RunLmtoolsToolStripMenuItem.Name = "RunLmtoolsToolStripMenuItem"
        Me.RunLmtoolsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.RunLmtoolsToolStripMenuItem.Text = "Run Lmtools"
        '
        'RunPclsokToolStripMenuItem
        '
        Me.RunPclsokToolStripMenuItem.Name = "RunPclsokToolStripMenuItem"
        Me.RunPclsokToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.RunPclsokToolStripMenuItem.Text = "Run Pcls_ok"
        '
        'UpdateFileToolStripMenuItem
        '
        Me.UpdateFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MgcpkginfoToolStripMenuItem, Me.Mglsdll116ToolStripMenuItem, Me.OtherToolStripMenuItem})
        Me.UpdateFileToolStripMenuItem.Name = "UpdateFileToolStripMenuItem"
        Me.UpdateFileToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.UpdateFileToolStripMenuItem.Text = "Update File"
        '
        'MgcpkginfoToolStripMenuItem
        '
        Me.MgcpkginfoToolStripMenuItem.Name = "MgcpkginfoToolStripMenuItem"
        Me.MgcpkginfoToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.MgcpkginfoToolStripMenuItem.Text = "Mgc.pkginfo"
        '
        'Mglsdll116ToolStripMenuItem
        '
        Me.Mglsdll116ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CurrentFlexNetVersiondefaultToolStripMenuItem, Me.OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem})
        Me.Mglsdll116ToolStripMenuItem.Name = "Mglsdll116ToolStripMenuItem"
        Me.Mglsdll116ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.Mglsdll116ToolStripMenuItem.Text = "Mgls.dll"
        '
        'CurrentFlexNetVersiondefaultToolStripMenuItem
        '
        Me.CurrentFlexNetVersiondefaultToolStripMenuItem.Name = "CurrentFlexNetVersiondefaultToolStripMenuItem"
        Me.CurrentFlexNetVersiondefaultToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.CurrentFlexNetVersiondefaultToolStripMenuItem.Text = "Current FlexNet version"
        '
        'OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem
        '
        Me.OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem.Name = "OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem"
        Me.OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem.Size = New System.Drawing.Size(320, 22)
        Me.OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem.Text = "Older FlexNet version (one major version back)"
        '
        'OtherToolStripMenuItem
        '
        Me.OtherToolStripMenuItem.Name = "OtherToolStripMenuItem"
        Me.OtherToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.OtherToolStripMenuItem.Text = "Other"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadLicenseFileToolStripMenuItem, Me.InstallLicenseFileToolStripMenuItem, Me.ToolStripSeparator2, Me.InstallLicensingSoftwareToolStripMenuItem, Me.RemoveLicensingSoftwareToolStripMenuItem, Me.ToolStripSeparator1, Me.SeparateLicenseFileByHostIDToolStripMenuItem, Me.TestInstallHardwareKeyDriversToolStripMenuItem, Me.UpgradeLicenseManagerToolStripMenuItem})
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.SetupToolStripMenuItem.Text = "Setup"
        '
        'DownloadLicenseFileToolStripMenuItem
        '
        Me.DownloadLicenseFileToolStripMenuItem.Name = "DownloadLicenseFileToolStripMenuItem"
        Me.DownloadLicenseFileToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.DownloadLicenseFileToolStripMenuItem.Text = "Download License File"
        '
        'InstallLicenseFileToolStripMenuItem
        '
        Me.InstallLicenseFileToolStripMenuItem.Name = "InstallLicenseFileToolStripMenuItem"
        Me.InstallLicenseFileToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.InstallLicenseFileToolStripMenuItem.Text = "Install License File"
        Me.InstallLicenseFileToolStripMenuItem.ToolTipText = "Install a nodelocked and/or floating license file or port@host"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(244, 6)
        '
        'InstallLicensingSoftwareToolStripMenuItem
        '
        Me.InstallLicensingSoftwareToolStripMenuItem.Name = "InstallLicensingSoftwareToolStripMenuItem"
        Me.InstallLicensingSoftwareToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.InstallLicensingSoftwareToolStripMenuItem.Text = "Install Licensing Software"
        '
        'RemoveLicensingSoftwareToolStripMenuItem
        '
        Me.RemoveLicensingSoftwareToolStripMenuItem.Name = "RemoveLicensingSoftwareToolStripMenuItem"
        Me.RemoveLicensingSoftwareToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.RemoveLicensingSoftwareToolStripMenuItem.Text = "Remove Licensing Software"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(244, 6)
        '
        'SeparateLicenseFileByHostIDToolStripMenuItem
        '
        Me.SeparateLicenseFileByHostIDToolStripMenuItem.Name = "SeparateLicenseFileByHostIDToolStripMenuItem"
        Me.SeparateLicenseFileByHostIDToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.SeparateLicenseFileByHostIDToolStripMenuItem.Text = "Separate License File By HostID"
        '
        'TestInstallHardwareKeyDriversToolStripMenuItem
        '
        Me.TestInstallHardwareKeyDriversToolStripMenuItem.Name = "TestInstallHardwareKeyDriversToolStripMenuItem"
        Me.TestInstallHardwareKeyDriversToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.TestInstallHardwareKeyDriversToolStripMenuItem.Text = "Test/Install Hardware Key Drivers"
        '
        'UpgradeLicenseManagerToolStripMenuItem
        '
        Me.UpgradeLicenseManagerToolStripMenuItem.Name = "UpgradeLicenseManagerToolStripMenuItem"
        Me.UpgradeLicenseManagerToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.UpgradeLicenseManagerToolStripMenuItem.Text = "Upgrade License Manager"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.SupportNetToolStripMenuItem2, Me.CheckForToolStripMenuItem, Me.DownloadNewVersionToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(216, 22)
        Me.HelpToolStripMenuItem1.Text = "Documentation"
        '
        'SupportNetToolStripMenuItem2
        '
        Me.SupportNetToolStripMenuItem2.Name = "SupportNetToolStripMenuItem2"
        Me.SupportNetToolStripMenuItem2.Size = New System.Drawing.Size(216, 22)
        Me.SupportNetToolStripMenuItem2.Text = "SupportNet"
        '
        'CheckForToolStripMenuItem
        '
        Me.CheckForToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FTPToolStripMenuItem, Me.SupportNetToolStripMenuItem})
        Me.CheckForToolStripMenuItem.Name = "CheckForToolStripMenuItem"
        Me.CheckForToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.CheckForToolStripMenuItem.Text = "Check for new version "
        '
        'FTPToolStripMenuItem
        '
        Me.FTPToolStripMenuItem.Name = "FTPToolStripMenuItem"
        Me.FTPToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.FTPToolStripMenuItem.Text = "ftp.vendor.example"
        '
        'SupportNetToolStripMenuItem
        '
        Me.SupportNetToolStripMenuItem.Name = "SupportNetToolStripMenuItem"
        Me.SupportNetToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.SupportNetToolStripMenuItem.Text = "SupportNet"
        '
        'DownloadNewVersionToolStripMenuItem
        '
        Me.DownloadNewVersionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FtpmentorcomToolStripMenuItem, Me.SupportNetToolStripMenuItem1})
        Me.DownloadNewVersionToolStripMenuItem.Name = "DownloadNewVersionToolStripMenuItem"
        Me.DownloadNewVersionToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.DownloadNewVersionToolStripMenuItem.Text = "Download updated version"
        '
        'FtpmentorcomToolStripMenuItem
        '
        Me.FtpmentorcomToolStripMenuItem.Name = "FtpmentorcomToolStripMenuItem"
        Me.FtpmentorcomToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.FtpmentorcomToolStripMenuItem.Text = "ftp.vendor.example"
        '
        'SupportNetToolStripMenuItem1
        '
        Me.SupportNetToolStripMenuItem1.Name = "SupportNetToolStripMenuItem1"
        Me.SupportNetToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.SupportNetToolStripMenuItem1.Text = "SupportNet"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'importEnvDialog
        '
        Me.importEnvDialog.FileName = "LicEnv"
        Me.importEnvDialog.Filter = "XML files (*.xml)|*.xml|All Files (*.*)|*.*"
        '
        'downloadLicenseButton
        '
        Me.downloadLicenseButton.Location = New System.Drawing.Point(367, 362)
        Me.downloadLicenseButton.Name = "downloadLicenseButton"
        Me.downloadLicenseButton.Size = New System.Drawing.Size(105, 26)
        Me.downloadLicenseButton.TabIndex = 10
        Me.downloadLicenseButton.Text = "Download License"
        Me.downloadLicenseButton.UseVisualStyleBackColor = True
        '
        'PADSLicenseWizardToolStripMenuItem
        '
        Me.PADSLicenseWizardToolStripMenuItem.Name = "PADSLicenseWizardToolStripMenuItem"
        Me.PADSLicenseWizardToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.PADSLicenseWizardToolStripMenuItem.Text = "PADS License Wizard"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(609, 400)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.expandAllButton)
        Me.Controls.Add(Me.collapseAllButton)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.hideEmptyVarsCheckbox)
        Me.Controls.Add(Me.installLicenseButton)
        Me.Controls.Add(Me.downloadLicenseButton)
        Me.Controls.Add(Me.saveToEnvButton)
        Me.Controls.Add(Me.refreshButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "License Utility"
        Me.childNodeContextMenu.ResumeLayout(False)
        Me.parentNodeContextMenu.ResumeLayout(False)
        Me.flexlmNodeContextMenu.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

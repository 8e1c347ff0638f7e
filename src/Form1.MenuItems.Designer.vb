Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents RunPclsokToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MgcpkginfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mglsdll116ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadLicenseFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallLicensingSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparateLicenseFileByHostIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpgradeLicenseManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallLicenseFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetHostidsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestInstallHardwareKeyDriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadNewVersionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FTPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportNetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FtpmentorcomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportNetToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiagnoselmdiagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportNetToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents downloadLicenseButton As System.Windows.Forms.Button
    Friend WithEvents StandardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RuntimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemoveLicensingSoftwareToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TestAdminToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrentFlexNetVersiondefaultToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OneFlexNeteVersionBackforOlderVersionsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateSystemInformationFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PADSLicenseWizardToolStripMenuItem As ToolStripMenuItem
End Class

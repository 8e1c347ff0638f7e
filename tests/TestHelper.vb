''' <summary>
''' Starts the program as My.Application does, answers the dialogs it opens, and keeps the
''' registry values that the tests set.
''' </summary>
Module TestHelper
    Public Const MglsKey As String = "HKEY_LOCAL_MACHINE\Software\ValdalinGraphics\Licensing"
    Public Const LmKey As String = "HKEY_LOCAL_MACHINE\Software\Flexlm License Manager"
    'Texts of the message boxes closed, and the answer typed into the next InputBox
    Public Messages As New List(Of String)
    Public InputAnswer As String = ""
    Private WithEvents dialogTimer As Timer
    Private savedMgls, savedLm As Object

    ''' <summary>Sets the two registry lists, then opens Form2 as the program's start does.</summary>
    Function StartProgram(ByVal mglsReg As String, ByVal lmReg As String, Optional ByVal accepted As Boolean = True) As Form1
        Messages.Clear()
        savedMgls = Registry.GetValue(MglsKey, "MGLS_LICENSE_FILE", Nothing)
        savedLm = Registry.GetValue(LmKey, "LM_LICENSE_FILE", Nothing)
        SetRegistry(MglsKey, "MGLS_LICENSE_FILE", mglsReg)
        SetRegistry(LmKey, "LM_LICENSE_FILE", lmReg)
        File.WriteAllText(Path.Combine(Application.StartupPath, "MLUv1.xml"), "<MLUv1><EULAaccepted>" & accepted & "</EULAaccepted></MLUv1>")
        'My.Application's Windows authentication mode
        Threading.Thread.CurrentPrincipal = New WindowsPrincipal(WindowsIdentity.GetCurrent())
        dialogTimer = New Timer With {.Interval = 200, .Enabled = True}
        My.MyProject.Forms.Form2.Show()
        Application.DoEvents()
        Return My.MyProject.Forms.Form1
    End Function

    ''' <summary>Closes both forms, as closing the main window does, and restores the registry.</summary>
    Sub EndProgram()
        If Not My.MyProject.Forms.Form1.IsDisposed Then My.MyProject.Forms.Form1.Close()
        If Not My.MyProject.Forms.Form2.IsDisposed Then My.MyProject.Forms.Form2.Close()
        dialogTimer.Dispose()
        SetRegistry(MglsKey, "MGLS_LICENSE_FILE", savedMgls)
        SetRegistry(LmKey, "LM_LICENSE_FILE", savedLm)
    End Sub

    Sub SetRegistry(ByVal key As String, ByVal name As String, ByVal value As Object)
        If value Is Nothing Then
            Registry.LocalMachine.CreateSubKey(key.Substring(key.IndexOf("\") + 1)).DeleteValue(name, False)
        Else
            Registry.SetValue(key, name, value)
        End If
    End Sub

    Function NodeTexts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>
    ''' Puts a notepad.exe first in PATH that copies the file it is given; the returned function waits
    ''' for that copy, reads it and puts PATH back.
    ''' </summary>
    Function WatchNotepad() As Func(Of String)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "notepadWatch")
        Dim seen As String = Path.Combine(folder, "seen")
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        Directory.CreateDirectory(folder)
        File.Delete(seen)
        File.WriteAllText(Path.Combine(folder, "notepad.exe"), "#!/bin/sh" & vbLf & "cat ""$@"" > " & seen & ".part; mv " & seen & ".part " & seen & vbLf)
        Process.Start("chmod", "+x " & folder & "/notepad.exe").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", folder & ":" & oldPath)
        Return Function()
                   Environment.SetEnvironmentVariable("PATH", oldPath)
                   For wait As Integer = 1 To 50
                       If File.Exists(seen) Then Return File.ReadAllText(seen)
                       Threading.Thread.Sleep(100)
                   Next
                   Return Nothing
               End Function
    End Function

    ''' <summary>Clicks a node with the mouse button, as TreeView does.</summary>
    Sub ClickNode(ByVal form As Form1, ByVal node As TreeNode, Optional ByVal button As MouseButtons = MouseButtons.Left, Optional ByVal clicks As Integer = 1)
        Dim onEvent As String = If(clicks = 2, "OnNodeMouseDoubleClick", "OnNodeMouseClick")
        GetType(TreeView).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.TreeView1, {New TreeNodeMouseClickEventArgs(node, button, clicks, node.Bounds.X, node.Bounds.Y)})
    End Sub

    ''' <summary>Closes each message box (keeping its text), answers each InputBox, cancels the rest.</summary>
    Private Sub dialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles dialogTimer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not dialog.Modal Then Continue For
            Dim textField = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim answerBox = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
            If textField IsNot Nothing Then
                Messages.Add(textField.GetValue(dialog))
            ElseIf answerBox IsNot Nothing And dialog.AcceptButton IsNot Nothing Then
                answerBox.Text = InputAnswer
                dialog.AcceptButton.PerformClick()
                Continue For
            End If
            dialog.Close()
        Next
    End Sub
End Module

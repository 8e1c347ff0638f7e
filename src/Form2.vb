''' <summary>
''' Reads MLUv1.xml from the startup folder and decides whether to ask for the license agreement or
''' to act as a splash before Form1. Load first fills Form1's shared paths, including lmutilLoc,
''' which runLmutil depends on. When EULAaccepted is exactly True, the agreement controls are
''' hidden, the window shrinks to 50 pixels high, and Shown opens Form1. Otherwise, accepting writes
''' True back to the XML and opens Form1, and declining closes this form.
''' </summary>
Public Class Form2
    'True once the license agreement was shown and accepted in this session
    Public EULAdisplayed As Boolean

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.rootDir = Application.StartupPath
        Form1.MLUv1Dir = Form1.rootDir
        Form1.MLUv1Loc = Form1.MLUv1Dir & "\MLUv1.xml"
        Form1.lmutilLoc = Form1.MLUv1Dir & "\Files\lmutil.exe"
        Form1.form1Title = Form1.Text
        Dim mluXml As New XmlDocument
        mluXml.Load(Form1.MLUv1Loc)
        'Once accepted, the form is only a splash screen
        If mluXml.SelectSingleNode("/MLUv1/EULAaccepted").InnerText = "True" Then
            eulaTextBox.Visible = False
            eulaAcceptButton.Visible = False
            eulaDeclineButton.Visible = False
            Me.ClientSize = New Size(Me.ClientSize.Width, 50)
        End If
    End Sub

    Private Sub Form2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Not eulaAcceptButton.Visible Then
            ' DoEvents lets the shrunken splash paint before Form1 is shown.
            Application.DoEvents()
            Form1.Show()
        End If
    End Sub

    Private Sub acceptButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eulaAcceptButton.Click
        Dim mluXml As New XmlDocument
        mluXml.Load(Form1.MLUv1Loc)
        mluXml.SelectSingleNode("/MLUv1/EULAaccepted").InnerText = "True"
        mluXml.Save(Form1.MLUv1Loc)
        EULAdisplayed = True
        Form1.Show()
    End Sub

    Private Sub declineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles eulaDeclineButton.Click
        Me.Close()
    End Sub
End Class

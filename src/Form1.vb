Imports System.Security.Principal
Imports System.IO
Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared with no type, so it is Object and holds whatever is assigned; comparisons against
    ''' it are resolved late, at run time.
    ''' </summary>
    Private arch 'architecture
    Private position As Point
    ''' <summary>
    ''' Also typed as Object, for the same reason as arch.
    ''' </summary>
    Public form1Title
    Public rootDir As String
    Public MLUv1Dir As String 'directory of MLUv1.xml file
    Public MLUv1Loc As String 'full location (path and filename) of MLUv1.xml location
    Public lmutilLoc As String 'location of lmutil

    'information about TreeView Parent and Child Nodes and Formation of Variables in Environ.
    Public activeNodeText As String
    ''' <summary>
    ''' An Integer starts at 0, which is also a valid node index, so the value alone cannot tell
    ''' "nothing selected yet" from "first node".
    ''' </summary>
    Public activeNodeIndex As Integer
    ''' <summary>
    ''' Starts at 0 like activeNodeIndex, with the same ambiguity.
    ''' </summary>
    Public activeNodeParentIndex As Integer
    ''' <summary>
    ''' Nothing until assigned; callers that compare it to a string before a selection is made get a
    ''' comparison with Nothing.
    ''' </summary>
    Public activeNodeParentName As String

    'tooltip creator - for checkbox
    Private toolTip1 As New ToolTip
    'tooltip creator - for install licData
    Private toolTipInstallLicTreeview As New ToolTip
    'node under the mouse in the treeview
    Private hoveredNode As TreeNode

    'creates array to populate TreeView
    Public formLicArray(5)() As String

    'creates array for app to read and create Environ.
    Public envLicNamesShort(5) As String
    ''' <summary>
    ''' Six empty names, like envLicNamesShort, until populateLicHeadingNames fills both arrays.
    ''' </summary>
    Public envLicNamesLong(5) As String

    'other global variables
    Public defaultFlexNetExists As Boolean
    ''' <summary>
    ''' Defaults to False, so code that reads it before it is set treats the process as non-admin.
    ''' </summary>
    Public isAdmin As Boolean

    'install license variable to differentiate between nodes
    Public licInstallFlag As Boolean

    ''' <summary>
    ''' Nothing until a node has been stored, so every use must check for Nothing first.
    ''' </summary>
    Private m_OldSelectNode As TreeNode
    ''' <summary>
    ''' Nothing until a node has been stored; a TreeNode can belong to only one tree at a time.
    ''' </summary>
    Private heldTreeNode As TreeNode

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees MyBase.Dispose always runs, even if disposing a component throws,
        ' so the form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched then. components stays Nothing when the designer added nothing that
            ' needs a container, so it is checked before use.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs whether or not components existed, and for both the explicit and the
            ' finalizer path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class 'end Form1

' Extends TreeView so that a double click on a node's check box toggles it exactly once. It can
' also spread check changes to ancestors or descendants. WndProc catches that double click,
' hit-tests for the state image, raises BeforeCheck and AfterCheck itself with ByMouse, and drops
' the message. OnAfterCheck then propagates the change. The checks it sets fire AfterCheck again
' with Unknown action, which returns early, so propagation does not recurse.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<DesignerCategory("Code")> _
Public Class DoubleClickCheckTreeView
    Inherits TreeView

    Public Sub New()
        AutoCheckParents = False
        AutoCheckChildren = False
    End Sub

    <Category("Behavior"), DefaultValue(False)> _
    Public Property AutoCheckParents As Boolean

    <Category("Behavior"), DefaultValue(False)> _
    Public Property AutoCheckChildren As Boolean

#Region "Disable [+/-] on double click"

    <DllImport("user32.dll")> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
    End Function

    Private Const TVM_SETEXTENDEDSTYLE As Integer = &H1100 + 44
    Private Const TVM_GETEXTENDEDSTYLE As Integer = &H1100 + 45
    Private Const TVS_EX_DOUBLEBUFFER As Integer = &H4
    Private Const WM_LBUTTONDBLCLK As Integer = &H203

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        ' Mask and value are both the double-buffer bit, so only that extended style changes.
        SendMessage(MyBase.Handle, TVM_SETEXTENDEDSTYLE, CType(TVS_EX_DOUBLEBUFFER, IntPtr), CType(TVS_EX_DOUBLEBUFFER, IntPtr))
        MyBase.OnHandleCreated(e)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_LBUTTONDBLCLK AndAlso CheckBoxes Then
            ' LParam holds client coordinates: the low 16 bits are x and the high 16 bits are y,
            ' so &H500020 gives x=32, y=80.
            Dim x As Integer = m.LParam.ToInt32() And &HFFFF
            Dim y As Integer = (m.LParam.ToInt32() >> 16) And &HFFFF
            Dim hitInfo As TreeViewHitTestInfo = HitTest(x, y)

            If hitInfo.Node IsNot Nothing AndAlso hitInfo.Location = TreeViewHitTestLocations.StateImage Then
                ' ByMouse makes handlers and OnAfterCheck treat this as a user click. A BeforeCheck
                ' handler that sets Cancel keeps the node as it was.
                Dim BeforeCheck As New TreeViewCancelEventArgs(hitInfo.Node, False, TreeViewAction.ByMouse)
                OnBeforeCheck(BeforeCheck)
                If Not BeforeCheck.Cancel Then
                    hitInfo.Node.Checked = Not hitInfo.Node.Checked
                    OnAfterCheck(New TreeViewEventArgs(hitInfo.Node, TreeViewAction.ByMouse))
                End If

                ' Skipping MyBase.WndProc keeps the native control from also handling this double
                ' click.
                m.Result = IntPtr.Zero
                Return
            End If
        End If

        MyBase.WndProc(m)

    End Sub

#End Region

    Protected Overrides Sub OnAfterCheck(ByVal e As TreeViewEventArgs)
        MyBase.OnAfterCheck(e)
        ' Programmatic Checked changes, including the ones made below, arrive with Unknown action
        ' and stop here.
        If e.Action = TreeViewAction.Unknown OrElse Not (CheckBoxes) Then Return

        If AutoCheckParents Then
            Dim parent As TreeNode = e.Node.Parent
            While parent IsNot Nothing
                ' A parent is checked when any direct child is, and the next ancestor is then
                ' recomputed from it.
                parent.Checked = parent.Nodes.Cast(Of TreeNode)().Any(Function(x) x.Checked)
                parent = parent.Parent
            End While
        End If

        If AutoCheckChildren Then
            ' GetNodes yields all descendants depth-first, so the whole subtree takes the node's
            ' new state.
            For Each n As TreeNode In GetNodes(e.Node)
                n.Checked = e.Node.Checked
            Next
        End If
    End Sub

    Private Iterator Function GetNodes(ByVal node As TreeNode) As IEnumerable(Of TreeNode)
        For Each subNode As TreeNode In node.Nodes
            Yield subNode

            For Each subSubNode As TreeNode In GetNodes(subNode)
                Yield subSubNode
            Next
        Next
    End Function

End Class

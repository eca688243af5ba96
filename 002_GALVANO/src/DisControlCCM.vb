' Designer half of a Windows Forms user control. It declares the WithEvents menu items, toolbar
' buttons and NeedleDisplay, and the state fields: a list of DispensingCCM, a user level, a
' pending TreeNode, an enable flag and a selection index. Dispose releases the designer's
' components container before the base control.
Imports System.ComponentModel
Imports System.Management

Imports QuintinAvision
Imports System.Timers
Imports CSharpDotNet
Imports Garretor.Repository
Imports KT_Viewer

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DisControlCCM
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, Handles-clause methods follow whichever object is
    ''' currently assigned to each field.
    ''' </summary>
    Friend WithEvents 下移ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 恢复ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重做ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 插入剪贴板ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 移动到ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 向上移动到 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 向下移动到 As System.Windows.Forms.ToolStripButton
    Friend WithEvents NeedleDisplay1 As NeedleDisplay
    Friend WithEvents 显示切换 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Created with the control, so it starts empty rather than Nothing.
    ''' </summary>
    Public DisList As New List(Of DispensingCCM)


    ''' <summary>
    ''' Starts at _User.操作员 until callers assign another level.
    ''' </summary>
    Public UserDJ As _User = _User.操作员

    ''' <summary>
    ''' Stays Nothing until a node is assigned.
    ''' </summary>
    Private PasteNode As TreeNode

    Private EnabledChangeEN As Boolean = True

    ''' <summary>
    ''' Defaults to 0.
    ''' </summary>
    Private MyDisSelect As Integer

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees MyBase.Dispose runs even if disposing the components throws.
        Try
            ' When disposing is False (finalizer path), managed components are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace

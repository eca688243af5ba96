Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class InterfaceCounter
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceCounter))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel2, resources.GetString("TableLayoutPanel2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, "MyNumericUpDown2")
        Me.MyNumericUpDown2.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown2.ClickEdit = True
        Me.MyNumericUpDown2.EEnabled = True
        Me.MyNumericUpDown2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown2.Manual = False
        Me.MyNumericUpDown2.ManualNum = 0
        Me.MyNumericUpDown2.MaxDifferent = 0R
        Me.MyNumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown2, resources.GetString("MyNumericUpDown2.ToolTip"))
        Me.MyNumericUpDown2.UserNum = Module1._User.操作员
        Me.MyNumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, "MyNumericUpDown1")
        Me.MyNumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown1.ClickEdit = True
        Me.MyNumericUpDown1.EEnabled = True
        Me.MyNumericUpDown1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown1.Manual = False
        Me.MyNumericUpDown1.ManualNum = 0
        Me.MyNumericUpDown1.MaxDifferent = 0R
        Me.MyNumericUpDown1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown1, resources.GetString("MyNumericUpDown1.ToolTip"))
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
        '
        'InterfaceCounter
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceCounter"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents MyNumericUpDown2 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown1 As MyNumericUpDown
End Class
End Namespace

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceJudge
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceJudge))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyNumericUpDown1 = New MyNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown2 = New MyNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown3 = New MyNumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown5 = New MyNumericUpDown()
        Me.MyNumericUpDown4 = New MyNumericUpDown()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 1, 3)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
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
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
        Me.MyNumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        Me.MyNumericUpDown2.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.TabStop = False
        Me.MyNumericUpDown2.UserNum = Module1._User.操作员
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'MyNumericUpDown3
        '
        resources.ApplyResources(Me.MyNumericUpDown3, "MyNumericUpDown3")
        Me.MyNumericUpDown3.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown3.ClickEdit = True
        Me.MyNumericUpDown3.EEnabled = True
        Me.MyNumericUpDown3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown3.Manual = False
        Me.MyNumericUpDown3.ManualNum = 0
        Me.MyNumericUpDown3.MaxDifferent = 0R
        Me.MyNumericUpDown3.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.TabStop = False
        Me.MyNumericUpDown3.UserNum = Module1._User.操作员
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'MyNumericUpDown5
        '
        resources.ApplyResources(Me.MyNumericUpDown5, "MyNumericUpDown5")
        Me.MyNumericUpDown5.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown5.ClickEdit = True
        Me.MyNumericUpDown5.EEnabled = True
        Me.MyNumericUpDown5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown5.Manual = False
        Me.MyNumericUpDown5.ManualNum = 0
        Me.MyNumericUpDown5.MaxDifferent = 0R
        Me.MyNumericUpDown5.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.TabStop = False
        Me.MyNumericUpDown5.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown4
        '
        resources.ApplyResources(Me.MyNumericUpDown4, "MyNumericUpDown4")
        Me.MyNumericUpDown4.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown4.ClickEdit = True
        Me.MyNumericUpDown4.EEnabled = True
        Me.MyNumericUpDown4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown4.Manual = False
        Me.MyNumericUpDown4.ManualNum = 0
        Me.MyNumericUpDown4.MaxDifferent = 0R
        Me.MyNumericUpDown4.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.TabStop = False
        Me.MyNumericUpDown4.UserNum = Module1._User.操作员
        '
        'InterfaceJudge
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceJudge"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents MyNumericUpDown1 As MyNumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents MyNumericUpDown2 As MyNumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents MyNumericUpDown3 As MyNumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents MyNumericUpDown5 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown4 As MyNumericUpDown
End Class
End Namespace

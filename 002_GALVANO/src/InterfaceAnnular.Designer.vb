Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceAnnular
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceAnnular))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown8 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown9 = New GALVANO.MyNumericUpDown()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel2.Controls.Add(Me.Label101, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label102, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label103, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown6, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label104, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label105, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label106, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown7, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown8, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown9, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label107, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label108, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label109, 5, 2)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.ToolTip1.SetToolTip(Me.TableLayoutPanel2, resources.GetString("TableLayoutPanel2.ToolTip"))
        '
        'Label101
        '
        resources.ApplyResources(Me.Label101, "Label101")
        Me.Label101.Name = "Label101"
        Me.ToolTip1.SetToolTip(Me.Label101, resources.GetString("Label101.ToolTip"))
        '
        'Label102
        '
        resources.ApplyResources(Me.Label102, "Label102")
        Me.Label102.Name = "Label102"
        Me.ToolTip1.SetToolTip(Me.Label102, resources.GetString("Label102.ToolTip"))
        '
        'Label103
        '
        resources.ApplyResources(Me.Label103, "Label103")
        Me.Label103.Name = "Label103"
        Me.ToolTip1.SetToolTip(Me.Label103, resources.GetString("Label103.ToolTip"))
        '
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, "MyNumericUpDown1")
        Me.MyNumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown1.ClickEdit = True
        Me.MyNumericUpDown1.DecimalPlaces = 4
        Me.MyNumericUpDown1.EEnabled = True
        Me.MyNumericUpDown1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown1.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown1.Manual = False
        Me.MyNumericUpDown1.ManualNum = 0
        Me.MyNumericUpDown1.MaxDifferent = 0R
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown1, resources.GetString("MyNumericUpDown1.ToolTip"))
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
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
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.ToolTip1.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, "MyNumericUpDown2")
        Me.MyNumericUpDown2.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown2.ClickEdit = True
        Me.MyNumericUpDown2.DecimalPlaces = 4
        Me.MyNumericUpDown2.EEnabled = True
        Me.MyNumericUpDown2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown2.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown2.Manual = False
        Me.MyNumericUpDown2.ManualNum = 0
        Me.MyNumericUpDown2.MaxDifferent = 0R
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown2, resources.GetString("MyNumericUpDown2.ToolTip"))
        Me.MyNumericUpDown2.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown3
        '
        resources.ApplyResources(Me.MyNumericUpDown3, "MyNumericUpDown3")
        Me.MyNumericUpDown3.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown3.ClickEdit = True
        Me.MyNumericUpDown3.DecimalPlaces = 4
        Me.MyNumericUpDown3.EEnabled = True
        Me.MyNumericUpDown3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown3.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown3.Manual = False
        Me.MyNumericUpDown3.ManualNum = 0
        Me.MyNumericUpDown3.MaxDifferent = 0R
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown3, resources.GetString("MyNumericUpDown3.ToolTip"))
        Me.MyNumericUpDown3.UserNum = Module1._User.操作员
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'MyNumericUpDown4
        '
        resources.ApplyResources(Me.MyNumericUpDown4, "MyNumericUpDown4")
        Me.MyNumericUpDown4.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown4.ClickEdit = True
        Me.MyNumericUpDown4.DecimalPlaces = 2
        Me.MyNumericUpDown4.EEnabled = True
        Me.MyNumericUpDown4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown4.Manual = False
        Me.MyNumericUpDown4.ManualNum = 0
        Me.MyNumericUpDown4.MaxDifferent = 0R
        Me.MyNumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown4, resources.GetString("MyNumericUpDown4.ToolTip"))
        Me.MyNumericUpDown4.UserNum = Module1._User.操作员
        Me.MyNumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 131072})
        '
        'MyNumericUpDown5
        '
        resources.ApplyResources(Me.MyNumericUpDown5, "MyNumericUpDown5")
        Me.MyNumericUpDown5.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown5.ClickEdit = True
        Me.MyNumericUpDown5.DecimalPlaces = 2
        Me.MyNumericUpDown5.EEnabled = True
        Me.MyNumericUpDown5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown5.Manual = False
        Me.MyNumericUpDown5.ManualNum = 0
        Me.MyNumericUpDown5.MaxDifferent = 0R
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown5, resources.GetString("MyNumericUpDown5.ToolTip"))
        Me.MyNumericUpDown5.UserNum = Module1._User.操作员
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.ToolTip1.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'MyNumericUpDown6
        '
        resources.ApplyResources(Me.MyNumericUpDown6, "MyNumericUpDown6")
        Me.MyNumericUpDown6.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown6.ClickEdit = True
        Me.MyNumericUpDown6.EEnabled = True
        Me.MyNumericUpDown6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown6.Manual = False
        Me.MyNumericUpDown6.ManualNum = 0
        Me.MyNumericUpDown6.MaxDifferent = 0R
        Me.MyNumericUpDown6.Maximum = New Decimal(New Integer() {10000000, 0, 0, 0})
        Me.MyNumericUpDown6.Name = "MyNumericUpDown6"
        Me.MyNumericUpDown6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown6, resources.GetString("MyNumericUpDown6.ToolTip"))
        Me.MyNumericUpDown6.UserNum = Module1._User.操作员
        '
        'Label104
        '
        resources.ApplyResources(Me.Label104, "Label104")
        Me.Label104.Name = "Label104"
        Me.ToolTip1.SetToolTip(Me.Label104, resources.GetString("Label104.ToolTip"))
        '
        'Label105
        '
        resources.ApplyResources(Me.Label105, "Label105")
        Me.Label105.Name = "Label105"
        Me.ToolTip1.SetToolTip(Me.Label105, resources.GetString("Label105.ToolTip"))
        '
        'Label106
        '
        resources.ApplyResources(Me.Label106, "Label106")
        Me.Label106.Name = "Label106"
        Me.ToolTip1.SetToolTip(Me.Label106, resources.GetString("Label106.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.ToolTip1.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, "MyNumericUpDown7")
        Me.MyNumericUpDown7.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown7.ClickEdit = True
        Me.MyNumericUpDown7.DecimalPlaces = 4
        Me.MyNumericUpDown7.EEnabled = True
        Me.MyNumericUpDown7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown7.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown7.Manual = False
        Me.MyNumericUpDown7.ManualNum = 0
        Me.MyNumericUpDown7.MaxDifferent = 0R
        Me.MyNumericUpDown7.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown7.Name = "MyNumericUpDown7"
        Me.MyNumericUpDown7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown7, resources.GetString("MyNumericUpDown7.ToolTip"))
        Me.MyNumericUpDown7.UserNum = Module1._User.操作员
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.ToolTip1.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.ToolTip1.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'MyNumericUpDown8
        '
        resources.ApplyResources(Me.MyNumericUpDown8, "MyNumericUpDown8")
        Me.MyNumericUpDown8.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown8.ClickEdit = True
        Me.MyNumericUpDown8.DecimalPlaces = 4
        Me.MyNumericUpDown8.EEnabled = True
        Me.MyNumericUpDown8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown8.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown8.Manual = False
        Me.MyNumericUpDown8.ManualNum = 0
        Me.MyNumericUpDown8.MaxDifferent = 0R
        Me.MyNumericUpDown8.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.MyNumericUpDown8.Name = "MyNumericUpDown8"
        Me.MyNumericUpDown8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown8, resources.GetString("MyNumericUpDown8.ToolTip"))
        Me.MyNumericUpDown8.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown9
        '
        resources.ApplyResources(Me.MyNumericUpDown9, "MyNumericUpDown9")
        Me.MyNumericUpDown9.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown9.ClickEdit = True
        Me.MyNumericUpDown9.DecimalPlaces = 4
        Me.MyNumericUpDown9.EEnabled = True
        Me.MyNumericUpDown9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown9.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.MyNumericUpDown9.Manual = False
        Me.MyNumericUpDown9.ManualNum = 0
        Me.MyNumericUpDown9.MaxDifferent = 0R
        Me.MyNumericUpDown9.Maximum = New Decimal(New Integer() {360, 0, 0, 0})
        Me.MyNumericUpDown9.Name = "MyNumericUpDown9"
        Me.MyNumericUpDown9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.MyNumericUpDown9, resources.GetString("MyNumericUpDown9.ToolTip"))
        Me.MyNumericUpDown9.UserNum = Module1._User.操作员
        '
        'Label107
        '
        resources.ApplyResources(Me.Label107, "Label107")
        Me.Label107.Name = "Label107"
        Me.ToolTip1.SetToolTip(Me.Label107, resources.GetString("Label107.ToolTip"))
        '
        'Label108
        '
        resources.ApplyResources(Me.Label108, "Label108")
        Me.Label108.Name = "Label108"
        Me.ToolTip1.SetToolTip(Me.Label108, resources.GetString("Label108.ToolTip"))
        '
        'Label109
        '
        resources.ApplyResources(Me.Label109, "Label109")
        Me.Label109.Name = "Label109"
        Me.ToolTip1.SetToolTip(Me.Label109, resources.GetString("Label109.ToolTip"))
        '
        'InterfaceAnnular
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceAnnular"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown1 As GALVANO.MyNumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown2 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown3 As GALVANO.MyNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown4 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown5 As GALVANO.MyNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown6 As GALVANO.MyNumericUpDown
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown7 As GALVANO.MyNumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown8 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown9 As GALVANO.MyNumericUpDown
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
End Namespace

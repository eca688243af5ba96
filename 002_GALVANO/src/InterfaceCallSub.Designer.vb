Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceCallSub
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceCallSub))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.MyComboBox1 = New GALVANO.MyComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown6, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 5, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label101, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label102, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label103, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyComboBox1, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown7, 4, 2)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'MyNumericUpDown6
        '
        resources.ApplyResources(Me.MyNumericUpDown6, "MyNumericUpDown6")
        Me.MyNumericUpDown6.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown6.ClickEdit = True
        Me.MyNumericUpDown6.DecimalPlaces = 4
        Me.MyNumericUpDown6.EEnabled = True
        Me.MyNumericUpDown6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown6.Manual = False
        Me.MyNumericUpDown6.ManualNum = 0
        Me.MyNumericUpDown6.MaxDifferent = 0.0R
        Me.MyNumericUpDown6.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MyNumericUpDown6.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.MyNumericUpDown6.Name = "MyNumericUpDown6"
        Me.MyNumericUpDown6.TabStop = False
        Me.MyNumericUpDown6.UserNum = Module1._User.操作员
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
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
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, "MyNumericUpDown1")
        Me.MyNumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown1.ClickEdit = True
        Me.MyNumericUpDown1.DecimalPlaces = 4
        Me.MyNumericUpDown1.EEnabled = True
        Me.MyNumericUpDown1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown1.Manual = False
        Me.MyNumericUpDown1.ManualNum = 0
        Me.MyNumericUpDown1.MaxDifferent = 0.0R
        Me.MyNumericUpDown1.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MyNumericUpDown1.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.TabStop = False
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, "MyNumericUpDown2")
        Me.MyNumericUpDown2.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown2.ClickEdit = True
        Me.MyNumericUpDown2.DecimalPlaces = 4
        Me.MyNumericUpDown2.EEnabled = True
        Me.MyNumericUpDown2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown2.Manual = False
        Me.MyNumericUpDown2.ManualNum = 0
        Me.MyNumericUpDown2.MaxDifferent = 0.0R
        Me.MyNumericUpDown2.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MyNumericUpDown2.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.TabStop = False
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
        Me.MyNumericUpDown3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown3.Manual = False
        Me.MyNumericUpDown3.ManualNum = 0
        Me.MyNumericUpDown3.MaxDifferent = 0.0R
        Me.MyNumericUpDown3.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MyNumericUpDown3.Minimum = New Decimal(New Integer() {500, 0, 0, -2147483648})
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.TabStop = False
        Me.MyNumericUpDown3.UserNum = Module1._User.操作员
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        Me.MyNumericUpDown4.MaxDifferent = 0.0R
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.TabStop = False
        Me.MyNumericUpDown4.UserNum = Module1._User.操作员
        '
        'Label101
        '
        resources.ApplyResources(Me.Label101, "Label101")
        Me.Label101.Name = "Label101"
        '
        'Label102
        '
        resources.ApplyResources(Me.Label102, "Label102")
        Me.Label102.Name = "Label102"
        '
        'Label103
        '
        resources.ApplyResources(Me.Label103, "Label103")
        Me.Label103.Name = "Label103"
        '
        'MyComboBox1
        '
        resources.ApplyResources(Me.MyComboBox1, "MyComboBox1")
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.EEnabled = True
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Items.AddRange(New Object() {resources.GetString("MyComboBox1.Items"), resources.GetString("MyComboBox1.Items1")})
        Me.MyComboBox1.Manual = False
        Me.MyComboBox1.ManualNum = 0
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.TabStop = False
        Me.MyComboBox1.UserNum = Module1._User.操作员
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
        Me.MyNumericUpDown5.DecimalPlaces = 4
        Me.MyNumericUpDown5.EEnabled = True
        Me.MyNumericUpDown5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown5.Manual = False
        Me.MyNumericUpDown5.ManualNum = 0
        Me.MyNumericUpDown5.MaxDifferent = 0.0R
        Me.MyNumericUpDown5.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MyNumericUpDown5.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.TabStop = False
        Me.MyNumericUpDown5.UserNum = Module1._User.操作员
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, "MyNumericUpDown7")
        Me.MyNumericUpDown7.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown7.ClickEdit = True
        Me.MyNumericUpDown7.DecimalPlaces = 4
        Me.MyNumericUpDown7.EEnabled = True
        Me.MyNumericUpDown7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown7.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MyNumericUpDown7.Manual = False
        Me.MyNumericUpDown7.ManualNum = 0
        Me.MyNumericUpDown7.MaxDifferent = 0.0R
        Me.MyNumericUpDown7.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.MyNumericUpDown7.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.MyNumericUpDown7.Name = "MyNumericUpDown7"
        Me.MyNumericUpDown7.TabStop = False
        Me.MyNumericUpDown7.UserNum = Module1._User.操作员
        '
        'InterfaceCallSub
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceCallSub"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown1 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown2 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown3 As GALVANO.MyNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown4 As GALVANO.MyNumericUpDown
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents MyComboBox1 As GALVANO.MyComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown6 As GALVANO.MyNumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown5 As GALVANO.MyNumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown7 As GALVANO.MyNumericUpDown
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
End Namespace

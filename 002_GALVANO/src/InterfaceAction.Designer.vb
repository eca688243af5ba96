Namespace GALVANO
Partial Class InterfaceAction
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceAction))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.MyNumericUpDown10 = New GALVANO.MyNumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown8 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown9 = New GALVANO.MyNumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown11 = New GALVANO.MyNumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown12 = New GALVANO.MyNumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown10, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown6, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown7, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown8, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown9, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown11, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown12, 4, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 3, 1)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'MyNumericUpDown10
        '
        resources.ApplyResources(Me.MyNumericUpDown10, "MyNumericUpDown10")
        Me.MyNumericUpDown10.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown10.ClickEdit = True
        Me.MyNumericUpDown10.EEnabled = True
        Me.MyNumericUpDown10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown10.Manual = False
        Me.MyNumericUpDown10.ManualNum = 0
        Me.MyNumericUpDown10.MaxDifferent = 0.0R
        Me.MyNumericUpDown10.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown10.Name = "MyNumericUpDown10"
        Me.MyNumericUpDown10.TabStop = False
        Me.MyNumericUpDown10.UserNum = GALVANO._User.操作员
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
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
        Me.MyNumericUpDown1.MaxDifferent = 0.0R
        Me.MyNumericUpDown1.Maximum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.MyNumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.TabStop = False
        Me.MyNumericUpDown1.UserNum = GALVANO._User.操作员
        Me.MyNumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        Me.MyNumericUpDown3.MaxDifferent = 0.0R
        Me.MyNumericUpDown3.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.TabStop = False
        Me.MyNumericUpDown3.UserNum = GALVANO._User.操作员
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
        Me.MyNumericUpDown4.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.TabStop = False
        Me.MyNumericUpDown4.UserNum = GALVANO._User.操作员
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
        Me.MyNumericUpDown5.MaxDifferent = 0.0R
        Me.MyNumericUpDown5.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.TabStop = False
        Me.MyNumericUpDown5.UserNum = GALVANO._User.操作员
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
        Me.MyNumericUpDown6.EEnabled = True
        Me.MyNumericUpDown6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown6.Manual = False
        Me.MyNumericUpDown6.ManualNum = 0
        Me.MyNumericUpDown6.MaxDifferent = 0.0R
        Me.MyNumericUpDown6.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown6.Name = "MyNumericUpDown6"
        Me.MyNumericUpDown6.TabStop = False
        Me.MyNumericUpDown6.UserNum = GALVANO._User.操作员
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, "MyNumericUpDown7")
        Me.MyNumericUpDown7.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown7.ClickEdit = True
        Me.MyNumericUpDown7.EEnabled = True
        Me.MyNumericUpDown7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown7.Manual = False
        Me.MyNumericUpDown7.ManualNum = 0
        Me.MyNumericUpDown7.MaxDifferent = 0.0R
        Me.MyNumericUpDown7.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown7.Name = "MyNumericUpDown7"
        Me.MyNumericUpDown7.TabStop = False
        Me.MyNumericUpDown7.UserNum = GALVANO._User.操作员
        '
        'MyNumericUpDown8
        '
        resources.ApplyResources(Me.MyNumericUpDown8, "MyNumericUpDown8")
        Me.MyNumericUpDown8.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown8.ClickEdit = True
        Me.MyNumericUpDown8.EEnabled = True
        Me.MyNumericUpDown8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown8.Manual = False
        Me.MyNumericUpDown8.ManualNum = 0
        Me.MyNumericUpDown8.MaxDifferent = 0.0R
        Me.MyNumericUpDown8.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown8.Name = "MyNumericUpDown8"
        Me.MyNumericUpDown8.TabStop = False
        Me.MyNumericUpDown8.UserNum = GALVANO._User.操作员
        '
        'MyNumericUpDown9
        '
        resources.ApplyResources(Me.MyNumericUpDown9, "MyNumericUpDown9")
        Me.MyNumericUpDown9.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown9.ClickEdit = True
        Me.MyNumericUpDown9.EEnabled = True
        Me.MyNumericUpDown9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown9.Manual = False
        Me.MyNumericUpDown9.ManualNum = 0
        Me.MyNumericUpDown9.MaxDifferent = 0.0R
        Me.MyNumericUpDown9.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown9.Name = "MyNumericUpDown9"
        Me.MyNumericUpDown9.TabStop = False
        Me.MyNumericUpDown9.UserNum = GALVANO._User.操作员
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'MyNumericUpDown11
        '
        resources.ApplyResources(Me.MyNumericUpDown11, "MyNumericUpDown11")
        Me.MyNumericUpDown11.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown11.ClickEdit = True
        Me.MyNumericUpDown11.EEnabled = True
        Me.MyNumericUpDown11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown11.Manual = False
        Me.MyNumericUpDown11.ManualNum = 0
        Me.MyNumericUpDown11.MaxDifferent = 0.0R
        Me.MyNumericUpDown11.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown11.Name = "MyNumericUpDown11"
        Me.MyNumericUpDown11.TabStop = False
        Me.MyNumericUpDown11.UserNum = GALVANO._User.操作员
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'MyNumericUpDown12
        '
        resources.ApplyResources(Me.MyNumericUpDown12, "MyNumericUpDown12")
        Me.MyNumericUpDown12.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown12.ClickEdit = True
        Me.MyNumericUpDown12.EEnabled = True
        Me.MyNumericUpDown12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown12.Manual = False
        Me.MyNumericUpDown12.ManualNum = 0
        Me.MyNumericUpDown12.MaxDifferent = 0.0R
        Me.MyNumericUpDown12.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MyNumericUpDown12.Name = "MyNumericUpDown12"
        Me.MyNumericUpDown12.TabStop = False
        Me.MyNumericUpDown12.UserNum = GALVANO._User.操作员
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'InterfaceAction
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceAction"
        Me.GroupBox1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MyNumericUpDown10 As GALVANO.MyNumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown1 As GALVANO.MyNumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown3 As GALVANO.MyNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown4 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown5 As GALVANO.MyNumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown6 As GALVANO.MyNumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown7 As GALVANO.MyNumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown8 As GALVANO.MyNumericUpDown
    Friend WithEvents MyNumericUpDown9 As GALVANO.MyNumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown11 As GALVANO.MyNumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown12 As GALVANO.MyNumericUpDown

End Class
End Namespace

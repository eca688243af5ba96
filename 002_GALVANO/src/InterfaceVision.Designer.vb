Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterfaceVision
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InterfaceVision))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown8 = New GALVANO.MyNumericUpDown()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown9 = New GALVANO.MyNumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown10 = New GALVANO.MyNumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown11 = New GALVANO.MyNumericUpDown()
        Me.MyButton1 = New GALVANO.MyButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.Label101)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown2)
        Me.GroupBox1.Controls.Add(Me.Label102)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown3)
        Me.GroupBox1.Controls.Add(Me.Label103)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown4)
        Me.GroupBox1.Controls.Add(Me.Label104)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown5)
        Me.GroupBox1.Controls.Add(Me.Label105)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown6)
        Me.GroupBox1.Controls.Add(Me.Label106)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown7)
        Me.GroupBox1.Controls.Add(Me.Label107)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown8)
        Me.GroupBox1.Controls.Add(Me.Label108)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.MyNumericUpDown11)
        Me.GroupBox1.Controls.Add(Me.MyButton1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, "MyNumericUpDown1")
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.DecimalPlaces = 3
        Me.MyNumericUpDown1.Increment = CDec(0.01)
        Me.MyNumericUpDown1.UserNum = Module1._User.操作员
        '
        'Label101
        '
        resources.ApplyResources(Me.Label101, "Label101")
        Me.Label101.Name = "Label101"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, "MyNumericUpDown2")
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.DecimalPlaces = 3
        Me.MyNumericUpDown2.Increment = CDec(0.01)
        Me.MyNumericUpDown2.UserNum = Module1._User.操作员
        '
        'Label102
        '
        resources.ApplyResources(Me.Label102, "Label102")
        Me.Label102.Name = "Label102"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown3
        '
        resources.ApplyResources(Me.MyNumericUpDown3, "MyNumericUpDown3")
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.DecimalPlaces = 3
        Me.MyNumericUpDown3.Increment = CDec(0.01)
        Me.MyNumericUpDown3.UserNum = Module1._User.操作员
        '
        'Label103
        '
        resources.ApplyResources(Me.Label103, "Label103")
        Me.Label103.Name = "Label103"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown4
        '
        resources.ApplyResources(Me.MyNumericUpDown4, "MyNumericUpDown4")
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.DecimalPlaces = 3
        Me.MyNumericUpDown4.Increment = CDec(0.01)
        Me.MyNumericUpDown4.UserNum = Module1._User.操作员
        '
        'Label104
        '
        resources.ApplyResources(Me.Label104, "Label104")
        Me.Label104.Name = "Label104"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown5
        '
        resources.ApplyResources(Me.MyNumericUpDown5, "MyNumericUpDown5")
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.DecimalPlaces = 3
        Me.MyNumericUpDown5.Increment = CDec(0.01)
        Me.MyNumericUpDown5.UserNum = Module1._User.操作员
        '
        'Label105
        '
        resources.ApplyResources(Me.Label105, "Label105")
        Me.Label105.Name = "Label105"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown6
        '
        resources.ApplyResources(Me.MyNumericUpDown6, "MyNumericUpDown6")
        Me.MyNumericUpDown6.Name = "MyNumericUpDown6"
        Me.MyNumericUpDown6.DecimalPlaces = 3
        Me.MyNumericUpDown6.Increment = CDec(0.01)
        Me.MyNumericUpDown6.UserNum = Module1._User.操作员
        '
        'Label106
        '
        resources.ApplyResources(Me.Label106, "Label106")
        Me.Label106.Name = "Label106"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, "MyNumericUpDown7")
        Me.MyNumericUpDown7.Name = "MyNumericUpDown7"
        Me.MyNumericUpDown7.DecimalPlaces = 2
        Me.MyNumericUpDown7.Increment = CDec(0.1)
        Me.MyNumericUpDown7.UserNum = Module1._User.操作员
        '
        'Label107
        '
        resources.ApplyResources(Me.Label107, "Label107")
        Me.Label107.Name = "Label107"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown8
        '
        resources.ApplyResources(Me.MyNumericUpDown8, "MyNumericUpDown8")
        Me.MyNumericUpDown8.Name = "MyNumericUpDown8"
        Me.MyNumericUpDown8.DecimalPlaces = 0
        Me.MyNumericUpDown8.Increment = CDec(1)
        Me.MyNumericUpDown8.UserNum = Module1._User.操作员
        '
        'Label108
        '
        resources.ApplyResources(Me.Label108, "Label108")
        Me.Label108.Name = "Label108"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown9
        '
        resources.ApplyResources(Me.MyNumericUpDown9, "MyNumericUpDown9")
        Me.MyNumericUpDown9.Name = "MyNumericUpDown9"
        Me.MyNumericUpDown9.DecimalPlaces = 0
        Me.MyNumericUpDown9.Increment = CDec(1)
        Me.MyNumericUpDown9.UserNum = Module1._User.操作员
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown10
        '
        resources.ApplyResources(Me.MyNumericUpDown10, "MyNumericUpDown10")
        Me.MyNumericUpDown10.Name = "MyNumericUpDown10"
        Me.MyNumericUpDown10.DecimalPlaces = 0
        Me.MyNumericUpDown10.Increment = CDec(1)
        Me.MyNumericUpDown10.UserNum = Module1._User.操作员
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MyNumericUpDown11
        '
        resources.ApplyResources(Me.MyNumericUpDown11, "MyNumericUpDown11")
        Me.MyNumericUpDown11.Name = "MyNumericUpDown11"
        Me.MyNumericUpDown11.DecimalPlaces = 0
        Me.MyNumericUpDown11.Increment = CDec(1)
        Me.MyNumericUpDown11.UserNum = Module1._User.操作员
        '
        'MyButton1
        '
        resources.ApplyResources(Me.MyButton1, "MyButton1")
        Me.MyButton1.Name = "MyButton1"
        '
        'InterfaceVision
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "InterfaceVision"
        CType(Me.MyNumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown1 As GALVANO.MyNumericUpDown
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown2 As GALVANO.MyNumericUpDown
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown3 As GALVANO.MyNumericUpDown
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown4 As GALVANO.MyNumericUpDown
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown5 As GALVANO.MyNumericUpDown
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown6 As GALVANO.MyNumericUpDown
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown7 As GALVANO.MyNumericUpDown
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown8 As GALVANO.MyNumericUpDown
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown9 As GALVANO.MyNumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown10 As GALVANO.MyNumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MyNumericUpDown11 As GALVANO.MyNumericUpDown
    Friend WithEvents MyButton1 As GALVANO.MyButton

End Class
End Namespace

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DJ_Edit_Form
    Inherits GALVANO.PLCForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DJ_Edit_Form))
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown13 = New GALVANO.MyNumericUpDown()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown1 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown2 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown3 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown4 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown5 = New GALVANO.MyNumericUpDown()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown6 = New GALVANO.MyNumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown7 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown8 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown9 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown10 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown11 = New GALVANO.MyNumericUpDown()
        Me.MyNumericUpDown12 = New GALVANO.MyNumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.MyNumericUpDown14 = New GALVANO.MyNumericUpDown()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PlcButton9 = New GALVANO.PLCButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PlcButton8 = New GALVANO.PLCButton()
        Me.PlcButton11 = New GALVANO.PLCButton()
        Me.PlcButton10 = New GALVANO.PLCButton()
        Me.MyComboBox1 = New GALVANO.MyComboBox()
        Me.MyButton1 = New GALVANO.MyButton()
        Me.PlcButton5 = New GALVANO.PLCButton()
        Me.PlcButton2 = New GALVANO.PLCButton()
        Me.PlcButton1 = New GALVANO.PLCButton()
        Me.PlcButton6 = New GALVANO.PLCButton()
        Me.PlcButton4 = New GALVANO.PLCButton()
        Me.PlcButton7 = New GALVANO.PLCButton()
        Me.PlcButton3 = New GALVANO.PLCButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.Button1 = New GALVANO.MyButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.导入位置1 = New GALVANO.MyButton()
        Me.导入位置2 = New GALVANO.MyButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel10.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.MyNumericUpDown13, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyNumericUpDown14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.TableLayoutPanel10, "TableLayoutPanel10")
        Me.TableLayoutPanel10.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.Button1, 1, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel10.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel2)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label114, 6, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label107, 3, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown13, 5, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label105, 3, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label101, 3, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label102, 3, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label103, 3, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label104, 3, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown1, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown2, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown3, 2, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown4, 2, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown5, 2, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label106, 3, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown6, 2, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 4, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label11, 4, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label12, 4, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label13, 4, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label9, 4, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label108, 6, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label8, 4, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label113, 6, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label111, 6, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label112, 6, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label109, 6, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label110, 6, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown7, 2, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown8, 5, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown9, 5, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown10, 5, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown11, 5, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown12, 5, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label7, 1, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Label14, 4, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.MyNumericUpDown14, 5, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 0)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label114
        '
        resources.ApplyResources(Me.Label114, "Label114")
        Me.Label114.Name = "Label114"
        '
        'Label107
        '
        resources.ApplyResources(Me.Label107, "Label107")
        Me.Label107.Name = "Label107"
        '
        'MyNumericUpDown13
        '
        resources.ApplyResources(Me.MyNumericUpDown13, "MyNumericUpDown13")
        Me.MyNumericUpDown13.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown13.ClickEdit = True
        Me.MyNumericUpDown13.DecimalPlaces = 2
        Me.MyNumericUpDown13.EEnabled = True
        Me.MyNumericUpDown13.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown13.Manual = False
        Me.MyNumericUpDown13.ManualNum = 0
        Me.MyNumericUpDown13.MaxDifferent = 0.0R
        Me.MyNumericUpDown13.Name = "MyNumericUpDown13"
        Me.MyNumericUpDown13.TabStop = False
        Me.MyNumericUpDown13.UserNum = GALVANO.Module1._User.操作员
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
        '
        'Label101
        '
        resources.ApplyResources(Me.Label101, "Label101")
        Me.Label101.Name = "Label101"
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
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'Label104
        '
        resources.ApplyResources(Me.Label104, "Label104")
        Me.Label104.Name = "Label104"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'MyNumericUpDown1
        '
        resources.ApplyResources(Me.MyNumericUpDown1, "MyNumericUpDown1")
        Me.MyNumericUpDown1.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown1.ClickEdit = True
        Me.MyNumericUpDown1.DecimalPlaces = 2
        Me.MyNumericUpDown1.EEnabled = True
        Me.MyNumericUpDown1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown1.Manual = False
        Me.MyNumericUpDown1.ManualNum = 0
        Me.MyNumericUpDown1.MaxDifferent = 0.0R
        Me.MyNumericUpDown1.Name = "MyNumericUpDown1"
        Me.MyNumericUpDown1.TabStop = False
        Me.MyNumericUpDown1.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown2
        '
        resources.ApplyResources(Me.MyNumericUpDown2, "MyNumericUpDown2")
        Me.MyNumericUpDown2.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown2.ClickEdit = True
        Me.MyNumericUpDown2.DecimalPlaces = 2
        Me.MyNumericUpDown2.EEnabled = True
        Me.MyNumericUpDown2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown2.Manual = False
        Me.MyNumericUpDown2.ManualNum = 0
        Me.MyNumericUpDown2.MaxDifferent = 0.0R
        Me.MyNumericUpDown2.Name = "MyNumericUpDown2"
        Me.MyNumericUpDown2.TabStop = False
        Me.MyNumericUpDown2.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown3
        '
        resources.ApplyResources(Me.MyNumericUpDown3, "MyNumericUpDown3")
        Me.MyNumericUpDown3.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown3.ClickEdit = True
        Me.MyNumericUpDown3.DecimalPlaces = 2
        Me.MyNumericUpDown3.EEnabled = True
        Me.MyNumericUpDown3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown3.Manual = False
        Me.MyNumericUpDown3.ManualNum = 0
        Me.MyNumericUpDown3.MaxDifferent = 0.0R
        Me.MyNumericUpDown3.Name = "MyNumericUpDown3"
        Me.MyNumericUpDown3.TabStop = False
        Me.MyNumericUpDown3.UserNum = GALVANO.Module1._User.操作员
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
        Me.MyNumericUpDown4.MaxDifferent = 0.0R
        Me.MyNumericUpDown4.Name = "MyNumericUpDown4"
        Me.MyNumericUpDown4.TabStop = False
        Me.MyNumericUpDown4.UserNum = GALVANO.Module1._User.操作员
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
        Me.MyNumericUpDown5.MaxDifferent = 0.0R
        Me.MyNumericUpDown5.Name = "MyNumericUpDown5"
        Me.MyNumericUpDown5.TabStop = False
        Me.MyNumericUpDown5.UserNum = GALVANO.Module1._User.操作员
        '
        'Label106
        '
        resources.ApplyResources(Me.Label106, "Label106")
        Me.Label106.Name = "Label106"
        '
        'MyNumericUpDown6
        '
        resources.ApplyResources(Me.MyNumericUpDown6, "MyNumericUpDown6")
        Me.MyNumericUpDown6.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown6.ClickEdit = True
        Me.MyNumericUpDown6.DecimalPlaces = 2
        Me.MyNumericUpDown6.EEnabled = True
        Me.MyNumericUpDown6.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown6.Manual = False
        Me.MyNumericUpDown6.ManualNum = 0
        Me.MyNumericUpDown6.MaxDifferent = 0.0R
        Me.MyNumericUpDown6.Name = "MyNumericUpDown6"
        Me.MyNumericUpDown6.TabStop = False
        Me.MyNumericUpDown6.UserNum = GALVANO.Module1._User.操作员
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
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label108
        '
        resources.ApplyResources(Me.Label108, "Label108")
        Me.Label108.Name = "Label108"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label113
        '
        resources.ApplyResources(Me.Label113, "Label113")
        Me.Label113.Name = "Label113"
        '
        'Label111
        '
        resources.ApplyResources(Me.Label111, "Label111")
        Me.Label111.Name = "Label111"
        '
        'Label112
        '
        resources.ApplyResources(Me.Label112, "Label112")
        Me.Label112.Name = "Label112"
        '
        'Label109
        '
        resources.ApplyResources(Me.Label109, "Label109")
        Me.Label109.Name = "Label109"
        '
        'Label110
        '
        resources.ApplyResources(Me.Label110, "Label110")
        Me.Label110.Name = "Label110"
        '
        'MyNumericUpDown7
        '
        resources.ApplyResources(Me.MyNumericUpDown7, "MyNumericUpDown7")
        Me.MyNumericUpDown7.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown7.ClickEdit = True
        Me.MyNumericUpDown7.DecimalPlaces = 2
        Me.MyNumericUpDown7.EEnabled = True
        Me.MyNumericUpDown7.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown7.Manual = False
        Me.MyNumericUpDown7.ManualNum = 0
        Me.MyNumericUpDown7.MaxDifferent = 0.0R
        Me.MyNumericUpDown7.Name = "MyNumericUpDown7"
        Me.MyNumericUpDown7.TabStop = False
        Me.MyNumericUpDown7.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown8
        '
        resources.ApplyResources(Me.MyNumericUpDown8, "MyNumericUpDown8")
        Me.MyNumericUpDown8.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown8.ClickEdit = True
        Me.MyNumericUpDown8.DecimalPlaces = 2
        Me.MyNumericUpDown8.EEnabled = True
        Me.MyNumericUpDown8.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown8.Manual = False
        Me.MyNumericUpDown8.ManualNum = 0
        Me.MyNumericUpDown8.MaxDifferent = 0.0R
        Me.MyNumericUpDown8.Name = "MyNumericUpDown8"
        Me.MyNumericUpDown8.TabStop = False
        Me.MyNumericUpDown8.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown9
        '
        resources.ApplyResources(Me.MyNumericUpDown9, "MyNumericUpDown9")
        Me.MyNumericUpDown9.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown9.ClickEdit = True
        Me.MyNumericUpDown9.DecimalPlaces = 2
        Me.MyNumericUpDown9.EEnabled = True
        Me.MyNumericUpDown9.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown9.Manual = False
        Me.MyNumericUpDown9.ManualNum = 0
        Me.MyNumericUpDown9.MaxDifferent = 0.0R
        Me.MyNumericUpDown9.Name = "MyNumericUpDown9"
        Me.MyNumericUpDown9.TabStop = False
        Me.MyNumericUpDown9.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown10
        '
        resources.ApplyResources(Me.MyNumericUpDown10, "MyNumericUpDown10")
        Me.MyNumericUpDown10.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown10.ClickEdit = True
        Me.MyNumericUpDown10.DecimalPlaces = 2
        Me.MyNumericUpDown10.EEnabled = True
        Me.MyNumericUpDown10.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown10.Manual = False
        Me.MyNumericUpDown10.ManualNum = 0
        Me.MyNumericUpDown10.MaxDifferent = 0.0R
        Me.MyNumericUpDown10.Name = "MyNumericUpDown10"
        Me.MyNumericUpDown10.TabStop = False
        Me.MyNumericUpDown10.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown11
        '
        resources.ApplyResources(Me.MyNumericUpDown11, "MyNumericUpDown11")
        Me.MyNumericUpDown11.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown11.ClickEdit = True
        Me.MyNumericUpDown11.DecimalPlaces = 2
        Me.MyNumericUpDown11.EEnabled = True
        Me.MyNumericUpDown11.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown11.Manual = False
        Me.MyNumericUpDown11.ManualNum = 0
        Me.MyNumericUpDown11.MaxDifferent = 0.0R
        Me.MyNumericUpDown11.Name = "MyNumericUpDown11"
        Me.MyNumericUpDown11.TabStop = False
        Me.MyNumericUpDown11.UserNum = GALVANO.Module1._User.操作员
        '
        'MyNumericUpDown12
        '
        resources.ApplyResources(Me.MyNumericUpDown12, "MyNumericUpDown12")
        Me.MyNumericUpDown12.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown12.ClickEdit = True
        Me.MyNumericUpDown12.DecimalPlaces = 2
        Me.MyNumericUpDown12.EEnabled = True
        Me.MyNumericUpDown12.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown12.Manual = False
        Me.MyNumericUpDown12.ManualNum = 0
        Me.MyNumericUpDown12.MaxDifferent = 0.0R
        Me.MyNumericUpDown12.Name = "MyNumericUpDown12"
        Me.MyNumericUpDown12.TabStop = False
        Me.MyNumericUpDown12.UserNum = GALVANO.Module1._User.操作员
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'MyNumericUpDown14
        '
        resources.ApplyResources(Me.MyNumericUpDown14, "MyNumericUpDown14")
        Me.MyNumericUpDown14.BackColor = System.Drawing.SystemColors.Window
        Me.MyNumericUpDown14.ClickEdit = True
        Me.MyNumericUpDown14.DecimalPlaces = 2
        Me.MyNumericUpDown14.EEnabled = True
        Me.MyNumericUpDown14.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.MyNumericUpDown14.Manual = False
        Me.MyNumericUpDown14.ManualNum = 0
        Me.MyNumericUpDown14.MaxDifferent = 0.0R
        Me.MyNumericUpDown14.Name = "MyNumericUpDown14"
        Me.MyNumericUpDown14.TabStop = False
        Me.MyNumericUpDown14.UserNum = GALVANO.Module1._User.操作员
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PlcButton9)
        Me.Panel2.Controls.Add(Me.PlcButton8)
        Me.Panel2.Controls.Add(Me.PlcButton11)
        Me.Panel2.Controls.Add(Me.PlcButton10)
        Me.Panel2.Controls.Add(Me.MyComboBox1)
        Me.Panel2.Controls.Add(Me.MyButton1)
        Me.Panel2.Controls.Add(Me.PlcButton5)
        Me.Panel2.Controls.Add(Me.PlcButton2)
        Me.Panel2.Controls.Add(Me.PlcButton1)
        Me.Panel2.Controls.Add(Me.PlcButton6)
        Me.Panel2.Controls.Add(Me.PlcButton4)
        Me.Panel2.Controls.Add(Me.PlcButton7)
        Me.Panel2.Controls.Add(Me.PlcButton3)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Me.TableLayoutPanel2.SetRowSpan(Me.Panel2, 7)
        '
        'PlcButton9
        '
        Me.PlcButton9.Affirm = False
        resources.ApplyResources(Me.PlcButton9, "PlcButton9")
        Me.PlcButton9.Door = True
        Me.PlcButton9.DoorNum = CType(0, Short)
        Me.PlcButton9.EEnabled = True
        Me.PlcButton9.ImageKeyNum = 6
        Me.PlcButton9.ImageList = Me.ImageList1
        Me.PlcButton9.Manual = True
        Me.PlcButton9.ManualNum = 0
        Me.PlcButton9.Name = "PlcButton9"
        Me.PlcButton9.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton9.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton9.RAddr = 0
        Me.PlcButton9.Reverse = False
        Me.PlcButton9.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton9.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton9.StickHeight = 0
        Me.PlcButton9.StrDatabaseEN = False
        Me.PlcButton9.TabStop = False
        Me.PlcButton9.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton9.UseVisualStyleBackColor = True
        Me.PlcButton9.WAddr = 0
        Me.PlcButton9.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "向上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(1, "向上ON.bmp")
        Me.ImageList1.Images.SetKeyName(2, "向下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(3, "向下ON.bmp")
        Me.ImageList1.Images.SetKeyName(4, "向左OFF.bmp")
        Me.ImageList1.Images.SetKeyName(5, "向左ON.bmp")
        Me.ImageList1.Images.SetKeyName(6, "向右OFF.bmp")
        Me.ImageList1.Images.SetKeyName(7, "向右ON.bmp")
        Me.ImageList1.Images.SetKeyName(8, "左上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(9, "左上ON.bmp")
        Me.ImageList1.Images.SetKeyName(10, "左下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(11, "左下ON.bmp")
        Me.ImageList1.Images.SetKeyName(12, "右上OFF.bmp")
        Me.ImageList1.Images.SetKeyName(13, "右上ON.bmp")
        Me.ImageList1.Images.SetKeyName(14, "右下OFF.bmp")
        Me.ImageList1.Images.SetKeyName(15, "右下ON.bmp")
        '
        'PlcButton8
        '
        Me.PlcButton8.Affirm = False
        resources.ApplyResources(Me.PlcButton8, "PlcButton8")
        Me.PlcButton8.Door = True
        Me.PlcButton8.DoorNum = CType(0, Short)
        Me.PlcButton8.EEnabled = True
        Me.PlcButton8.ImageKeyNum = 4
        Me.PlcButton8.ImageList = Me.ImageList1
        Me.PlcButton8.Manual = True
        Me.PlcButton8.ManualNum = 0
        Me.PlcButton8.Name = "PlcButton8"
        Me.PlcButton8.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton8.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton8.RAddr = 0
        Me.PlcButton8.Reverse = False
        Me.PlcButton8.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton8.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton8.StickHeight = 0
        Me.PlcButton8.StrDatabaseEN = False
        Me.PlcButton8.TabStop = False
        Me.PlcButton8.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton8.UseVisualStyleBackColor = True
        Me.PlcButton8.WAddr = 0
        Me.PlcButton8.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButton11
        '
        Me.PlcButton11.Affirm = False
        resources.ApplyResources(Me.PlcButton11, "PlcButton11")
        Me.PlcButton11.Door = True
        Me.PlcButton11.DoorNum = CType(0, Short)
        Me.PlcButton11.EEnabled = True
        Me.PlcButton11.ImageKeyNum = 6
        Me.PlcButton11.ImageList = Me.ImageList1
        Me.PlcButton11.Manual = True
        Me.PlcButton11.ManualNum = 0
        Me.PlcButton11.Name = "PlcButton11"
        Me.PlcButton11.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton11.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton11.RAddr = 0
        Me.PlcButton11.Reverse = False
        Me.PlcButton11.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton11.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton11.StickHeight = 0
        Me.PlcButton11.StrDatabaseEN = False
        Me.PlcButton11.TabStop = False
        Me.PlcButton11.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton11.UseVisualStyleBackColor = True
        Me.PlcButton11.WAddr = 0
        Me.PlcButton11.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton10
        '
        Me.PlcButton10.Affirm = False
        resources.ApplyResources(Me.PlcButton10, "PlcButton10")
        Me.PlcButton10.Door = True
        Me.PlcButton10.DoorNum = CType(0, Short)
        Me.PlcButton10.EEnabled = True
        Me.PlcButton10.ImageKeyNum = 4
        Me.PlcButton10.ImageList = Me.ImageList1
        Me.PlcButton10.Manual = True
        Me.PlcButton10.ManualNum = 0
        Me.PlcButton10.Name = "PlcButton10"
        Me.PlcButton10.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton10.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton10.RAddr = 0
        Me.PlcButton10.Reverse = False
        Me.PlcButton10.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton10.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton10.StickHeight = 0
        Me.PlcButton10.StrDatabaseEN = False
        Me.PlcButton10.TabStop = False
        Me.PlcButton10.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton10.UseVisualStyleBackColor = True
        Me.PlcButton10.WAddr = 0
        Me.PlcButton10.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'MyComboBox1
        '
        resources.ApplyResources(Me.MyComboBox1, "MyComboBox1")
        Me.MyComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MyComboBox1.EEnabled = True
        Me.MyComboBox1.FormattingEnabled = True
        Me.MyComboBox1.Manual = False
        Me.MyComboBox1.ManualNum = 0
        Me.MyComboBox1.Name = "MyComboBox1"
        Me.MyComboBox1.TabStop = False
        Me.MyComboBox1.UserNum = GALVANO.Module1._User.操作员
        '
        'MyButton1
        '
        resources.ApplyResources(Me.MyButton1, "MyButton1")
        Me.MyButton1.Door = True
        Me.MyButton1.DoorNum = CType(0, Short)
        Me.MyButton1.EEnabled = True
        Me.MyButton1.Manual = True
        Me.MyButton1.ManualNum = 0
        Me.MyButton1.Name = "MyButton1"
        Me.MyButton1.TabStop = False
        Me.MyButton1.UserNum = GALVANO.Module1._User.操作员
        Me.MyButton1.UseVisualStyleBackColor = True
        '
        'PlcButton5
        '
        Me.PlcButton5.Affirm = False
        resources.ApplyResources(Me.PlcButton5, "PlcButton5")
        Me.PlcButton5.Door = True
        Me.PlcButton5.DoorNum = CType(0, Short)
        Me.PlcButton5.EEnabled = True
        Me.PlcButton5.ImageKeyNum = 0
        Me.PlcButton5.ImageList = Me.ImageList1
        Me.PlcButton5.Manual = True
        Me.PlcButton5.ManualNum = 0
        Me.PlcButton5.Name = "PlcButton5"
        Me.PlcButton5.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton5.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton5.RAddr = 0
        Me.PlcButton5.Reverse = False
        Me.PlcButton5.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton5.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton5.StickHeight = 0
        Me.PlcButton5.StrDatabaseEN = False
        Me.PlcButton5.TabStop = False
        Me.PlcButton5.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton5.UseVisualStyleBackColor = True
        Me.PlcButton5.WAddr = 0
        Me.PlcButton5.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButton2
        '
        Me.PlcButton2.Affirm = False
        resources.ApplyResources(Me.PlcButton2, "PlcButton2")
        Me.PlcButton2.Door = True
        Me.PlcButton2.DoorNum = CType(0, Short)
        Me.PlcButton2.EEnabled = True
        Me.PlcButton2.ImageKeyNum = 6
        Me.PlcButton2.ImageList = Me.ImageList1
        Me.PlcButton2.Manual = True
        Me.PlcButton2.ManualNum = 0
        Me.PlcButton2.Name = "PlcButton2"
        Me.PlcButton2.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton2.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton2.RAddr = 0
        Me.PlcButton2.Reverse = False
        Me.PlcButton2.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton2.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton2.StickHeight = 0
        Me.PlcButton2.StrDatabaseEN = False
        Me.PlcButton2.TabStop = False
        Me.PlcButton2.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton2.UseVisualStyleBackColor = True
        Me.PlcButton2.WAddr = 0
        Me.PlcButton2.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton1
        '
        Me.PlcButton1.Affirm = False
        resources.ApplyResources(Me.PlcButton1, "PlcButton1")
        Me.PlcButton1.Door = True
        Me.PlcButton1.DoorNum = CType(0, Short)
        Me.PlcButton1.EEnabled = True
        Me.PlcButton1.ImageKeyNum = 4
        Me.PlcButton1.ImageList = Me.ImageList1
        Me.PlcButton1.Manual = True
        Me.PlcButton1.ManualNum = 0
        Me.PlcButton1.Name = "PlcButton1"
        Me.PlcButton1.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton1.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton1.RAddr = 0
        Me.PlcButton1.Reverse = False
        Me.PlcButton1.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton1.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton1.StickHeight = 0
        Me.PlcButton1.StrDatabaseEN = False
        Me.PlcButton1.TabStop = False
        Me.PlcButton1.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton1.UseVisualStyleBackColor = True
        Me.PlcButton1.WAddr = 0
        Me.PlcButton1.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'PlcButton6
        '
        Me.PlcButton6.Affirm = False
        resources.ApplyResources(Me.PlcButton6, "PlcButton6")
        Me.PlcButton6.Door = True
        Me.PlcButton6.DoorNum = CType(0, Short)
        Me.PlcButton6.EEnabled = True
        Me.PlcButton6.ImageKeyNum = 2
        Me.PlcButton6.ImageList = Me.ImageList1
        Me.PlcButton6.Manual = True
        Me.PlcButton6.ManualNum = 0
        Me.PlcButton6.Name = "PlcButton6"
        Me.PlcButton6.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton6.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton6.RAddr = 0
        Me.PlcButton6.Reverse = False
        Me.PlcButton6.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton6.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton6.StickHeight = 0
        Me.PlcButton6.StrDatabaseEN = False
        Me.PlcButton6.TabStop = False
        Me.PlcButton6.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton6.UseVisualStyleBackColor = True
        Me.PlcButton6.WAddr = 0
        Me.PlcButton6.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton4
        '
        Me.PlcButton4.Affirm = False
        resources.ApplyResources(Me.PlcButton4, "PlcButton4")
        Me.PlcButton4.Door = True
        Me.PlcButton4.DoorNum = CType(0, Short)
        Me.PlcButton4.EEnabled = True
        Me.PlcButton4.ImageKeyNum = 0
        Me.PlcButton4.ImageList = Me.ImageList1
        Me.PlcButton4.Manual = True
        Me.PlcButton4.ManualNum = 0
        Me.PlcButton4.Name = "PlcButton4"
        Me.PlcButton4.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton4.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton4.RAddr = 0
        Me.PlcButton4.Reverse = False
        Me.PlcButton4.RType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        Me.PlcButton4.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton4.StickHeight = 0
        Me.PlcButton4.StrDatabaseEN = False
        Me.PlcButton4.TabStop = False
        Me.PlcButton4.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton4.UseVisualStyleBackColor = True
        Me.PlcButton4.WAddr = 0
        Me.PlcButton4.WType = GALVANO.Module1.Bit_Type.Axis_JOG_P
        '
        'PlcButton7
        '
        Me.PlcButton7.Affirm = False
        resources.ApplyResources(Me.PlcButton7, "PlcButton7")
        Me.PlcButton7.Door = True
        Me.PlcButton7.DoorNum = CType(0, Short)
        Me.PlcButton7.EEnabled = True
        Me.PlcButton7.ImageKeyNum = 4
        Me.PlcButton7.Manual = True
        Me.PlcButton7.ManualNum = 0
        Me.PlcButton7.Name = "PlcButton7"
        Me.PlcButton7.OffColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton7.OnColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PlcButton7.RAddr = 0
        Me.PlcButton7.Reverse = False
        Me.PlcButton7.RType = GALVANO.Module1.Bit_Type.Axis_JOG_Fast
        Me.PlcButton7.SetType = GALVANO.Module1._SetType.切换开关
        Me.PlcButton7.StickHeight = 4
        Me.PlcButton7.StrDatabaseEN = False
        Me.PlcButton7.TabStop = False
        Me.PlcButton7.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton7.UseVisualStyleBackColor = True
        Me.PlcButton7.WAddr = 0
        Me.PlcButton7.WType = GALVANO.Module1.Bit_Type.Axis_JOG_Fast
        '
        'PlcButton3
        '
        Me.PlcButton3.Affirm = False
        resources.ApplyResources(Me.PlcButton3, "PlcButton3")
        Me.PlcButton3.Door = True
        Me.PlcButton3.DoorNum = CType(0, Short)
        Me.PlcButton3.EEnabled = True
        Me.PlcButton3.ImageKeyNum = 2
        Me.PlcButton3.ImageList = Me.ImageList1
        Me.PlcButton3.Manual = True
        Me.PlcButton3.ManualNum = 0
        Me.PlcButton3.Name = "PlcButton3"
        Me.PlcButton3.OffColor = System.Drawing.SystemColors.Control
        Me.PlcButton3.OnColor = System.Drawing.Color.Yellow
        Me.PlcButton3.RAddr = 0
        Me.PlcButton3.Reverse = False
        Me.PlcButton3.RType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        Me.PlcButton3.SetType = GALVANO.Module1._SetType.复归型
        Me.PlcButton3.StickHeight = 0
        Me.PlcButton3.StrDatabaseEN = False
        Me.PlcButton3.TabStop = False
        Me.PlcButton3.UserNum = GALVANO.Module1._User.操作员
        Me.PlcButton3.UseVisualStyleBackColor = True
        Me.PlcButton3.WAddr = 0
        Me.PlcButton3.WType = GALVANO.Module1.Bit_Type.Axis_JOG_N
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.ComboBox1, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label100, 1, 1)
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.TableLayoutPanel1.SetColumnSpan(Me.ComboBox1, 2)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Name = "ComboBox1"
        Me.TableLayoutPanel1.SetRowSpan(Me.ComboBox1, 2)
        '
        'Label100
        '
        resources.ApplyResources(Me.Label100, "Label100")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label100, 2)
        Me.Label100.Name = "Label100"
        Me.TableLayoutPanel1.SetRowSpan(Me.Label100, 2)
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Door = True
        Me.Button1.DoorNum = CType(0, Short)
        Me.Button1.EEnabled = True
        Me.Button1.Manual = False
        Me.Button1.ManualNum = 0
        Me.Button1.Name = "Button1"
        Me.Button1.TabStop = False
        Me.Button1.UserNum = GALVANO.Module1._User.操作员
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.导入位置1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.导入位置2, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        '导入位置1
        '
        resources.ApplyResources(Me.导入位置1, "导入位置1")
        Me.导入位置1.Door = True
        Me.导入位置1.DoorNum = CType(0, Short)
        Me.导入位置1.EEnabled = True
        Me.导入位置1.Manual = True
        Me.导入位置1.ManualNum = 0
        Me.导入位置1.Name = "导入位置1"
        Me.导入位置1.TabStop = False
        Me.导入位置1.UserNum = GALVANO.Module1._User.操作员
        Me.导入位置1.UseVisualStyleBackColor = True
        '
        '导入位置2
        '
        resources.ApplyResources(Me.导入位置2, "导入位置2")
        Me.导入位置2.Door = True
        Me.导入位置2.DoorNum = CType(0, Short)
        Me.导入位置2.EEnabled = True
        Me.导入位置2.Manual = True
        Me.导入位置2.ManualNum = 0
        Me.导入位置2.Name = "导入位置2"
        Me.导入位置2.TabStop = False
        Me.导入位置2.UserNum = GALVANO.Module1._User.操作员
        Me.导入位置2.UseVisualStyleBackColor = True
        '
        'DJ_Edit_Form
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel10)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DJ_Edit_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.MyNumericUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.MyNumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyNumericUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel10 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Button1 As MyButton
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Label100 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label106 As Label
    Friend WithEvents Label110 As Label
    Friend WithEvents Label112 As Label
    Friend WithEvents Label111 As Label
    Friend WithEvents Label101 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label102 As Label
    Friend WithEvents Label103 As Label
    Friend WithEvents Label104 As Label
    Friend WithEvents Label109 As Label
    Friend WithEvents Label108 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents MyNumericUpDown11 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown10 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown9 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown8 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown7 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown1 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown2 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown3 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown4 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown6 As MyNumericUpDown
    Friend WithEvents Label105 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents MyNumericUpDown5 As MyNumericUpDown
    Friend WithEvents Label113 As Label
    Friend WithEvents MyNumericUpDown12 As MyNumericUpDown
    Friend WithEvents Label13 As Label
    Friend WithEvents 导入位置1 As MyButton
    Friend WithEvents 导入位置2 As MyButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label7 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label114 As Label
    Friend WithEvents Label107 As Label
    Friend WithEvents MyNumericUpDown13 As MyNumericUpDown
    Friend WithEvents MyNumericUpDown14 As MyNumericUpDown
    Friend WithEvents PlcButton1 As PLCButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents PlcButton6 As PLCButton
    Friend WithEvents PlcButton2 As PLCButton
    Friend WithEvents PlcButton3 As PLCButton
    Friend WithEvents PlcButton4 As PLCButton
    Friend WithEvents PlcButton5 As PLCButton
    Friend WithEvents PlcButton7 As PLCButton
    Friend WithEvents MyComboBox1 As MyComboBox
    Friend WithEvents MyButton1 As MyButton
    Friend WithEvents PlcButton10 As PLCButton
    Friend WithEvents PlcButton11 As PLCButton
    Friend WithEvents PlcButton8 As PLCButton
    Friend WithEvents PlcButton9 As PLCButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel
End Class
End Namespace

Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UserForm
    Inherits PLCForm

    'Form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.UserDataGridView = New System.Windows.Forms.DataGridView()
        Me.Name_ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Grade = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Password = New GALVANO.MyTextBox_()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.新增 = New System.Windows.Forms.Button()
        Me.删除 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button_Eye = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.UserDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserDataGridView
        '
        Me.UserDataGridView.AllowUserToAddRows = False
        Me.UserDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Name_, Me.CardID, Me.Grade})
        Me.TableLayoutPanel1.SetColumnSpan(Me.UserDataGridView, 7)
        resources.ApplyResources(Me.UserDataGridView, "UserDataGridView")
        Me.UserDataGridView.MultiSelect = False
        Me.UserDataGridView.Name = "UserDataGridView"
        Me.UserDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Name_
        '
        Me.Name_.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Name_, "Name_")
        Me.Name_.Name = "Name_"
        Me.Name_.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CardID
        '
        Me.CardID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CardID.DataPropertyName = "CardID"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.CardID.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.CardID, "CardID")
        Me.CardID.Name = "CardID"
        Me.CardID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Grade
        '
        Me.Grade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Grade, "Grade")
        Me.Grade.Items.AddRange(New Object() {"操作员", "工程师", "管理员"})
        Me.Grade.Name = "Grade"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.UserDataGridView, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Password, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.新增, 4, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.删除, 5, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 6, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Button_Eye, 2, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Password
        '
        resources.ApplyResources(Me.Password, "Password")
        Me.Password.EEnabled = True
        Me.Password.Manual = False
        Me.Password.ManualNum = 0
        Me.Password.Name = "Password"
        Me.Password.TabStop = False
        Me.Password.UserNum = GALVANO._User.工程师
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        '新增
        '
        resources.ApplyResources(Me.新增, "新增")
        Me.新增.Name = "新增"
        Me.新增.UseVisualStyleBackColor = True
        '
        '删除
        '
        resources.ApplyResources(Me.删除, "删除")
        Me.删除.Name = "删除"
        Me.删除.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button_Eye
        '
        resources.ApplyResources(Me.Button_Eye, "Button_Eye")
        Me.Button_Eye.ImageList = Me.ImageList1
        Me.Button_Eye.Name = "Button_Eye"
        Me.Button_Eye.TabStop = False
        Me.Button_Eye.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "mima1.png")
        Me.ImageList1.Images.SetKeyName(1, "mima2.png")
        '
        'UserForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UserForm"
        CType(Me.UserDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents UserDataGridView As DataGridView
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Password As MyTextBox_
    Friend WithEvents Label1 As Label
    Friend WithEvents 新增 As Button
    Friend WithEvents 删除 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Name_ As DataGridViewTextBoxColumn
    Friend WithEvents CardID As DataGridViewTextBoxColumn
    Friend WithEvents Grade As DataGridViewComboBoxColumn
    Friend WithEvents Button_Eye As Button
    Friend WithEvents ImageList1 As ImageList
End Class
End Namespace

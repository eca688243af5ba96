Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class AlarmEditForm
    Inherits PLCForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlarmEditForm))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.AlarmDataGridView = New System.Windows.Forms.DataGridView()
        Me.Addr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ALCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Alarm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AlarmE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.新增 = New System.Windows.Forms.Button()
        Me.删除 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.AlarmDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 38.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.AlarmDataGridView, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'AlarmDataGridView
        '
        Me.AlarmDataGridView.AllowUserToAddRows = False
        Me.AlarmDataGridView.AllowUserToDeleteRows = False
        Me.AlarmDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Addr, Me.ALCD, Me.Alarm, Me.AlarmE})
        Me.AlarmDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AlarmDataGridView.MultiSelect = False
        Me.AlarmDataGridView.Name = "AlarmDataGridView"
        Me.AlarmDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'Addr, ALCD, Alarm, AlarmE
        '
        resources.ApplyResources(Me.Addr, "Addr")
        Me.Addr.Name = "Addr"
        Me.Addr.Width = 80
        resources.ApplyResources(Me.ALCD, "ALCD")
        Me.ALCD.Name = "ALCD"
        Me.ALCD.Width = 60
        resources.ApplyResources(Me.Alarm, "Alarm")
        Me.Alarm.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Alarm.Name = "Alarm"
        resources.ApplyResources(Me.AlarmE, "AlarmE")
        Me.AlarmE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AlarmE.Name = "AlarmE"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.新增)
        Me.FlowLayoutPanel1.Controls.Add(Me.删除)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        '新增, 删除
        '
        resources.ApplyResources(Me.新增, "新增")
        Me.新增.Name = "新增"
        Me.新增.Size = New System.Drawing.Size(90, 28)
        Me.新增.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.删除, "删除")
        Me.删除.Name = "删除"
        Me.删除.Size = New System.Drawing.Size(90, 28)
        Me.删除.UseVisualStyleBackColor = True
        '
        'AlarmEditForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlarmEditForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        resources.ApplyResources(Me, "$this")
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.AlarmDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents AlarmDataGridView As DataGridView
    Friend WithEvents Addr As DataGridViewTextBoxColumn
    Friend WithEvents ALCD As DataGridViewTextBoxColumn
    Friend WithEvents Alarm As DataGridViewTextBoxColumn
    Friend WithEvents AlarmE As DataGridViewTextBoxColumn
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents 新增 As Button
    Friend WithEvents 删除 As Button
End Class
End Namespace

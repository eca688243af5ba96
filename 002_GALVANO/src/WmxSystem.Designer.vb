Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WmxSystem
     Inherits GALVANO.PLCForm

    'Form 重写 Dispose，以清理组件列表。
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WmxSystem))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.EngineStatus = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CommunicatStatus = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Counter = New System.Windows.Forms.Label
        Me.RealTime = New System.Windows.Forms.Label
        Me.RunStates = New System.Windows.Forms.Label
        Me.CycleCounter1 = New System.Windows.Forms.Label
        Me.RunTime = New System.Windows.Forms.Label
        Me.EmergencyStop = New System.Windows.Forms.Label
        Me.CycleTimeMilliseconds1 = New System.Windows.Forms.Label
        Me.NumOfInterrupts = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 20
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'EngineStatus
        '
        Me.EngineStatus.BackColor = System.Drawing.Color.Black
        Me.EngineStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.EngineStatus, "EngineStatus")
        Me.EngineStatus.ForeColor = System.Drawing.Color.Yellow
        Me.EngineStatus.Name = "EngineStatus"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'CommunicatStatus
        '
        Me.CommunicatStatus.BackColor = System.Drawing.Color.Black
        Me.CommunicatStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.CommunicatStatus, "CommunicatStatus")
        Me.CommunicatStatus.ForeColor = System.Drawing.Color.Yellow
        Me.CommunicatStatus.Name = "CommunicatStatus"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "アイテム")
        Me.ImageList1.Images.SetKeyName(1, "リソース")
        Me.ImageList1.Images.SetKeyName(2, "リージョン")
        Me.ImageList1.Images.SetKeyName(3, "レイアウト")
        Me.ImageList1.Images.SetKeyName(4, "ドラッグ ハンドル")
        Me.ImageList1.Images.SetKeyName(5, "ソート")
        Me.ImageList1.Images.SetKeyName(6, "重複エラー")
        Me.ImageList1.Images.SetKeyName(7, "縮小確認")
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Counter)
        Me.GroupBox1.Controls.Add(Me.RealTime)
        Me.GroupBox1.Controls.Add(Me.RunStates)
        Me.GroupBox1.Controls.Add(Me.CycleCounter1)
        Me.GroupBox1.Controls.Add(Me.RunTime)
        Me.GroupBox1.Controls.Add(Me.EmergencyStop)
        Me.GroupBox1.Controls.Add(Me.CycleTimeMilliseconds1)
        Me.GroupBox1.Controls.Add(Me.NumOfInterrupts)
        Me.GroupBox1.Controls.Add(Me.EngineStatus)
        Me.GroupBox1.Controls.Add(Me.CommunicatStatus)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Counter
        '
        Me.Counter.BackColor = System.Drawing.Color.Black
        Me.Counter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Counter, "Counter")
        Me.Counter.ForeColor = System.Drawing.Color.Yellow
        Me.Counter.Name = "Counter"
        '
        'RealTime
        '
        Me.RealTime.BackColor = System.Drawing.Color.Black
        Me.RealTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.RealTime, "RealTime")
        Me.RealTime.ForeColor = System.Drawing.Color.Yellow
        Me.RealTime.Name = "RealTime"
        '
        'RunStates
        '
        Me.RunStates.BackColor = System.Drawing.Color.Black
        Me.RunStates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.RunStates, "RunStates")
        Me.RunStates.ForeColor = System.Drawing.Color.Yellow
        Me.RunStates.Name = "RunStates"
        '
        'CycleCounter1
        '
        Me.CycleCounter1.BackColor = System.Drawing.Color.Black
        Me.CycleCounter1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.CycleCounter1, "CycleCounter1")
        Me.CycleCounter1.ForeColor = System.Drawing.Color.Yellow
        Me.CycleCounter1.Name = "CycleCounter1"
        '
        'RunTime
        '
        Me.RunTime.BackColor = System.Drawing.Color.Black
        Me.RunTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.RunTime, "RunTime")
        Me.RunTime.ForeColor = System.Drawing.Color.Yellow
        Me.RunTime.Name = "RunTime"
        '
        'EmergencyStop
        '
        Me.EmergencyStop.BackColor = System.Drawing.Color.Black
        Me.EmergencyStop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.EmergencyStop, "EmergencyStop")
        Me.EmergencyStop.ForeColor = System.Drawing.Color.Yellow
        Me.EmergencyStop.Name = "EmergencyStop"
        '
        'CycleTimeMilliseconds1
        '
        Me.CycleTimeMilliseconds1.BackColor = System.Drawing.Color.Black
        Me.CycleTimeMilliseconds1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.CycleTimeMilliseconds1, "CycleTimeMilliseconds1")
        Me.CycleTimeMilliseconds1.ForeColor = System.Drawing.Color.Yellow
        Me.CycleTimeMilliseconds1.Name = "CycleTimeMilliseconds1"
        '
        'NumOfInterrupts
        '
        Me.NumOfInterrupts.BackColor = System.Drawing.Color.Black
        Me.NumOfInterrupts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.NumOfInterrupts, "NumOfInterrupts")
        Me.NumOfInterrupts.ForeColor = System.Drawing.Color.Yellow
        Me.NumOfInterrupts.Name = "NumOfInterrupts"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.Color.White
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'WmxSystem
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "WmxSystem"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents EngineStatus As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CommunicatStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents EmergencyStop As System.Windows.Forms.Label
    Friend WithEvents CycleTimeMilliseconds1 As System.Windows.Forms.Label
    Friend WithEvents NumOfInterrupts As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents RunTime As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CycleCounter1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RunStates As System.Windows.Forms.Label
    Friend WithEvents RealTime As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Counter As System.Windows.Forms.Label
End Class
End Namespace

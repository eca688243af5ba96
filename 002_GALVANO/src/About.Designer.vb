Namespace GALVANO
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
		Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
		Me.PictureBox1 = New System.Windows.Forms.PictureBox()
		Me.AppVer = New System.Windows.Forms.Label()
		Me.LibVer = New System.Windows.Forms.Label()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LinkLabel1
		'
		resources.ApplyResources(Me.LinkLabel1, "LinkLabel1")
		Me.LinkLabel1.Name = "LinkLabel1"
		Me.LinkLabel1.TabStop = True
		'
		'PictureBox1
		'
		Me.PictureBox1.Image = My.Resources.Resources.景泰
		resources.ApplyResources(Me.PictureBox1, "PictureBox1")
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.TabStop = False
		'
		'AppVer
		'
		resources.ApplyResources(Me.AppVer, "AppVer")
		Me.AppVer.BackColor = System.Drawing.SystemColors.Window
		Me.AppVer.Name = "AppVer"
		'
		'LibVer
		'
		resources.ApplyResources(Me.LibVer, "LibVer")
		Me.LibVer.BackColor = System.Drawing.SystemColors.Window
		Me.LibVer.Name = "LibVer"
		'
		'About
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.LibVer)
		Me.Controls.Add(Me.AppVer)
		Me.Controls.Add(Me.LinkLabel1)
		Me.Controls.Add(Me.PictureBox1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "About"
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents AppVer As Label
    Friend WithEvents LibVer As Label
End Class
End Namespace

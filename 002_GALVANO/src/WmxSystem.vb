' Shows a status window for the motion controller and the PLC loop, polling shared state on a
' timer. On load it titles the window from the entry assembly's attributes and moves the shared
' tree view from Wmx_ControlerBase into GroupBox3. It then fills the labels with placeholders and
' starts Timer1. Each tick copies engine, communication, emergency-stop and cycle data from
' Wmx_Card and Wmx_Axis, plus PLC timing values, into labels and colours. Closing the form
' detaches the tree view and stops the timer.
Imports kintaidotnetxl.Library
Imports WMX3ApiCLR
Imports System.Reflection
Imports Garretor.App.WMX3
Imports Microsoft.Extensions.Logging
Namespace GALVANO
Public Class WmxSystem

   Public Sub New()

      ' 此调用是设计器所必需的。
      InitializeComponent()

      ' 在 InitializeComponent() 调用之后添加任何初始化。

   End Sub

   ''' <summary>
   ''' Skipped in design mode so the designer never reparents or restyles the runtime tree view.
   ''' </summary>
   Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      If Me.DesignMode = True Then Exit Sub
      Me.Text = VersionStr()

      ' A WinForms control has a single parent, so adding the tree view here removes it from any
      ' other container it was in.
      GroupBox3.Controls.Add(Wmx_ControlerBase.TreeView1)
      Wmx_ControlerBase.TreeView1.Dock = DockStyle.Fill
      Wmx_ControlerBase.TreeView1.BackColor = Color.Black
      Wmx_ControlerBase.TreeView1.BorderStyle = BorderStyle.None
      Wmx_ControlerBase.TreeView1.ForeColor = Color.White
      ' The tree view's node icons now come from this form's ImageList1.
      Wmx_ControlerBase.TreeView1.ImageList = ImageList1

      Wmx_ControlerBase.TreeView1.LineColor = Color.White

      ' These placeholders stay until the first tick where Wmx_ControlerBase.Enable is true
      ' overwrites them.
      EngineStatus.Text = "----------"
      CommunicatStatus.Text = "----------"
      NumOfInterrupts.Text = "-"
      EmergencyStop.Text = "----------"
      CycleTimeMilliseconds1.Text = Module1.Format(0, 3) + "ms"
      CycleCounter1.Text = "-"
      ' The timer is started only after every label is initialised, because each tick compares
      ' against the current label text.
      Timer1.Start()

   End Sub
   Private Sub PLCForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
      ' Removing the shared tree view keeps it from being disposed along with this form's
      ' controls.
      GroupBox3.Controls.Clear()
      Timer1.Stop()
   End Sub

   Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
      ' The timer is stopped for the whole tick, so a slow update or an open error box cannot
      ' trigger overlapping ticks. Finally restarts it only while PLC.Runing is true, so polling
      ' halts once the PLC stops.
      Try
         Timer1.Stop()
         If PLC.Runing = True Then
            ' Controller fields are read only when Wmx_ControlerBase.Enable is true. Otherwise the
            ' labels keep their last values.
            If Wmx_ControlerBase.Enable = True Then

               ' Idle, Unknown and Shutdown show gray, Running shows yellow and Communicating
               ' shows light green. Any other state keeps the previous colour.
               Select Case Wmx_Card.EngineStatus.State
                  Case EngineState.Idle
                     ' Each property is written only when it differs, so unchanged values cause no
                     ' repaint.
                     If Me.EngineStatus.ForeColor <> Color.Gray Then
                        Me.EngineStatus.ForeColor = Color.Gray
                     End If
                  Case EngineState.Unknown
                     If Me.EngineStatus.ForeColor <> Color.Gray Then
                        Me.EngineStatus.ForeColor = Color.Gray
                     End If
                  Case EngineState.Shutdown
                     If Me.EngineStatus.ForeColor <> Color.Gray Then
                        Me.EngineStatus.ForeColor = Color.Gray
                     End If
                  Case EngineState.Running
                     If Me.EngineStatus.ForeColor <> Color.Yellow Then
                        Me.EngineStatus.ForeColor = Color.Yellow
                     End If
                  Case EngineState.Communicating
                     If Me.EngineStatus.ForeColor <> Color.LightGreen Then
                        Me.EngineStatus.ForeColor = Color.LightGreen
                     End If

               End Select
               ' The communication label uses the opposite colours to the engine label: Running is
               ' light green and Communicating is yellow.
               Select Case Wmx_Axis.AxisStatus.EngineState
                  Case EngineState.Idle
                     If Me.CommunicatStatus.ForeColor <> Color.Gray Then
                        Me.CommunicatStatus.ForeColor = Color.Gray
                     End If
                  Case EngineState.Unknown
                     If Me.CommunicatStatus.ForeColor <> Color.Gray Then
                        Me.CommunicatStatus.ForeColor = Color.Gray
                     End If
                  Case EngineState.Shutdown
                     If Me.CommunicatStatus.ForeColor <> Color.Gray Then
                        Me.CommunicatStatus.ForeColor = Color.Gray
                     End If

                  Case EngineState.Running
                     If Me.CommunicatStatus.ForeColor <> Color.LightGreen Then
                        Me.CommunicatStatus.ForeColor = Color.LightGreen
                     End If
                  Case EngineState.Communicating
                     If Me.CommunicatStatus.ForeColor <> Color.Yellow Then
                        Me.CommunicatStatus.ForeColor = Color.Yellow
                     End If

               End Select


               ' The boolean flag picks the colour, while the text below shows EmergencyStopLevel.
               If Wmx_Axis.AxisStatus.EmergencyStop Then
                  If Me.EmergencyStop.ForeColor <> Color.Red Then
                     Me.EmergencyStop.ForeColor = Color.Red
                  End If
               Else
                  If Me.EmergencyStop.ForeColor <> Color.LightGreen Then
                     Me.EmergencyStop.ForeColor = Color.LightGreen
                  End If
               End If
               If EngineStatus.Text <> Wmx_Card.EngineStatus.State.ToString Then
                  EngineStatus.Text = Wmx_Card.EngineStatus.State.ToString
               End If

               If CommunicatStatus.Text <> Wmx_Axis.AxisStatus.EngineState.ToString Then
                  CommunicatStatus.Text = Wmx_Axis.AxisStatus.EngineState.ToString
               End If

               If NumOfInterrupts.Text <> Wmx_Axis.AxisStatus.NumOfInterrupts.ToString Then
                  NumOfInterrupts.Text = Wmx_Axis.AxisStatus.NumOfInterrupts.ToString
               End If

               If EmergencyStop.Text <> Wmx_Axis.AxisStatus.EmergencyStopLevel.ToString Then
                  EmergencyStop.Text = Wmx_Axis.AxisStatus.EmergencyStopLevel.ToString
               End If

               ' Only index 0 of the cycle time and counter arrays is displayed.
               If CycleTimeMilliseconds1.Text <> Module1.Format(Wmx_Axis.AxisStatus.CycleTimeMilliseconds(0), 3) + "ms" Then
                  CycleTimeMilliseconds1.Text = Module1.Format(Wmx_Axis.AxisStatus.CycleTimeMilliseconds(0), 3) + "ms"
               End If

               If CycleCounter1.Text <> Wmx_Axis.AxisStatus.CycleCounter(0).ToString() Then
                  CycleCounter1.Text = Wmx_Axis.AxisStatus.CycleCounter(0).ToString()
               End If


            End If
            ' These PLC timings sit outside the Enable check, so they update even when the
            ' controller is disabled.
            If RunTime.Text <> PLC.DoWork.RunTime.ToString + "ms" Then
               RunTime.Text = PLC.DoWork.RunTime.ToString + "ms"
            End If
            If RealTime.Text <> PLC.DoWork.RealTime.ToString + "ms" Then
               RealTime.Text = PLC.DoWork.RealTime.ToString + "ms"
            End If


            If Counter.Text <> PLC.St.Elapsed.ToString Then
               Counter.Text = PLC.St.Elapsed.ToString
            End If

            If PLC.Runing Then
               ' While running, the indicator alternates green and black following Pulse_500ms,
               ' giving a visible heartbeat.
               If PLC.Pulse_500ms Then
                  If RunStates.BackColor <> Color.Green Then
                     RunStates.BackColor = Color.Green
                  End If
               Else
                  If RunStates.BackColor <> Color.Black Then
                     RunStates.BackColor = Color.Black
                  End If
               End If
            Else
               If RunStates.BackColor <> Color.Red Then
                  RunStates.BackColor = Color.Red
               End If
            End If
         End If
      Catch ex As Exception
         ' The message box is modal and the timer is already stopped, so polling resumes only
         ' after the user closes it.
         Logger.LogError(ex, "Wmx_System.Timer1:")
         MsgBox(ex.ToString)
      Finally
         If PLC.Runing = True Then
            Timer1.Start()
         End If
      End Try
   End Sub
   ''' <summary>
   ''' Builds the window title by joining the entry assembly's title and informational version with
   ''' no separator. For example, "Galvano" and "1.2.0" give "Galvano1.2.0".
   ''' </summary>
   Shared Function VersionStr() As String
      Dim r As String = ""
      ' With no entry assembly, such as when hosted by a designer, an empty title is returned.
      If Assembly.GetEntryAssembly Is Nothing Then Return r
      Dim attribute As AssemblyInformationalVersionAttribute = Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)()
      If attribute.InformationalVersion IsNot Nothing Then
         ' Both language branches build the same string.
         Select Case Language.SysLanguage
            Case Language.LanguageEnum.英文
               r = Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyTitleAttribute)().Title + String.Format("" + Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion)
            Case Else
               r = Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyTitleAttribute)().Title + String.Format("" + Assembly.GetEntryAssembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion)
         End Select
      End If
      Return r
   End Function
End Class
End Namespace

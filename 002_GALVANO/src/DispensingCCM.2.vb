' Runs a dispensing program held as a list of command objects, and defines a typed table and the
' initialisation record that such a program begins with. ContinueMove walks the list through three
' stages. The first closes the valves and resets state. The second checks command order and calls
' each command's Run, then Execute. The third waits for CheckBufferOK before ending the run.
' DisTable and DisRow store ID/Command text pairs. DJ_Init reads and writes its tab-separated
' "Init" line, mirrors itself into a TreeNode, and seeds EndDot and the continuous-line motion
' when run.
Imports Garretor.Distributed.ID.SnowFlake
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Text
Imports System.Windows.Documents
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Wmx3Lib


Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA

    ''' <summary>
    ''' Loops while MyBusy, using S(0), S(1) and S(2) as stage flags. Each stage clears its own flag
    ''' and sets the next one. Any exception is logged and clears MyBusy, which ends the loop after
    ''' the current pass.
    ''' </summary>
    Private Sub ContinueMove()
        Dim Start As DJ_Start, Pass As DJ_Pass, Over As DJ_End, Corner As DJ_Corner, Delay As DJ_Delay, Valve As DJ_Valve
        Dim IsStart As Boolean, o As Object = New Object, ChangePageMove As Integer
        While MyBusy
            Try
                If S(0) Then
                    '开始运行
                    If Obj.Count = 0 Then Throw New ArgumentException(DvLang(59522))
                    '保证阀门是关着的
                    If Me.Valve.Count > 0 Then
                        ' Every valve gets Y_EX set and Out cleared before any motion, so
                        ' dispensing cannot start open.
                        For i = 0 To Me.Valve.Count - 1
                            Me.Valve(i).Y_EX = True
                            Me.Valve(i).Out = False
                        Next
                    End If

                    AxisX(0) = False : AxisY(0) = False : AxisZ(0) = False : AxisC(0) = False : AxisA(0) = False
                    IsStart = False
                    IsStart = False
                    ' Dispatch starts from the first command.
                    ChangePageMove = 0
                    S(0) = 0 : S(1) = 1
                End If
                If S(1) Then
                    '设备指令码流
                    For i = ChangePageMove To Obj.Count - 1
                        If i = 0 AndAlso Not TypeOf Obj(i) Is DJ_Init Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(54480)}")
                        o = Obj(i)
                        ' Select Case True takes the first matching type test. Command types not
                        ' listed here are skipped without error.
                        Select Case True
                            Case TypeOf Obj(i) Is DJ_Init '第一个必定是Init
                                If i > 0 Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(54520)}")
                                Init = Obj(i)
                                Init.Run(i, Me)
                            Case TypeOf Obj(i) Is DJ_Start
                                '开始点
                                If IsStart Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59548)}")
                                IsStart = True
                                Start = Obj(i)
                                Start.Run(i, Me)
                            Case TypeOf Obj(i) Is DJ_End
                                If Not IsStart Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59588)}")
                                IsStart = False
                                Over = Obj(i)
                                Over.Run(i, Me)
                                ' Each End closes its segment and calls Execute on what the
                                ' segment queued.
                                Execute()
                            Case TypeOf Obj(i) Is DJ_Pass '①条直线/②多段速直线
                                If Not IsStart Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59640)}")
                                ' A Pass must be followed by at least one more command. With
                                ' Count=5, a Pass at i=3 passes (5>5 is false), but at i=4 it
                                ' throws (6>5).
                                If i + 2 > Obj.Count Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59692)}")
                                Pass = Obj(i)
                                Pass.Run(i, Me)
                            Case TypeOf Obj(i) Is DJ_Corner
                                If Not IsStart Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59738)}")
                                If i + 2 > Obj.Count Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59788)}")
                                Corner = Obj(i)
                                Corner.Run(i, Me)
                                ' A Corner also calls Execute right away, just as End does.
                                Execute()
                            Case TypeOf Obj(i) Is DJ_Delay
                                Delay = Obj(i)
                                Delay.Run(i, Me)
                            Case TypeOf Obj(i) Is DJ_Valve
                                ' Valve commands are refused when no valves are configured.
                                If Me.Valve.Count = 0 Then Throw New ArgumentException($"第{i}指令码流异常{DvLang(59832)}")
                                Valve = Obj(i)
                                Valve.Run(i, Me)
                        End Select
                        If Not MyBusy Then Exit For
                    Next
                    If MyBusy Then Execute() Else Exit While

                    ' Marks every command as dispatched, so stage 2 ends the run once the buffer
                    ' check succeeds.
                    ChangePageMove = Obj.Count
                    S(1) = 0 : S(2) = 1
                End If
                ' o holds the last command issued. The run moves on only when CheckBufferOK
                ' reports true.
                If S(2) AndAlso Me.CheckBufferOK Then
                    S(2) = 0
                    If ChangePageMove = Obj.Count Then
                        MyBusy = 0
                    Else
                        S(1) = 1
                    End If
                End If
            Catch ex As System.Runtime.InteropServices.SEHException
                ' Exceptions from native code and all other exceptions are handled the same way.
                ' Each appends a timestamped line with the full exception text to a per-iDMC log
                ' file under AppDataPath.
                IO.File.AppendAllText($"{AppDataPath}C点胶{iDMC}压力异常记录.txt", Date.Now.ToString() & DvLang(64114) & ex.ToString() & vbNewLine)
                MyBusy = 0
            Catch ex As Exception
                IO.File.AppendAllText($"{AppDataPath}C点胶{iDMC}压力异常记录.txt", Date.Now.ToString() & DvLang(64114) & ex.ToString() & vbNewLine)
                MyBusy = 0
            End Try
            ' Sleeps 1 ms so the polling loop does not spin the CPU while waiting on
            ' CheckBufferOK.
            Threading.Thread.Sleep(1)
        End While
    End Sub


    ''' <summary>
    ''' A typed DataTable named "Dis" with an Integer ID key column and a String Command column of
    ''' up to 50 characters.
    ''' </summary>
    <Global.System.Serializable(),
     Global.System.Xml.Serialization.XmlSchemaProviderAttribute("GetTypedTableSchema")>
    Public Class DisTable
        Inherits Global.System.Data.TypedTableBase(Of DisRow)

        Private columnID As Global.System.Data.DataColumn

        Private columnCommand As Global.System.Data.DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "Dis"
            ' InitClass runs between BeginInit and EndInit, so columns and constraints are set up
            ' as one initialisation step.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property IDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnID
            End Get
        End Property

        Public ReadOnly Property CommandColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCommand
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As DisRow
            Get
                Return CType(Me.Rows(index), DisRow)
            End Get
        End Property

        Public Overloads Sub AddDisRow(ByVal row As DisRow)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are given in column order (ID, then Command) through ItemArray. Adding an ID
        ''' that already exists breaks the unique constraint and throws.
        ''' </summary>
        Public Overloads Function AddDisRow(ByVal ID As Integer, ByVal Command As String) As DisRow
            Dim rowDisRow As DisRow = CType(Me.NewRow, DisRow)
            Dim columnValuesArray() As Object = New Object() {ID, Command}
            rowDisRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDisRow)
            Return rowDisRow
        End Function

        Public Function FindByID(ByVal ID As Integer) As DisRow
            Return CType(Me.Rows.Find(New Object() {ID}), DisRow)
        End Function

        ''' <summary>
        ''' After the base clone, InitVars rebinds columnID and columnCommand by name to the clone's
        ''' own columns. This makes the typed accessors on the clone read the clone's data.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DisTable = CType(MyBase.Clone, DisTable)
            cln.InitVars
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DisTable
        End Function

        Friend Sub InitVars()
            Me.columnID = MyBase.Columns("ID")
            Me.columnCommand = MyBase.Columns("Command")
        End Sub

        Private Sub InitClass()
            Me.columnID = New Global.System.Data.DataColumn("ID", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnID)
            Me.columnCommand = New Global.System.Data.DataColumn("Command", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCommand)
            ' The final True makes this unique constraint the table's primary key, which FindByID
            ' relies on.
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnID}, true))
            Me.columnID.AllowDBNull = false
            Me.columnID.Unique = true
            ' Setting a Command longer than 50 characters is rejected by the column.
            Me.columnCommand.MaxLength = 50
        End Sub

        Public Function NewDisRow() As DisRow
            Return CType(Me.NewRow, DisRow)
        End Function
    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class DisRow
        Inherits Global.System.Data.DataRow

        Private tableDis As DisTable

        ''' <summary>
        ''' Rows are built by the DataTable machinery through NewRow. The owning table is cached so
        ''' the property accessors can reach its typed columns.
        ''' </summary>
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableDis = CType(Me.Table, DisTable)
        End Sub

        Public Property ID() As Integer
            Get
                Return CType(Me(Me.tableDis.IDColumn), Integer)
            End Get
            Set
                Me(Me.tableDis.IDColumn) = value
            End Set
        End Property

        Public Property Command() As String
            Get
                Try
                    ' A DBNull value fails the String cast and is rethrown as
                    ' StrongTypingException. Call IsCommandNull first when a null is possible.
                    Return CType(Me(Me.tableDis.CommandColumn), String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Error Value for case 'Command' in table 'Dis' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableDis.CommandColumn) = value
            End Set
        End Property

        Public Sub SetCommandNull()
            Me(Me.tableDis.CommandColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCommandNull() As Boolean
            Return Me.IsNull(Me.tableDis.CommandColumn)
        End Function
    End Class
    
    Public Structure DJ_Init
        Public WaitPosZ As Double
        Public CameraVel As Double
        Public DisVel As Double
        Public TiltAngle As Integer 'A相机
        ''' <summary>
        ''' In Camera mode this returns CameraVel unchanged, and in every other mode it returns
        ''' DisVel scaled by VelOffset. Example: DisVel=30 and VelOffset=0.5 give 15.
        ''' </summary>
        Default Public ReadOnly Property ActualVel(Dis As DispensingCCM) As Double
            Get
                Select Case Dis.ValveSelect
                    Case ValveMode.Camera
                        Return CameraVel
                    Case Else
                        Return DisVel * Dis.VelOffset
                End Select
            End Get
        End Property
        ''' <summary>
        ''' Returns True only for a line whose first tab field is "Init". The defaults are restored
        ''' first, so keys missing from the line keep them and unknown keys are ignored. Each value
        ''' is converted implicitly from text, so a non-numeric value throws.
        ''' </summary>
        Function ToObj(Str As String, Dis As DispensingCCM) As Boolean
            Dim AGetData = Split(Str, vbTab)
            If AGetData.Length > 0 Then
                Select Case AGetData(0)
                    Case "Init"
                        WaitPosZ = 0
                        CameraVel = 30
                        DisVel = 30
                        TiltAngle = 45
                        For j = 1 To AGetData.Length - 1
                            Select Case True
                                Case AGetData(j).StartsWith("WaitPosZ=")
                                    ' Remove(0, n) strips a prefix of exactly n characters, e.g. 9
                                    ' for "WaitPosZ=". Each count must match the length of its
                                    ' key.
                                    WaitPosZ = (AGetData(j).Remove(0, 9))
                                Case AGetData(j).StartsWith("CameraVel=")
                                    CameraVel = (AGetData(j).Remove(0, 10))
                                Case AGetData(j).StartsWith("DisVel=")
                                    DisVel = (AGetData(j).Remove(0, 7))
                                Case AGetData(j).StartsWith("TiltAngle=")
                                    ' A fractional angle is rounded to an integer, so
                                    ' "TiltAngle=44.6" becomes 45.
                                    TiltAngle = CInt(CDbl(AGetData(j).Remove(0, 10)))
                            End Select
                        Next
                        Return True
                    Case Else

                End Select
            End If
            Return False
        End Function
        ''' <summary>
        ''' Writes the same tab-separated key=value layout and prefixes that ToObj reads back.
        ''' </summary>
        Function ToStr(Dis As DispensingCCM) As String
            Return "Init" & vbTab &
                "WaitPosZ=" & Format(Me.WaitPosZ, 3) & vbTab &
                "CameraVel=" & Format(Me.CameraVel, 3) & vbTab &
                "DisVel=" & Format(Me.DisVel, 3) & vbTab &
                "TiltAngle=" & CType(Me.TiltAngle, String)
        End Function
        ''' <summary>
        ''' Tag holds a copy of this structure. The child node keys are the names SetNode later
        ''' looks up.
        ''' </summary>
        Friend Function ToNode(Dis As DispensingCCM) As TreeNode
            Dim T = New TreeNode
            T.Tag = Me
            T.Name = "Init"
            T.Text = ToStr(Dis)
            T.ToolTipText = ""
            T.Nodes.Add("WaitPosZNode", "WaitPosZ=" & Format(Me.WaitPosZ, 3) & "(mm)")
            T.Nodes(T.Nodes.Count - 1).ToolTipText = "Z轴安全点"
            T.Nodes.Add("CameraVelNode", "CameraVel=" & Format(Me.CameraVel, 3) & "(mm/s)")
            T.Nodes(T.Nodes.Count - 1).ToolTipText = "相机速度 mm/s"
            T.Nodes.Add("DisVelNode", "DisVel=" & Format(Me.DisVel, 3) & "(mm/s)")
            T.Nodes(T.Nodes.Count - 1).ToolTipText = "胶阀坐标点速度 mm/s"
            T.Nodes.Add("TiltAngleNode", "TiltAngle=" & Format(Me.TiltAngle, 2) & "(°)")
            T.Nodes(T.Nodes.Count - 1).ToolTipText = "A倾斜角度例如-45° 0° 45°"
            Return T
        End Function
        ''' <summary>
        ''' Updates only a level-1 node named "Init" and expects the child keys created by ToNode.
        ''' Any other node is left alone and False is returned.
        ''' </summary>
        Friend Function SetNode(Dis As DispensingCCM, Node As TreeNode) As Boolean
            If Node.Level = 1 AndAlso Node.Name = "Init" Then
                Node.Tag = Me
                Node.Text = ToStr(Dis)
                Node.Nodes("WaitPosZNode").Text = "WaitPosZ=" & Format(Me.WaitPosZ, 3) & "(mm)"
                Node.Nodes("CameraVelNode").Text = "CameraVel=" & Format(Me.CameraVel, 3) & "(mm/s)"
                Node.Nodes("DisVelNode").Text = "DisVel=" & Format(Me.DisVel, 3) & "(mm/s)"
                Node.Nodes("TiltAngleNode").Text = "TiltAngle=" & Format(Me.TiltAngle, 3) & "(°)"
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' These defaults match the ones ToObj applies before parsing.
        ''' </summary>
        Sub Init()
            WaitPosZ = 0  'Z点安全
            CameraVel = 30  'mm/s 相机速度30
            DisVel = 30  'mm/s  点胶速度30
            TiltAngle = 45
        End Sub

        '开始运行
        Friend Sub Run(ByVal i As Integer, ByVal Dis As DispensingCCM)
            ' The current position of all five axes becomes the segment's starting point, so the
            ' first line begins where the machine already stands.
            Dis.EndDot.Pos.X = Dis.AxisX.Position
            Dis.EndDot.Pos.Y = Dis.AxisY.Position
            Dis.EndDot.Pos.Z = Dis.AxisZ.Position
            Dis.EndDot.Pos.A = Dis.AxisA.Position
            Dis.EndDot.Pos.C = Dis.AxisC.Position
            ' Reads ActualVel through Dis.Init's default property. ContinueMove assigns Dis.Init
            ' from this command just before calling Run, so the values are this command's own.
            Dis.EndDot.Vel = Dis.Init(Dis)
            Dis.EndDot.EndVel = 0
            ' A value of -1 and DisSideType.Null give this start point no gap or side settings.
            Dis.EndDot.GapPosNum = -1
            Dis.EndDot.GapVelNum = -1
            Dis.EndDot.Side = DisSideType.Null
            ' Sets the curve parameters before Conti_Lines is called with the starting point.
            Call Dis.Curve_Param(500, 0.1, 20)
            Dis.Conti_Lines(Dis.EndDot.Pos, Dis.EndDot.Vel, Dis.EndDot.EndVel)
        End Sub

        '读取点表数据
        Friend Sub Import(Obj As DJ_Init)
            ' Copies the four settings from another DJ_Init into this one.
            Me.WaitPosZ = Obj.WaitPosZ
            Me.CameraVel = Obj.CameraVel
            Me.DisVel = Obj.DisVel
            Me.TiltAngle = Obj.TiltAngle
        End Sub
    End Structure


    Partial Public Structure DJ_Start
        ''' <summary>
        ''' These fields match the ones Run writes into EndDot: position, Vel, EndVel, GapPosNum,
        ''' GapVelNum and Side, plus delay and valve settings.
        ''' </summary>
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public C As Double
        Public Vel As Double
        Public EndVel As Double
        Public MoveDelay As Double : Public ValveDelay As Double
        Public Valve As Boolean
        Public GapPosNum As Integer
        Public GapVelNum As Integer
        Public Side As DisSideType
    End Structure
End Class
End Namespace

' Shows a dispensing point (DJ_Corner) as a tree node and resets it to default values. ToNode
' builds a node named "DJ" with one keyed child line per field. SetNode later rewrites the text of
' those same children in place, so it only works on a node that ToNode built. Init sets the field
' defaults a new point starts with.
Imports cApi = QuintinMotionWMX3
Imports QuintinMotionWMX3

Namespace GALVANO
Partial Public Class DispensingCCM
    Inherits DispensingXYZCA

    Partial Structure DJ_Corner
        ''' <summary>
        ''' Builds a new node for this point. The Tag holds this structure, and each field gets a
        ''' labelled child whose key matches the field name.
        ''' </summary>
        Friend Function ToNode(Dis As DispensingCCM) As TreeNode
            ' The name "DJ" is what SetNode checks before it edits a node. The node text comes
            ' from ToStr, given the owning DispensingCCM.
            Dim dat As New TreeNode With {.Tag = Me, .Name = "DJ", .Text = Me.ToStr(Dis), .ToolTipText = "单点"}

            ' Each child is added with a key, such as "X", so SetNode can find it by that key. The
            ' tooltip goes on the last child added, which is the one just created.
            dat.Nodes.Add("X", "X轴坐标:" + Format(X, 3) + "(mm)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "X方向下胶点的绝对坐标"
            dat.Nodes.Add("Y", "Y轴坐标:" + Format(Y, 3) + "(mm)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "Y方向下胶点的绝对坐标"
            dat.Nodes.Add("Z", "Z轴坐标:" + Format(Z, 3) + "(mm)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "Z轴方向下胶点的绝对坐标"


            dat.Nodes.Add("C", "C轴角度:" + Format(C, 3) + "(°)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "C轴的角度"
            dat.Nodes.Add("Vel", "速度:" + Format(Vel, 3) + "(mm/s)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "下胶点时的速度;点为机器点，圆弧为圆弧中点速度"

            dat.Nodes.Add("EndVel", "末速度:" + Format(EndVel, 3) + "(mm/s)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "第二代DJ文件中增加末速度检查，当起始点速度与上一条目的末速度不同时，轨迹规划做降速以至速度相同，该参数的改变会影响轨迹规划的优劣"

            dat.Nodes.Add("MaxVel", "最大速度:" + Format(MaxVel, 3) + "(mm/s)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "机台允许的最大速度"

            dat.Nodes.Add("MoveDelay", "到位延时:" + Format(MoveDelay, 3) + "(s)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "当相机补偿或间隙控制时，有可能用到的停顿时间，用来等待延时稳定或反馈结束"

            ' The valve angles are joined with & and not passed through Format. They show in the
            ' default string form of their type, unlike the coordinate and speed lines.
            dat.Nodes.Add("OnValvAngle", "开阀角:" & OnValvAngle & "(°)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "角度触发下胶阀打开的提前角度，如段距1000mm，提前角度为10mm，则说明在到达下胶点前10mm时，下胶阀打开，若设为负值为滞后"
            dat.Nodes.Add("OffValvAngle", "关阀角:" & OffValvAngle & "(°)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "角度触发下胶阀关闭的提前角度，如段距1000mm，提前角度为10mm，则说明在到达下胶点前10mm时，下胶阀关闭，若设为负值为滞后"

            dat.Nodes.Add("Valve", "下胶状态:" + Valve.ToString())
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "确定是否需要下胶"

            dat.Nodes.Add("GapPosNum", "Gap点段号:" & GapPosNum)
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "间隙控制时参数"
            dat.Nodes.Add("GapVelNum", "Gap速度段号:" & GapVelNum)
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "间隙速度控制时参数"

            dat.Nodes.Add("Radius", "半径:" + Format(Radius, 3) + "(mm)")
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "下胶点转弯半径"

            dat.Nodes.Add("Side", "位置:" + Side.ToString())
            dat.Nodes(dat.Nodes.Count - 1).ToolTipText = "下胶点在圆弧中的位置，只能是首（S）、中(M)、末(E)、非圆弧(N)，用于圆弧中心点计算"
            Return dat
        End Function

        ''' <summary>
        ''' Refreshes the text of a node built by ToNode after the point has changed. It returns
        ''' False and leaves the node untouched when the node is not a level-1 "DJ" node.
        ''' </summary>
        Friend Function SetNode(Dis As DispensingCCM, Node As TreeNode) As Boolean
            ' Level 1 means the node sits directly under a root node. A "DJ" node at any other
            ' depth is rejected.
            If Node.Level = 1 AndAlso Node.Name = "DJ" Then
                Node.Tag = Me
                Node.Text = Me.ToStr(Dis)
                ' Looks up each child by the key ToNode gave it. If a key is missing, the WinForms
                ' collection indexer returns Nothing, and setting Text on it fails.
                Node.Nodes("X").Text = "X轴坐标:" + Format(X, 3) + "(mm)"
                Node.Nodes("Y").Text = "Y轴坐标:" + Format(Y, 3) + "(mm)"
                Node.Nodes("Z").Text = "Z轴坐标:" + Format(Z, 3) + "(mm)"
                Node.Nodes("C").Text = "C轴角度:" + Format(C, 3) + "(°)"
                Node.Nodes("Vel").Text = "速度:" + Format(Vel, 3) + "(mm/s)"
                Node.Nodes("EndVel").Text = "末速度:" + Format(EndVel, 3) + "(mm/s)"
                Node.Nodes("MaxVel").Text = "最大速度:" + Format(MaxVel, 3) + "(mm/s)"
                Node.Nodes("MoveDelay").Text = "到位延时:" + Format(MoveDelay, 3) + "(s)"
                Node.Nodes("OnValvAngle").Text = "开阀角:" & OnValvAngle & "(°)"
                Node.Nodes("OffValvAngle").Text = "关阀角:" & OffValvAngle & "(°)"
                Node.Nodes("Valve").Text = "下胶状态:" + Valve.ToString()
                Node.Nodes("GapPosNum").Text = "Gap点段号:" & GapPosNum
                Node.Nodes("GapVelNum").Text = "Gap速度段号:" & GapVelNum
                Node.Nodes("Radius").Text = "半径:" + Format(Radius, 3) + "(mm)"
                Node.Nodes("Side").Text = "位置:" + Side.ToString()
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Resets every field. Vel starts at 30 and MaxVel at 100. The other numbers start at zero,
        ''' and the valve is off.
        ''' </summary>
        Public Sub Init()
            X = 0
            Y = 0
            Z = 0
            C = 0
            Vel = 30
            MaxVel = 100
            EndVel = 0
            MoveDelay = 0
            OnValvAngle = 0
            OffValvAngle = 0
            Valve = False
            ' Both gap segment numbers are set to -1 and not 0.
            GapPosNum = -1
            GapVelNum = -1
            Radius = 0
            Side = DisSideType.Null
        End Sub

    End Structure
End Class
End Namespace

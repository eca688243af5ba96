Imports kintaidotnetxl
Imports WMX3ApiCLR
Namespace GALVANO
Public Class Wmx_Card
    ''' <summary>
    ''' Mixed node kinds in card order; the typed accessors index it by this position.
    ''' </summary>
    Friend Node As New List(Of Object)
    Public Modules As New WMX3ApiCLR.ModulesInfo
    Public EcMasterInfo As New WMX3ApiCLR.EcApiCLR.EcMasterInfo
    ''' <summary>
    ''' Appends at position NodeCount, so each node's index is its insertion order. Any object is
    ''' accepted; one that is none of the six node kinds makes every typed accessor throw at its
    ''' position and makes GetNodeMode return Null.
    ''' </summary>
    Public Sub Add(ByVal Obj As Object)
        Node.Add(Obj)
    End Sub
    ''' <summary>
    ''' Empties only Node; the Axis, IO, AD, DA and Encoder lists keep their entries.
    ''' </summary>
    Public Sub NodeClear()
        Node.Clear()
    End Sub
    ''' <summary>
    ''' Valid positions run from 0 to NodeCount - 1; for example, after three Add calls NodeCount is
    ''' 3 and positions 0 to 2 can be read.
    ''' </summary>
    Public ReadOnly Property NodeCount() As Integer
        Get
            Return Node.Count
        End Get
    End Property
    ''' <summary>
    ''' Default property, so card(i) gives the axis node; any other kind at i throws
    ''' ArgumentException.
    ''' </summary>
    Default Public ReadOnly Property AxisNode(ByVal Num As Integer) As Wmx_Axis_Node
        Get
            If TypeOf Node(Num) Is Wmx_Axis_Node Then
                AxisNode = CType(Node(Num), Wmx_Axis_Node)
            Else Throw New ArgumentException("Type of this node is not Axis!")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Works like AxisNode: a node of another kind throws ArgumentException, and a position outside
    ''' Node throws from the List indexer before the type test runs. ADNode, DANode, EncoderNode and
    ''' ExtendNode follow the same pattern.
    ''' </summary>
    Public ReadOnly Property IONode(ByVal Num As Integer) As Wmx_IO_Node
        Get
            If TypeOf Node(Num) Is Wmx_IO_Node Then
                IONode = CType(Node(Num), Wmx_IO_Node)
            Else Throw New ArgumentException("Type of this node is not IO!")
            End If
        End Get
    End Property
    Public ReadOnly Property ADNode(ByVal Num As Integer) As Wmx_AD_Node
        Get
            If TypeOf Node(Num) Is Wmx_AD_Node Then
                ADNode = CType(Node(Num), Wmx_AD_Node)
            Else Throw New ArgumentException("Type of this node is not AD!")
            End If
        End Get
    End Property
    Public ReadOnly Property DANode(ByVal Num As Integer) As Wmx_DA_Node
        Get
            If TypeOf Node(Num) Is Wmx_DA_Node Then
                DANode = CType(Node(Num), Wmx_DA_Node)
            Else Throw New ArgumentException("Type of this node is not DA!")
            End If
        End Get
    End Property
    Public ReadOnly Property EncoderNode(ByVal Num As Integer) As Wmx_Encoder_Node
        Get
            If TypeOf Node(Num) Is Wmx_Encoder_Node Then
                EncoderNode = CType(Node(Num), Wmx_Encoder_Node)
            Else Throw New ArgumentException("Type of this node is not Encoder!")
            End If

        End Get
    End Property
    Public ReadOnly Property ExtendNode(ByVal Num As Integer) As Wmx_Extend_Node
        Get
            If TypeOf Node(Num) Is Wmx_Extend_Node Then
                ExtendNode = CType(Node(Num), Wmx_Extend_Node)
            Else
                Throw New ArgumentException("Type of this node is not Extend!")
            End If
        End Get
    End Property
    ''' <summary>
    ''' A position outside Node still throws from the list; an object of an unlisted kind returns
    ''' Null.
    ''' </summary>
    Public Function GetNodeMode(ByVal Num As Integer) As GALVANO.Wmx_ControlerBase.Node_Type
        ' Select Case True runs the cases top to bottom and takes the first TypeOf that is True.
        ' Each branch then reads through the matching typed accessor, whose own type test passes,
        ' so it cannot throw there. For example, if Node(2) is a Wmx_IO_Node, the Axis case fails,
        ' the IO case matches, and IONode(2).Node_Mode is returned.
        Select Case True
            Case TypeOf Node(Num) Is Wmx_Axis_Node
                Return AxisNode(Num).Node_Mode
            Case TypeOf Node(Num) Is Wmx_IO_Node
                Return IONode(Num).Node_Mode
            Case TypeOf Node(Num) Is Wmx_AD_Node
                Return ADNode(Num).Node_Mode
            Case TypeOf Node(Num) Is Wmx_DA_Node
                Return DANode(Num).Node_Mode
            Case TypeOf Node(Num) Is Wmx_Encoder_Node
                Return EncoderNode(Num).Node_Mode
            Case TypeOf Node(Num) Is Wmx_Extend_Node
                Return ExtendNode(Num).Node_Mode
            Case Else
                Return Wmx_ControlerBase.Node_Type.Null
        End Select
    End Function
    Public ReadOnly Property EngineVersion As String
        Get
            ' Joins Major, Minor, Revision and Fix in that order, with MyVersion_Special between
            ' each pair. It reads Modules as currently stored, and nothing in this class fills
            ' Modules.
            Return Me.Modules.Engine.MajorVersion.ToString & MyVersion_Special & Modules.Engine.MinorVersion.ToString & MyVersion_Special & Modules.Engine.RevisionVersion.ToString & MyVersion_Special & Modules.Engine.FixVersion.ToString
        End Get
    End Property
    ReadOnly Property ModuleVersion(ByVal Num As Integer) As String
        Get
            ' Uses the same four-part format for the module at Num in Modules.Modules; a Num
            ' outside that collection throws.
            Return Me.Modules.Modules(Num).MajorVersion.ToString & MyVersion_Special & Modules.Modules(Num).MinorVersion.ToString & MyVersion_Special & Modules.Modules(Num).RevisionVersion.ToString & MyVersion_Special & Modules.Modules(Num).FixVersion.ToString
        End Get
    End Property
    ''' <summary>
    ''' Queries the engine on every read. The status object is returned even when Result reports
    ''' failure.
    ''' </summary>
    Shared ReadOnly Property EngineStatus As WMX3ApiCLR.EngineStatus
        Get
            ' Shared, so it uses no card instance; each read allocates a fresh status object for
            ' GetEngineStatus to fill.
            Dim EngineSta As New WMX3ApiCLR.EngineStatus
            Dim Result As Integer
            Result = Wmx_ControlerBase.Wmx3Lib.GetEngineStatus(EngineSta)
            ' The result code goes to ErrProcess together with the success and failure texts; the
            ' property returns afterwards whatever that outcome was.
            ErrProcess(ErrModule.Base, "EngineStatus", Result, False, "Get EngineStatus Success.", "Get EngineStatus", 192)
            Return EngineSta
        End Get
    End Property
    Public ReadOnly Property MaxAxisCount As Integer
        Get
            ' Reflects MyMaxAxisCount, which is 128 unless set.
            MaxAxisCount = MyMaxAxisCount
        End Get
    End Property
    ''' <summary>
    ''' Settable backing value for the read-only MaxAxisCount; no check here limits what it may be
    ''' set to.
    ''' </summary>
    Public Property MyMaxAxisCount As Integer = 128
    Public Property EMG As Wmx_X
    ''' <summary>
    ''' Channel and address counters that start at zero and are visible only inside the assembly.
    ''' </summary>
    Friend In_CH As Integer = 0, Out_CH As Integer = 0, Input_Addr As Integer = 0, Output_Addr As Integer = 0
    ''' <summary>
    ''' These typed lists are kept apart from Node, and nothing here ties their entries to Node
    ''' positions.
    ''' </summary>
    Public IO As New List(Of Wmx_IO)
    Public Axis As New List(Of Wmx_Axis)
    Public AD As New List(Of Wmx_AD)
    Public DA As New List(Of Wmx_DA)
    Public Encoder As New List(Of Wmx_Encoder)

End Class
End Namespace

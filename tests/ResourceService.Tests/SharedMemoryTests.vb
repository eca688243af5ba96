Imports System.IO
Imports System.Threading.Tasks
Imports Xunit

''' <summary>Master and client selection on the shared memory, and its cross-process lock, inside this process.</summary>
Public Class SharedMemoryTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own empty
    ''' temp folder, and memory opened in one test cannot be seen by another.
    ''' </summary>
    Private ReadOnly Shm As String = TempDir()

    Sub New()
        ' This is set before any SharedMemory or SaveBase is built here, and it names the same
        ' folder that Rig.Client later points at.
        Environment.SetEnvironmentVariable("PLC_SHM_DIR", Shm)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Shm, True)
    End Sub

    <Fact>
    Public Sub FirstToOpenIsMaster_OthersClients_UntilTheMasterCloses()
        Dim First As New SharedMemory, Second As New SharedMemory, Third As New SharedMemory
        Assert.Equal(SharedMemory.ReturnType.Master, First.Open("T", 64))
        Assert.Equal(SharedMemory.ReturnType.Subsidiary, Second.Open("T", 64))
        First.Close()
        ' Second is still open at this point, yet the next opener, Third, is the one reported as
        ' master, not Second.
        Assert.Equal(SharedMemory.ReturnType.Master, Third.Open("T", 64))
        Second.Close() : Third.Close()
    End Sub

    <Fact>
    Public Sub EveryOpenerSeesTheSameMemory()
        Dim A As New SharedMemory, B As New SharedMemory
        A.Open("T", 64) : B.Open("T", 64)
        A.Write(10, 123456789)
        Assert.Equal(123456789, B.ReadInt32(10))
        A.Close() : B.Close()
    End Sub

    <Fact>
    Public Sub ClientIsRefusedWhenNoServiceRuns()
        ' No "PLC" memory has been opened in this folder. So a client SaveBase must throw, and the
        ' message text is matched exactly as it stands.
        PLC.Master = False
        Dim Ex = Assert.Throws(Of ArgumentException)(Function() New SaveBase)
        Assert.Contains("资源服务器软件未打开", Ex.Message)
    End Sub

    <Fact>
    Public Sub SecondMasterIsRefusedWhileOneRuns()
        Dim Service As New SharedMemory
        ' The service's memory is opened under the name and size the real service uses.
        Service.Open("PLC", SaveBase.SaveNum)
        PLC.Master = True
        Assert.Throws(Of ArgumentException)(Function() New SaveBase)
        Service.Close()
    End Sub

    <Fact>
    Public Sub CountsAddedByTwoClientsAtOnceAreAllKept()
        Dim Service As New SharedMemory
        Service.Open("PLC", SaveBase.SaveNum)
        Dim A = Client(Shm), B = Client(Shm)
        ' The totals below follow from the calls. OutCom_No gets 5000 from A and 5000 from B.
        ' OutCom_No + 4 reaches 10000 only if each of B's 5000 second calls adds 2. A lost update
        ' between the two clients would leave a lower number.
        Parallel.Invoke(Sub()
                            For I = 1 To 5000 : A.AddOutCom(True, 1, 0) : Next
                        End Sub,
                        Sub()
                            For I = 1 To 5000 : B.AddOutCom(True, 1, 0) : B.AddOutCom(False, 0, 2) : Next
                        End Sub)
        Assert.Equal(10000, A.ReadInt32(SaveBase.OutCom_No))
        Assert.Equal(10000, A.ReadInt32(SaveBase.OutCom_No + 4))
        Assert.True(A.ProduceLogUpdata)
        A.Close() : B.Close() : Service.Close()
    End Sub

    <Fact>
    Public Sub EachOfTheThirtyTwoStateFlagsHasItsOwnBit_OutsideTheCounts()
        Dim Service As New SharedMemory
        Service.Open("PLC", SaveBase.SaveNum)
        Dim A = Client(Shm)
        ' These bits sit at byte edges. Each one set alone must be the only one of the 32 flags
        ' read as true, and it must leave the count at OutCom_No at zero.
        For Each No In {0, 8, 15, 16, 24, 31}
            A(No) = True
            Assert.Equal({No}, Enumerable.Range(0, 32).Where(Function(I) A(I)))
            Assert.Equal(0, A.ReadInt32(SaveBase.OutCom_No))
            A(No) = False
        Next
        A.Close() : Service.Close()
    End Sub
End Class

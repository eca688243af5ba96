Imports System.IO
Imports Xunit

''' <summary>Two ResourceService processes on 127.0.0.1, each with its own folder and shared memory.</summary>
Public Class TwoStations
    Implements IDisposable
    ''' <summary>
    ''' This is created as a field initializer, so Screen.Name is already known when the constructor
    ''' builds the stations.
    ''' </summary>
    Public ReadOnly Screen As New Display
    Public ReadOnly S1, S2 As Station

    Sub New()
        ' Both ports are reserved together so the two stations get distinct ports. Each station's
        ' appsettings lists both of them.
        Dim Root = TempDir(), Ports = FreePorts(2)
        ' The slices fit the tests below: WL1, WL3 and LW12 travel from station 1 to station 2,
        ' WL5 travels from station 2, and WL9 does not travel.
        S1 = New Station(Root, 1, Ports, "0 4 10 3", Screen.Name)
        S2 = New Station(Root, 2, Ports, "4 4 20 3", Screen.Name)
        ' Start blocks until each station logs its bus setup, so both are running before any test
        ' uses the fixture.
        S1.Start() : S2.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' The close requests sit inside Try so that the station folders and Xvfb are still
            ' cleaned up if a request throws. Their results are ignored here.
            S1.RequestClose() : S2.RequestClose()
        Finally
            S1.Dispose() : S2.Dispose() : Screen.Dispose()
        End Try
    End Sub
End Class

Public Class StationLinkTests
    Implements IClassFixture(Of TwoStations)
    ''' <summary>
    ''' This fixture is shared, so both stations keep running across all three tests, and each test
    ''' writes its own words.
    ''' </summary>
    Private ReadOnly T As TwoStations

    Sub New(T As TwoStations)
        Me.T = T
    End Sub

    <Fact>
    Public Sub WordWrittenInStation1SliceAppearsInStation2()
        Dim C1 = Client(T.S1.ShmDir), C2 = Client(T.S2.ShmDir)
        C1.Write(SaveBase.WL_No + 2 * 1, CShort(1234))
        C1.Write(SaveBase.LW_No + 2 * 12, CShort(-7))
        C2.Write(SaveBase.WL_No + 2 * 5, CShort(555))
        ' Offsets are in bytes, so word n sits at WL_No + 2 * n. Here +2 is WL1 and +24 is LW12.
        Assert.True(WaitFor(Function() C2.ReadInt16(SaveBase.WL_No + 2) = 1234 AndAlso C2.ReadInt16(SaveBase.LW_No + 24) = -7, 5))
        Assert.True(WaitFor(Function() C1.ReadInt16(SaveBase.WL_No + 10) = 555, 5))
        C1.Close() : C2.Close()
    End Sub

    <Fact>
    Public Sub WordOutsideTheSenderSliceStaysLocal()
        Dim C1 = Client(T.S1.ShmDir), C2 = Client(T.S2.ShmDir)
        C1.Write(SaveBase.WL_No + 2 * 9, CShort(99))
        C1.Write(SaveBase.WL_No + 2 * 3, CShort(98))
        Assert.True(WaitFor(Function() C2.ReadInt16(SaveBase.WL_No + 6) = 98, 5))
        ' This is checked only after WL3 has arrived, so the bus has had time to carry WL9 if it
        ' had been in the slice.
        Assert.Equal(0S, C2.ReadInt16(SaveBase.WL_No + 18))
        C1.Close() : C2.Close()
    End Sub

    <Fact>
    Public Sub ProgramFlagsSetByGalvanoAreCleared()
        Dim C1 = Client(T.S1.ShmDir)
        ' A client sets flag 3, and the running service must clear it within 5 seconds.
        C1.Item(3) = True
        Assert.True(WaitFor(Function() Not C1.Item(3), 5))
        C1.Close()
    End Sub
End Class

Public Class DataKtsTests
    <Fact>
    Public Sub CloseRequestSavesDataKtsAndRestartLoadsIt()
        Using Screen As New Display, S As New Station(TempDir(), 1, FreePorts(1), "", Screen.Name)
            S.Start()
            Dim C = Client(S.ShmDir)
            C.Write(SaveBase.DT_No + 2 * 100, CShort(4321))
            C.Close()
            Assert.True(S.RequestClose())
            Dim Saved = File.ReadAllBytes(S.DataKts)
            ' The saved file is exactly SaveNum bytes long: the whole memory image.
            Assert.Equal(SaveBase.SaveNum, Saved.Length)
            Assert.Equal(4321S, BitConverter.ToInt16(Saved, SaveBase.DT_No + 200))
            Assert.Equal(0, Saved(SaveBase.State_No + 1) And &H80) ' State(15) was cleared before saving
            ' Removing PLC.shm means the value read after the restart can only have come from
            ' Data.kts.
            File.Delete(Path.Combine(S.ShmDir, "PLC.shm"))
            S.Start()
            C = Client(S.ShmDir)
            Assert.Equal(4321S, C.ReadInt16(SaveBase.DT_No + 200))
            C.Close()
            Assert.True(S.RequestClose())
        End Using
    End Sub
End Class

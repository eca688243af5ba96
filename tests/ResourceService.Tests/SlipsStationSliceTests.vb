Imports Xunit

Public Class StationSliceTests
    ''' <summary>
    ''' A slice ending at WL511 and one ending past LW32767 are written at the other station, which
    ''' then still closes on request.
    ''' </summary>
    <Fact>
    Public Sub SliceAtTheEndOfWlAndPastLw32767Arrives()
        Using Screen As New Display
            Dim Root = TempDir(), Ports = FreePorts(2)
            Using S1 As New Station(Root, 1, Ports, "508 4 32760 10", Screen.Name), S2 As New Station(Root, 2, Ports, "", Screen.Name)
                S1.Start() : S2.Start()
                Dim C1 = Client(S1.ShmDir), C2 = Client(S2.ShmDir)
                C1.Write(SaveBase.WL_No + 2 * 511, CShort(4321))
                C1.Write(SaveBase.LW_No + 2 * 32769, CShort(-9))
                Assert.True(WaitFor(Function() C2.ReadInt16(SaveBase.WL_No + 2 * 511) = 4321 AndAlso C2.ReadInt16(SaveBase.LW_No + 2 * 32769) = -9))
                C1.Close() : C2.Close()
                Assert.True(S2.RequestClose())
                Assert.True(S1.RequestClose())
            End Using
        End Using
    End Sub
End Class

''' <summary>
''' The rules that the jobs rest on: best times, sequence numbers, the best boxes and the marks.
''' </summary>
Public Class RuleTests

    <Fact>
    Public Sub BestTimesLeaveOutRowZeroTooFastReadingsAndScarceSectors()
        Run(Sub()
                ' With lap 0 counted the best would be 34.80.
                Dim rowZero As Integer = Seed("row 0", {3480}, {3600}, {3500}, {3500})
                ' The example of SerchBestTime: 10 lies below the mean less the deviation.
                Dim tooFast As Integer = Seed("too fast", {5000}, {4000}, {4200}, {4400}, {1000})
                ' Rows 1-3 hold 40, 42 and 44, so the cutoff is 40, and a time equal to it counts.
                Dim atCutoff As Integer = Seed("at cutoff", {5000}, {4000}, {4200}, {4400})
                ' With every reading alike the cutoff is that reading.
                Dim alike As Integer = Seed("alike", {5000}, {4500}, {4500})
                ' Sector 1 has two readings in five laps after lap 0, not more than half.
                Dim scarce As Integer = Seed("scarce", {4000, 1000}, {4000, 1000}, {4100, 1100}, {4200}, {4300}, {4400})

                Dim best = Query("select run_no, best_lap, best_sect_1 from run_h").Rows.Cast(Of DataRow).ToDictionary(Function(r) CInt(r("run_no")))
                Assert.Equal(3500L, best(rowZero)("best_lap"))
                Assert.Equal(4000L, best(tooFast)("best_lap"))
                Assert.Equal(4000L, best(atCutoff)("best_lap"))
                Assert.Equal(4500L, best(alike)("best_lap"))
                Assert.Equal(4100L, best(scarce)("best_lap"))
                Assert.Equal(0L, best(scarce)("best_sect_1"))
            End Sub)
    End Sub

    <Fact>
    Public Sub GetSeqStartsANewKeyAtOneAndCountsOn()
        Run(Sub()
                Dim db As New CDatabase
                db.OpenDB()
                Assert.Equal({1, 2}, {db.GetSeq("run_id"), db.GetSeq("run_id")})
                db.CloseDB()
            End Sub)
    End Sub

    ''' <summary>
    ''' Lap best 35, sector bests 14 and 20.8; sector 3 has one reading after lap 0, so its best is 0.
    ''' </summary>
    Private Shared Function ShowMarkedRun() As Form1
        Seed("Tsukuba", {3400, 1300, 2100, 500}, {3600, 1450, 2150}, {3500, 1400, 2100, 600}, {3500, 1420, 2080})
        Return ShowMain()
    End Function

    <Fact>
    Public Sub BestBoxesSumTheSectorsAndLeaveZeroEmpty()
        Run(Sub()
                Dim main As Form1 = ShowMarkedRun()
                Assert.Equal({"35", "14", "20.8", "", "", ""}, {main.TextBoxBestLap.Text, main.TextBoxBestSect1.Text, main.TextBoxBestSect2.Text, main.TextBoxBestSect3.Text, main.TextBoxBestSect4.Text, main.TextBoxBestSect5.Text})
                Assert.Equal("34.8", main.TextBoxBestLapE.Text)
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub FasterThanTheBestIsStruckOutAndEqualIsYellow()
        Run(Sub()
                Dim main As Form1 = ShowMarkedRun()
                Dim struck = Function(row As Integer, column As String) Harness.Struck(main.DataGridView2.Rows(row).Cells(column))
                Dim yellow = Function(row As Integer, column As String) main.DataGridView2.Rows(row).Cells(column).Style.BackColor = Color.Yellow

                Assert.Equal({True, False, False, False}, {struck(0, "LapTime"), struck(1, "LapTime"), struck(2, "LapTime"), struck(3, "LapTime")})
                Assert.Equal({False, False, True, True}, {yellow(0, "LapTime"), yellow(1, "LapTime"), yellow(2, "LapTime"), yellow(3, "LapTime")})
                Assert.Equal({True, False, True, False}, {struck(0, "Sect1"), yellow(1, "Sect1"), yellow(2, "Sect1"), struck(2, "Sect1")})
                ' A sector best of 0 strikes out every reading of that sector.
                Assert.Equal({True, False, True, False}, {struck(0, "Sect3"), struck(1, "Sect3"), struck(2, "Sect3"), struck(3, "Sect3")})
                main.Close()
            End Sub)
    End Sub

End Class

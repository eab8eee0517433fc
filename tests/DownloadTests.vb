Imports System.IO

''' <summary>
''' The download job against the lap timer stand-in, and the rules by which WriteDB reads its text.
''' </summary>
Public Class DownloadTests

    ''' <summary>
    ''' Points the program at this machine and starts the stand-in serving that file.
    ''' </summary>
    Private Shared Function Serve(ByVal records As String) As Process
        Global.SmartLapView.My.MySettings.Default("ipOrHost") = "127.0.0.1"
        Dim stub As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LapTimerStub.exe") & """ """ & records & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        stub.StandardOutput.ReadLine()
        Return stub
    End Function

    <Fact>
    Public Sub DownloadSavesTheServedRunsAndShowsTheNewest()
        Run(Sub()
                Dim stub As Process = Serve(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "records.txt"))
                Try
                    Dim main As Form1 = ShowMain()
                    ' The completion box is modal and blocks inside the click, so its answer must
                    ' be registered first; the timer then clicks OK from within the box's own
                    ' loop.
                    Dim said As List(Of String) = AnswerBoxes("OK")
                    main.ButtonDownLoad.PerformClick()
                    Pump()

                    Assert.Equal("ダウンロードが完了しました。", said.Single())
                    Dim runs = Query("select run_no, laps, run_time, best_lap, best_sect_1, best_sect_2, best_sect_3 from run_h order by run_no").Rows
                    ' Columns follow the select list, and times are in hundredths of a second, so
                    ' 14150 is a run of 141.50 seconds.
                    Assert.Equal(New Object() {1L, 4L, 14150L, 3540L, 1490L, 2010L, 0L}, runs(0).ItemArray)
                    Assert.Equal(New Object() {2L, 4L, 21700L, 5420L, 1170L, 1790L, 2450L}, runs(1).ItemArray)
                    ' Ten rows for two runs of four laps each is consistent with every run also
                    ' keeping its lap 0.
                    Assert.Equal(10L, Query("select count(*) from run_d").Rows(0)(0))
                    Assert.True(main.DataGridView1.Rows(1).Selected)
                    ' The grid shows seconds as a Double, so a stored 5620 would show as 56.2
                    ' here.
                    Assert.Equal(56.2, main.DataGridView2.Rows(0).Cells("LapTime").Value)
                    main.Close()
                Finally
                    stub.Kill()
                    stub.WaitForExit()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub WithNoLapTimerAnErrorIsShownAndNothingSaved()
        Run(Sub()
                Global.SmartLapView.My.MySettings.Default("ipOrHost") = "127.0.0.1"
                Dim main As Form1 = ShowMain()
                ' Two boxes are expected and both are answered, but only the first message is
                ' checked.
                Dim said As List(Of String) = AnswerBoxes("OK", 2)
                main.ButtonDownLoad.PerformClick()
                Pump()

                Assert.EndsWith("PCをWifiに接続してからダウンロードしてください。", said(0))
                Assert.False(Application.OpenForms.OfType(Of FormDownLoad).Any(Function(f) f.Visible))
                Assert.Equal(0L, Query("select count(*) from run_h").Rows(0)(0))
                main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' Hands the text, a space for each line feed, to WriteDB as a download does, and returns the
    ''' laps saved: run_no, lap_no, lap_time and the five sectors of each.
    ''' </summary>
    Private Shared Function Write(ByVal text As String) As Object()()
        Dim main As Form1 = ShowMain()
        ' WriteDB is a private instance method, so it is reached by reflection; each space becomes
        ' a line feed, which makes every space-separated token one line and turns a double space
        ' into a blank line.
        GetType(Form1).GetMethod("WriteDB", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {text.Replace(" ", vbLf)})
        main.Close()
        Return Query("select * from run_d order by run_no, lap_no").Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray).ToArray()
    End Function

    <Fact>
    Public Sub EachLineGivesUpToFiveSectorsAndTheLapTimeLast()
        Run(Sub()
                ' The last comma field of a line is the lap time and the ones before it fill
                ' sectors 1 to 5 in order; for example, "12.00,31.00" gives a lap time of 3100 and
                ' sector 1 of 1200.
                Dim laps = Write("NAME 000.00 30.00 12.00,31.00 10.00,11.00,32.00 1.00,2.00,3.00,33.00 1.00,2.00,3.00,4.00,34.00 1.00,2.00,3.00,4.00,5.00,35.00")
                Assert.Equal(New Object() {1L, 0L, 3000L, 0L, 0L, 0L, 0L, 0L}, laps(0))
                Assert.Equal(New Object() {1L, 1L, 3100L, 1200L, 0L, 0L, 0L, 0L}, laps(1))
                Assert.Equal(New Object() {1L, 2L, 3200L, 1000L, 1100L, 0L, 0L, 0L}, laps(2))
                Assert.Equal(New Object() {1L, 3L, 3300L, 100L, 200L, 300L, 0L, 0L}, laps(3))
                Assert.Equal(New Object() {1L, 4L, 3400L, 100L, 200L, 300L, 400L, 0L}, laps(4))
                Assert.Equal(New Object() {1L, 5L, 3500L, 100L, 200L, 300L, 400L, 500L}, laps(5))
            End Sub)
    End Sub

    <Fact>
    Public Sub RunsStartAtEach000AndTheLastNeedsNoCloseWhileOtherLinesAreSkipped()
        Run(Sub()
                ' A lap before the first 000.00, a blank line, a line with an empty first field
                ' and a run with no laps are all left out.
                Dim laps = Write("NAME 20.00,40.00 000.00  10.00,30.00 ,99.00 11.00,31.00 000.00 000.00 12.00,32.00 12.50,33.00")
                ' Tracing the input: "20.00,40.00" comes before any 000.00 and is dropped, and so
                ' are the blank line and ",99.00". The empty run between two 000.00 lines takes no
                ' run number, so "12.00,32.00" starts run 2 at lap 0, and that run is saved
                ' without a closing 000.00.
                Assert.Equal({"1:0:3000", "1:1:3100", "2:0:3200", "2:1:3300"}, laps.Select(Function(l) String.Join(":", l.Take(3))))
                Assert.Equal(2L, Query("select count(*) from run_h").Rows(0)(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub LapsAndRunTimeCountOnlyLapTimesAfterLapZero()
        Run(Sub()
                ' The line "10.00," has sector 1 as 10.00 and an empty last field, so lap 2 is
                ' stored with a lap time of 0.
                Dim laps = Write("NAME 000.00 10.00,30.00 10.00,31.00 10.00, 10.00,32.00")
                Assert.Equal(New Object() {1L, 2L, 0L, 1000L, 0L, 0L, 0L, 0L}, laps(2))
                ' Laps 1 and 3 are counted but lap 2, whose time is 0, is not; the run time is
                ' 3100 + 3200 = 6300, which leaves out lap 0's 3000.
                Assert.Equal(New Object() {2L, 6300L}, Query("select laps, run_time from run_h").Rows(0).ItemArray)
            End Sub)
    End Sub

End Class

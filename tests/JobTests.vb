''' <summary>
''' One test for each job of the main window, driven as its user would.
''' </summary>
Public Class JobTests

    ' Lap best 47.8 (47.0 is dropped as too fast), so lap 2 is struck out and lap 3 yellow.
    Private Shared ReadOnly Motegi As Integer()() = {New Integer() {5000, 2000, 3000}, New Integer() {4800, 1900, 2900}, New Integer() {4700, 1850, 2850}, New Integer() {4780, 1900, 2850}}
    ' Lap best 35, sector bests 14 and 20.8; sectors 3 to 5 have no reading, so their best is 0.
    Private Shared ReadOnly Tsukuba As Integer()() = {New Integer() {3400, 1300, 2100}, New Integer() {3600, 1450, 2150}, New Integer() {3500, 1400, 2100}, New Integer() {3500, 1420, 2080}}

    ''' <summary>
    ''' Saves Motegi as run 1 and Tsukuba as run 2, and starts the main window on them.
    ''' </summary>
    Private Shared Function ShowTwoRuns() As Form1
        ' In a fresh copy of the database the seeding order makes Motegi run 1 and Tsukuba run 2,
        ' and the other tests rely on that.
        Seed("Motegi", Motegi)
        Seed("Tsukuba", Tsukuba)
        Return ShowMain()
    End Function

    ''' <summary>
    ''' Clicks the first run in the list.
    ''' </summary>
    Private Shared Sub SelectFirst(ByVal main As Form1)
        ' Setting the current cell selects row 0 the way a click would, and the pump lets the
        ' selection handlers load that run.
        main.DataGridView1.CurrentCell = main.DataGridView1.Rows(0).Cells("laps")
        Pump()
    End Sub

    <Fact>
    Public Sub StartListsTheRunsNotDeletedAndShowsTheNewest()
        Run(Sub()
                Seed("Motegi", Motegi)
                ' Suzuka takes run number 2 and is then deleted, so the list should skip from 1 to
                ' 3 rather than renumber.
                Dim db As New CDatabase : db.OpenDB() : db.DeleteRunH(Seed("Suzuka", Motegi)) : db.CloseDB()
                Seed("Tsukuba", Tsukuba)
                Dim main As Form1 = ShowMain()

                Assert.EndsWith("  1.0.0.0", main.Text)
                Assert.Equal({1, 3}, main.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("run_no").Value)))
                Assert.True(main.DataGridView1.Rows(1).Selected)
                Assert.Equal(4, main.DataGridView2.Rows.Count)
                ' Lap 0 of Tsukuba, 34.00, is faster than the best of 35, so it is struck out.
                Assert.True(Struck(main.DataGridView2.Rows(0).Cells("LapTime")))
                Assert.Equal("35", main.TextBoxBestLap.Text)
                Assert.Equal({"Tsukuba", "car Tsukuba", "memo Tsukuba"}, {main.TextBoxTrackName.Text, main.TextBoxCarName.Text, main.TextBoxMemo.Text})
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectingARunShowsItsLapsBestsAndHeader()
        Run(Sub()
                Dim main As Form1 = ShowTwoRuns()

                SelectFirst(main)
                ' Motegi's lap 0 is stored as 5000 hundredths and is shown as 50.0 seconds.
                Assert.Equal(50.0, main.DataGridView2.Rows(0).Cells("LapTime").Value)
                ' Row 2 holds 47.00, which is below the best of 47.8, so it is struck out; row 3
                ' holds 47.80, which equals the best, so it is yellow.
                Assert.True(Struck(main.DataGridView2.Rows(2).Cells("LapTime")))
                Assert.Equal(Color.Yellow, main.DataGridView2.Rows(3).Cells("LapTime").Style.BackColor)
                Assert.Equal("47.8", main.TextBoxBestLap.Text)
                Assert.Equal("Motegi", main.TextBoxTrackName.Text)
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub AHeaderEditIsSavedWhenAnotherRunIsSelected()
        Run(Sub()
                Dim main As Form1 = ShowTwoRuns()

                ' Run 2 is the one selected on start, so these edits belong to it and are still
                ' unsaved when run 1 is selected.
                main.DateTimePicker1.Value = #5/3/2026 10:20:00 AM#
                main.TextBoxTrackName.Text = "Fuji"
                main.TextBoxCarName.Text = "Swift"
                main.TextBoxMemo.Text = "wet"
                SelectFirst(main)

                Dim saved As DataRow = Query("select * from run_h where run_no = 2").Rows(0)
                Assert.Equal(#5/3/2026 10:20:00 AM#, CDate(saved("disp_date_time")))
                Assert.Equal({"Fuji", "Swift", "wet"}, {saved("track_name"), saved("car_name"), saved("memo")})
                Assert.True(main.DataGridView1.Rows(0).Selected)
                Assert.Equal("Motegi", main.TextBoxTrackName.Text)
                ' The list row is refreshed as well as the database, so the new track name shows
                ' without a reload.
                Assert.Equal("Fuji", main.DataGridView1.Rows(1).Cells("track_name").Value)
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAskedAndAnsweredYesTakesTheRunOffTheList()
        Run(Sub()
                Dim main As Form1 = ShowTwoRuns()
                SelectFirst(main)

                ' Answering No must leave both runs listed.
                AnswerBoxes("No")
                main.ToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Equal(2, main.DataGridView1.Rows.Count)

                Dim asked As List(Of String) = AnswerBoxes("Yes")
                main.ToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Equal("このデータを削除しますか？", asked.Single())
                ' Delete only sets delete_flg to "1" and leaves the row in run_h, which is why the
                ' list query has to skip flagged runs.
                Assert.Equal("1", Query("select delete_flg from run_h where run_no = 1").Rows(0)(0))
                Assert.Equal(2, CInt(main.DataGridView1.Rows.Cast(Of DataGridViewRow).Single().Cells("run_no").Value))
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub EditedBestTimesAreStoredAndTheRunMarkedAgain()
        Run(Sub()
                Dim main As Form1 = ShowTwoRuns()
                SelectFirst(main)

                Dim shown As String = Nothing
                ' The dialog is modal, so its answer is registered before the menu click opens it.
                Answer(GetType(DialogBestEdit), Sub(form)
                                              Dim dialog = CType(form, DialogBestEdit)
                                              shown = dialog.TextBoxBestLap.Text
                                              dialog.TextBoxBestLap.Text = "47"
                                              dialog.TextBoxBestSect1.Text = "18.5"
                                              dialog.TextBoxBestSect2.Text = ""
                                              dialog.OK_Button.PerformClick()
                                          End Sub)
                main.ToolStripMenuItem2.PerformClick()
                Pump()

                Assert.Equal("47.8", shown)
                Dim saved As DataRow = Query("select * from run_h where run_no = 1").Rows(0)
                ' The edited text is turned into hundredths: "47" becomes 4700, "18.5" becomes
                ' 1850, and an empty box becomes 0.
                Assert.Equal({4700L, 1850L, 0L}, {saved("best_lap"), saved("best_sect_1"), saved("best_sect_2")})
                Assert.True(main.DataGridView1.Rows(0).Selected)
                Assert.Equal("47", main.TextBoxBestLap.Text)
                ' With the best now at 47.00, lap 2 is no longer faster than the best, so it loses
                ' the strike and turns yellow as an equal.
                Assert.False(Struck(main.DataGridView2.Rows(2).Cells("LapTime")))
                Assert.Equal(Color.Yellow, main.DataGridView2.Rows(2).Cells("LapTime").Style.BackColor)

                ' Confirmed with no run selected, the dialog changes nothing.
                main.DataGridView1.ClearSelection()
                Answer(GetType(DialogBestEdit), Sub(form) CType(form, DialogBestEdit).OK_Button.PerformClick())
                main.ToolStripMenuItem2.PerformClick()
                Pump()
                Assert.Equal(4700L, Query("select best_lap from run_h where run_no = 1").Rows(0)(0))
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub CopyPutsTheLapsOnTheClipboard()
        Run(Sub()
                Seed("Tsukuba", Tsukuba)
                Dim main As Form1 = ShowMain()

                ' Expected text: one header row, then one row per lap. Cells are separated by tabs
                ' and rows end in CRLF. Seconds are shown without trailing zeros, so 1450 is
                ' written as "14.5". Sectors 3 to 5 are 0 for Tsukuba, so their cells are empty.
                main.CopyToolStripMenuItem.PerformClick()
                Assert.Equal("Lap" & vbTab & "Lap Time" & vbTab & "Sect. 1" & vbTab & "Sect. 2" & vbTab & "Sect. 3" & vbTab & "Sect. 4" & vbTab & "Sect. 5" & vbCrLf &
                             "0" & vbTab & "34" & vbTab & "13" & vbTab & "21" & vbTab & vbTab & vbTab & vbCrLf &
                             "1" & vbTab & "36" & vbTab & "14.5" & vbTab & "21.5" & vbTab & vbTab & vbTab & vbCrLf &
                             "2" & vbTab & "35" & vbTab & "14" & vbTab & "21" & vbTab & vbTab & vbTab & vbCrLf &
                             "3" & vbTab & "35" & vbTab & "14.2" & vbTab & "20.8" & vbTab & vbTab & vbTab & vbCrLf, Clipboard.GetText())
                main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseSavesAPendingEditAndClosesTheDatabase()
        Run(Sub()
                Seed("Tsukuba", Tsukuba)
                Dim main As Form1 = ShowMain()

                main.TextBoxMemo.Text = "dry"
                ' No other run is selected before closing, so saving the memo is left to the close
                ' itself.
                main.Close()

                ' _Database is private, so it is read by reflection to check that closing the form
                ' also closed its connection.
                Dim database = CType(GetType(Form1).GetField("_Database", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), CDatabase)
                Assert.Equal(ConnectionState.Closed, database.Connection.State)
                Assert.Equal("dry", Query("select memo from run_h where run_no = 1").Rows(0)(0))
            End Sub)
    End Sub

End Class

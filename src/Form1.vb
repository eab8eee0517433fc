''' <summary>
''' Keeps a SQLite record of timed runs: a download takes text from Downloader.Process, WriteDB
''' parses it into runData objects holding lapData, and SaveData writes them through CDatabase
''' before the run list is reloaded. DataGridView1 lists run headers, and selecting one loads its
''' laps into DataGridView2. There, times faster than the run's stored best are struck through,
''' times equal to it are highlighted, and the best-time and header boxes are filled. Header edits
''' set dirtyFlgHeader and are written back before the selection moves, before a download and on
''' closing. Handlers that change data only set needView1Update and selectedRow, and
''' Application_Idle reloads the list and later reselects the remembered row. The database is opened
''' in Shown and closed in FormClosing, and every query runs between them.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Its Process result is the raw text that WriteDB parses.
    ''' </summary>
    Dim _Downloder As New Downloader
    ''' <summary>
    ''' Staging list: WriteDB appends parsed runs and SaveData writes every entry. ClearData must
    ''' empty it after each download, or the next SaveData would store the same runs again under new
    ''' ids.
    ''' </summary>
    Private _LapDataList As New List(Of runData)
    Private _Database As New CDatabase
    ''' <summary>
    ''' Tab-separated copy of the lap table, rebuilt by each UpdateView2 and read only by the Copy
    ''' menu handler.
    ''' </summary>
    Private _ClipBoardStr As String
    Private dataTable2 As New DataTable() ' たまたまかもしれないがclearするよりnewしたほうがUIに即座に反映される
    ''' <summary>
    ''' Stays False until Form1_Shown finishes, so the SelectionChanged events raised by the first
    ''' UpdateView1 are ignored and Shown loads the selected row itself.
    ''' </summary>
    Private startupFinished As Boolean = False
    ''' <summary>
    ''' Set by HeaderChanged when the track, car, memo or date changes, and cleared by
    ''' UpdateDataHeader after it refills those controls.
    ''' </summary>
    Private dirtyFlgHeader As Boolean = False
    Private needView1Update As Boolean = False ' View1の更新が必要
    ''' <summary>
    ''' Grid row index to reselect on a later idle pass; -1 means nothing is pending.
    ''' </summary>
    Private selectedRow As Integer = -1

    Private Sub Application_Idle(sender As Object, e As EventArgs)

        ' The reload and the reselection happen on separate idle passes. UpdateView1 selects the
        ' last row, and the remembered row is selected on the next Idle event, replacing that
        ' default.
        If needView1Update Then
            needView1Update = False
            UpdateView1()

        Else
            If selectedRow > -1 Then

                ' selectedRow must still be below the row count after the refresh. Selecting the
                ' row raises SelectionChanged, which loads its laps and header. Mono's grid keeps the
                ' last row selected beside it unless the selection is cleared first.
                DataGridView1.ClearSelection()
                DataGridView1.Rows(selectedRow).Selected = True
                DataGridView1.FirstDisplayedScrollingRowIndex = selectedRow
                selectedRow = -1 ' 一度処理してしまったら無駄なので消しておく
            End If
        End If
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unsaved header edits go to the run named in TextBoxRunNo before the connection is
        ' closed.
        If dirtyFlgHeader Then
            UpdateDBDataHeader()
        End If

        _Database.CloseDB()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Application.Idle is raised each time the application finishes processing its queued
        ' messages, and that is where deferred refreshes requested by handlers are carried out.
        AddHandler Application.Idle, AddressOf Application_Idle

    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' The connection is opened before UpdateView1 below, which queries through
        ' _Database.Connection.
        _Database.OpenDB()

        Dim info As String
        Dim versionInfo As FileVersionInfo

        ' The file version of the running assembly is appended to the window title.
        versionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        info = versionInfo.FileVersion


        Me.Text = Me.Text + "  " + info

        UpdateView1()
        ' startupFinished is still False here, so the row selected by UpdateView1 was not loaded
        ' by SelectionChanged. The same steps are run here for it.
        If DataGridView1.SelectedRows.Count > 0 Then
            UpdateView2(DataGridView1.SelectedRows(0).Cells("run_no").Value)
            MarkLapTime(DataGridView1.SelectedRows(0).Cells("best_lap").Value)
            MarkSectTime("Sect1", DataGridView1.SelectedRows(0).Cells("best_sect_1").Value)
            MarkSectTime("Sect2", DataGridView1.SelectedRows(0).Cells("best_sect_2").Value)
            MarkSectTime("Sect3", DataGridView1.SelectedRows(0).Cells("best_sect_3").Value)
            MarkSectTime("Sect4", DataGridView1.SelectedRows(0).Cells("best_sect_4").Value)
            MarkSectTime("Sect5", DataGridView1.SelectedRows(0).Cells("best_sect_5").Value)

            UpdateBest(DataGridView1.SelectedRows(0))
            UpdateDataHeader(DataGridView1.SelectedRows(0))

        End If

        startupFinished = True

    End Sub

    Private Sub Buttondownload_Click(sender As Object, e As EventArgs) Handles ButtonDownLoad.Click

        ' ダウンロード
        If dirtyFlgHeader Then
            ' Edits are saved first because UpdateView1 below selects another row, and
            ' UpdateDataHeader would then overwrite the boxes.
            UpdateDBDataHeader()
        End If

        FormDownLoad.Show()
        ' Update paints the progress form before the synchronous Process call below, which this
        ' handler waits on.
        FormDownLoad.Update()
        Dim txt As String = _Downloder.Process()
        ' WriteDB stores the parsed runs. The staging list is then emptied so the next download
        ' writes only its own runs.
        WriteDB(txt)
        'データ取り込み クリア
        ClearData()
        FormDownLoad.Close()
        MsgBox("ダウンロードが完了しました。", MsgBoxStyle.Information)


        ' Reloading selects the last row by run_no, and the block below loads that row explicitly.
        UpdateView1()
        If DataGridView1.SelectedRows.Count > 0 Then
            UpdateView2(DataGridView1.SelectedRows(0).Cells("run_no").Value)
            MarkLapTime(DataGridView1.SelectedRows(0).Cells("best_lap").Value)
            MarkSectTime("Sect1", DataGridView1.SelectedRows(0).Cells("best_sect_1").Value)
            MarkSectTime("Sect2", DataGridView1.SelectedRows(0).Cells("best_sect_2").Value)
            MarkSectTime("Sect3", DataGridView1.SelectedRows(0).Cells("best_sect_3").Value)
            MarkSectTime("Sect4", DataGridView1.SelectedRows(0).Cells("best_sect_4").Value)
            MarkSectTime("Sect5", DataGridView1.SelectedRows(0).Cells("best_sect_5").Value)

            UpdateBest(DataGridView1.SelectedRows(0))
            UpdateDataHeader(DataGridView1.SelectedRows(0))

        End If

    End Sub

    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        If startupFinished Then
            ' Pending edits belong to the run still held in TextBoxRunNo. They must be written
            ' before UpdateDataHeader below overwrites the boxes and clears the flag. Mono's grid
            ' also raises this with no row selected, as a click moves the selection and as the
            ' closed form is disposed; the edits wait for the row.
            If dirtyFlgHeader AndAlso DataGridView1.SelectedRows.Count > 0 Then
                UpdateDBDataHeader()
                ' The list is reloaded on idle so it shows the saved header. The clicked row is
                ' remembered so that Application_Idle can select it again after the reload.
                needView1Update = True ' run noをキーに戻す必要あり
                selectedRow = DataGridView1.SelectedRows(0).Index
            End If
            If DataGridView1.SelectedRows.Count > 0 Then
                ' Grid values are in seconds because the SQL divides by 100, the same unit
                ' MarkLapTime and MarkSectTime compare against.
                UpdateView2(DataGridView1.SelectedRows(0).Cells("run_no").Value)
                MarkLapTime(DataGridView1.SelectedRows(0).Cells("best_lap").Value)
                MarkSectTime("Sect1", DataGridView1.SelectedRows(0).Cells("best_sect_1").Value)
                MarkSectTime("Sect2", DataGridView1.SelectedRows(0).Cells("best_sect_2").Value)
                MarkSectTime("Sect3", DataGridView1.SelectedRows(0).Cells("best_sect_3").Value)
                MarkSectTime("Sect4", DataGridView1.SelectedRows(0).Cells("best_sect_4").Value)
                MarkSectTime("Sect5", DataGridView1.SelectedRows(0).Cells("best_sect_5").Value)
                UpdateBest(DataGridView1.SelectedRows(0))
                ' UpdateDataHeader comes last because it clears dirtyFlgHeader after its own text
                ' assignments have raised HeaderChanged.
                UpdateDataHeader(DataGridView1.SelectedRows(0))

            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click


        If DataGridView1.SelectedRows.Count > 0 Then

            Dim ret As Integer
            ret = MsgBox("このデータを削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
            If ret = MsgBoxResult.Yes Then
                ' The run is removed by run_no, and UpdateView1 lists only rows whose delete_flg
                ' is '0'. No selectedRow is set, so the reload on idle leaves the last row
                ' selected.
                _Database.DeleteRunH(DataGridView1.SelectedRows(0).Cells("run_no").Value)
                needView1Update = True

            End If



        End If

    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem2.Click

        With DialogBestEdit
            ' The dialog starts with the bests as shown in seconds, which are blank where the
            ' stored best is 0.
            .TextBoxBestLap.Text = TextBoxBestLap.Text
            .TextBoxBestSect1.Text = TextBoxBestSect1.Text
            .TextBoxBestSect2.Text = TextBoxBestSect2.Text
            .TextBoxBestSect3.Text = TextBoxBestSect3.Text
            .TextBoxBestSect4.Text = TextBoxBestSect4.Text
            .TextBoxBestSect5.Text = TextBoxBestSect5.Text

        End With
        ' The selection is checked after the dialog closes, and that row's run_no names the run to
        ' update.
        If DialogBestEdit.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso DataGridView1.SelectedRows.Count > 0 Then
            Dim data As New runData
            With data
                .id = DataGridView1.SelectedRows(0).Cells("run_no").Value
                If DialogBestEdit.TextBoxBestLap.Text <> "" Then
                    ' Seconds become hundredths by multiplying by 100, so "62.35" gives 6235. An
                    ' empty box stores 0, which UpdateBest shows as blank.
                    .bestLapTime = DialogBestEdit.TextBoxBestLap.Text * 100
                Else
                    .bestLapTime = 0
                End If
                If DialogBestEdit.TextBoxBestSect1.Text <> "" Then
                    .bestSec1Time = DialogBestEdit.TextBoxBestSect1.Text * 100
                Else
                    .bestSec1Time = 0
                End If

                If DialogBestEdit.TextBoxBestSect2.Text <> "" Then
                    .bestSec2Time = DialogBestEdit.TextBoxBestSect2.Text * 100
                Else
                    .bestSec2Time = 0
                End If

                If DialogBestEdit.TextBoxBestSect3.Text <> "" Then
                    .bestSec3Time = DialogBestEdit.TextBoxBestSect3.Text * 100
                Else
                    .bestSec3Time = 0
                End If

                If DialogBestEdit.TextBoxBestSect4.Text <> "" Then
                    .bestSec4Time = DialogBestEdit.TextBoxBestSect4.Text * 100
                Else
                    .bestSec4Time = 0
                End If

                If DialogBestEdit.TextBoxBestSect5.Text <> "" Then
                    .bestSec5Time = DialogBestEdit.TextBoxBestSect5.Text * 100
                Else
                    .bestSec5Time = 0
                End If

            End With
            ' Only the best times are written. The idle reload and the remembered row bring the
            ' new bests back into the boxes and the lap marks.
            _Database.UpdateRunHBest(data)
            needView1Update = True
            selectedRow = DataGridView1.SelectedRows(0).Index


        End If

    End Sub
    ' DB書き込み
    Private Sub WriteDB(ByVal pDataStr As String)
        ' Parses the downloaded text. The first line is skipped, a line whose first field is
        ' "000.00" opens a new run, and each later non-blank line up to the next marker becomes
        ' one lap of that run. Lines before the first marker are dropped because data is still
        ' Nothing. A run is kept only if it has at least one lap, and nothing is stored when the
        ' text is empty.
        Dim data As runData
        If pDataStr <> "" Then

            Dim lapNoCntSeq As Integer = 0
            Dim lapNo As Integer = 0
            ' Starts at -1 so the first timed line is not counted: three lines carrying lap times
            ' give laps = 2.
            Dim totalLaps As Integer = -1
            Dim workRunTime As Integer = 0 ' runTimeの更新用テンポラリー

            ' 改行コードに\rが使われている場合がある
            Dim tmpDataStr = pDataStr.Replace(vbCrLf, vbLf)

            Dim splitList() As String = tmpDataStr.Split(vbLf)

            For i As Integer = 1 To splitList.Count - 1 ' 先頭の名前だけのレコードは読み飛ばす  末尾に空白行がある

                Dim splitList2() As String = splitList(i).Split(","c) ' カンマ区切り
                ' Blank lines, such as the trailing one, are skipped.
                If splitList2(0) <> "" Then

                    If splitList2(0) = "000.00" Then

                        ' Closes the previous run before starting the next one. The same closing
                        ' is repeated after the loop for the last run, which has no marker after
                        ' it.
                        If Not data Is Nothing Then
                            If data.lapList.Count > 0 Then

                                With data

                                    .laps = totalLaps ' 載らないラップのもあり

                                    .downloadDateTime = Now()
                                    .displayDateTime = Now()
                                    .runTime = workRunTime
                                End With

                                _LapDataList.Add(data)
                                data = Nothing
                            End If
                        End If

                        data = New runData()
                        lapNo = 0
                        totalLaps = -1
                        workRunTime = 0
                    ElseIf Not data Is Nothing Then


                        ' In each line the last field is the lap time and the fields before it are
                        ' sectors 1 to n in order, all in seconds and stored ×100. For example,
                        ' "20.10,21.05,41.15" gives sectorTime1 2010, sectorTime2 2105 and lapTime
                        ' 4115.
                        Dim d As New lapData
                        With d

                            ' ラップデータを取得

                            .lap = lapNo

                            ' A single field is the lap time alone; the outer check already
                            ' ensures it is not empty.
                            If splitList2.Count = 1 Then
                                'lapnoのみ
                                If splitList2(0) <> "" Then
                                    .lapTime = splitList2(0) * 100
                                End If
                            ElseIf splitList2.Count = 2 Then
                                'lap + 1区間
                                .sectorTime1 = splitList2(0) * 100
                                ' An empty last field leaves lapTime unset. Such a lap is kept but
                                ' is not counted below.
                                If splitList2(1) = "" Then

                                Else
                                    .lapTime = splitList2(1) * 100
                                End If
                            ElseIf splitList2.Count = 3 Then
                                'lap + 2区間
                                .sectorTime1 = splitList2(0) * 100
                                .sectorTime2 = splitList2(1) * 100
                                If splitList2(2) <> "" Then
                                    .lapTime = splitList2(2) * 100
                                End If
                            ElseIf splitList2.Count = 4 Then
                                'lap + 3区間
                                .sectorTime1 = splitList2(0) * 100
                                .sectorTime2 = splitList2(1) * 100
                                .sectorTime3 = splitList2(2) * 100
                                If splitList2(3) <> "" Then
                                    .lapTime = splitList2(3) * 100
                                End If
                            ElseIf splitList2.Count = 5 Then
                                'lap + 4区間
                                .sectorTime1 = splitList2(0) * 100
                                .sectorTime2 = splitList2(1) * 100
                                .sectorTime3 = splitList2(2) * 100
                                .sectorTime4 = splitList2(3) * 100
                                If splitList2(4) <> "" Then
                                    .lapTime = splitList2(4) * 100
                                End If
                            Else
                                'lap + 5区間
                                .sectorTime1 = splitList2(0) * 100
                                .sectorTime2 = splitList2(1) * 100
                                .sectorTime3 = splitList2(2) * 100
                                .sectorTime4 = splitList2(3) * 100
                                .sectorTime5 = splitList2(4) * 100
                                ' With six or more fields, sectors come from the first five and
                                ' the lap time from the last, so any fields between them are not
                                ' read.
                                If splitList2(splitList2.Count - 1) <> "" Then
                                    .lapTime = splitList2(splitList2.Count - 1) * 100
                                End If

                            End If
                            data.lapList.Add(d)

                            'run_time, 1周めは区間タイムのみ。2週め以降はタイムを足す
                            If splitList2(splitList2.Count - 1) <> "" Then
                                ' Only laps whose last field holds a time are counted, and the
                                ' time of lap 0 is never added to the run time. For example, lap
                                ' times 80.00, 62.35 and 61.90 give laps 2 and runTime 6235 + 6190
                                ' = 12425.
                                totalLaps = totalLaps + 1
                                If lapNo > 0 Then
                                    workRunTime = workRunTime + .lapTime
                                End If
                            End If
                            ' lapNo grows for every lap line, timed or not, so lap numbers follow
                            ' file order.
                            lapNo = lapNo + 1

                        End With
                    End If

                End If

            Next

            If Not data Is Nothing Then
                If data.lapList.Count > 0 Then

                    With data

                        .laps = totalLaps ' 載らないラップのもあり

                        .downloadDateTime = Now()
                        .displayDateTime = Now()
                        .runTime = workRunTime
                    End With

                    _LapDataList.Add(data)
                    data = Nothing
                End If
            End If

            ' SaveData writes every run now held in _LapDataList, so the list must hold only this
            ' download's runs.
            SaveData()

        End If

    End Sub

    ' メモリー上のデータをsqlite DBへ
    Private Sub SaveData()

        For i As Integer = 0 To _LapDataList.Count - 1 Step 1

            With _LapDataList(i)

                ' Each run gets a fresh id from the run_id sequence before its header is written.
                ' That same id keys every lap row and the best-lap check, which is called only
                ' after all of the run's laps are written.
                .id = _Database.GetSeq("run_id")
                _Database.WriteRunH(_LapDataList(i))
                For j As Integer = 0 To .lapList.Count - 1 Step 1
                    _Database.WriteRunD(_LapDataList(i).id, .lapList(j))

                Next
                _Database.ChkAndUpdateBestLap(_LapDataList(i).id)


            End With

        Next

    End Sub

    ' ヘッダー情報を書き込み
    Private Sub UpdateDBDataHeader()

        Dim data As New runData
        With data
            ' The id comes from TextBoxRunNo, which still names the run last loaded by
            ' UpdateDataHeader even after the grid selection has moved. Only the display date,
            ' track, car and memo are sent.
            .id = TextBoxRunNo.Text
            .displayDateTime = DateTimePicker1.Value
            .trackName = TextBoxTrackName.Text
            .carName = TextBoxCarName.Text
            .memoTxt = TextBoxMemo.Text

        End With
        _Database.UpdateRunH(data)


    End Sub

    ' ラップデータをクリアして、取り込み用の準備をする
    Private Sub ClearData()

        ' Called after each download so the next SaveData does not write these runs again.
        ' GC.Collect then forces a collection of the released objects.
        _LapDataList.Clear()

        ' clear memory
        GC.Collect()

    End Sub

    ' ヘッダー一覧を更新
    Private Sub UpdateView1()
        Dim dataAdapter As System.Data.SQLite.SQLiteDataAdapter

        Dim dataTable As New DataTable

        Dim sql As String
        ' run_time is held in hundredths. Treating run_time/100 as Unix seconds gives a clock time
        ' whose last eight characters are HH:MM:SS, and the last two digits of run_time padded
        ' with '00' give the fraction, so 12425 shows as 00:02:04.25. Best times are divided by
        ' 100 as reals, so 6235 becomes 62.35.
        sql = "select run_no, disp_date_time, laps, substr(datetime(run_time/100,'unixepoch'), -8,8)|| '.' || substr(substr(run_time, -2,2)||'00', 1,2) run_time, " _
            & "cast(best_lap as real)/100 best_lap,  " _
            & "cast(best_sect_1 as real)/100 best_sect_1,  " _
            & "cast(best_sect_2 as real)/100 best_sect_2,  " _
            & "cast(best_sect_3 as real)/100 best_sect_3,  " _
            & "cast(best_sect_4 as real)/100 best_sect_4,  " _
            & "cast(best_sect_5 as real)/100 best_sect_5,  " _
            & "track_name, " _
            & "car_name, " _
            & "memo  " _
            & "from run_h  where delete_flg = '0' " _
            & " order by run_no"
        dataAdapter = New System.Data.SQLite.SQLiteDataAdapter(sql, _Database.Connection)

        Dim selectedIndex As Integer
        Dim firstDisplayedIdx As Integer

        If DataGridView1.SelectedRows.Count > 0 Then
            selectedIndex = DataGridView1.SelectedRows(0).Index
        End If

        firstDisplayedIdx = DataGridView1.FirstDisplayedScrollingRowIndex
        dataTable.Rows.Clear()
        dataAdapter.Fill(dataTable)
        dataAdapter.Dispose()


        ' リストを再度設定 テストでは追加のタイミングでrowインデックスが元に戻っていた。
        DataGridView1.DataSource = dataTable

        'DB->画面項目の並び順移し変え
        DataGridView1.Columns("run_no").Visible = False
        DataGridView1.Columns("laps").Width = 35
        DataGridView1.Columns("laps").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("run_time").Width = 80
        DataGridView1.Columns("run_time").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        DataGridView1.Columns("best_lap").Width = 55
        DataGridView1.Columns("best_lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("best_lap").DefaultCellStyle.Format = "##0.00"

        ' These columns are hidden rather than left out of the query because the selection
        ' handlers, UpdateBest and UpdateDataHeader read them from the selected row's cells.
        DataGridView1.Columns("best_sect_1").Visible = False
        DataGridView1.Columns("best_sect_2").Visible = False
        DataGridView1.Columns("best_sect_3").Visible = False
        DataGridView1.Columns("best_sect_4").Visible = False
        DataGridView1.Columns("best_sect_5").Visible = False

        DataGridView1.Columns("track_name").Visible = False
        DataGridView1.Columns("car_name").Visible = False
        DataGridView1.Columns("memo").Visible = False

        ' Clearing and then selecting the last row raises SelectionChanged, which after startup
        ' loads that run. Application_Idle may then select a remembered row instead.
        DataGridView1.ClearSelection()

        ' With no runs the grid has no selection, and every caller checks SelectedRows.Count
        ' before its row-dependent steps.
        If DataGridView1.Rows.Count > 0 Then

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.Rows.Count - 1


        End If


    End Sub

    ' ラップ詳細を更新
    Private Sub UpdateView2(ByVal pRunNo As String)

        Dim rowCount As Integer
        Dim selectedIndex As Integer
        Dim firstDisplayedIdx As Integer

        '16ミリでクラッシュするため、datatableをシングルトンに
        Dim dataAdapter As System.Data.SQLite.SQLiteDataAdapter


        ' Zero times come back as NULL, so their cells are blank, the clipboard text leaves them
        ' empty, and the marking routines skip them.
        dataAdapter = New System.Data.SQLite.SQLiteDataAdapter("select lap_no Lap, " _
                                                               & " case when lap_time = 0 then null else cast(lap_time as real)/100 end LapTime, " _
                                                               & " case when sect_1 = 0 then null else cast(sect_1 as real)/100 end Sect1, " _
                                                               & " case when sect_2 = 0 then null else cast(sect_2 as real)/100 end Sect2, " _
                                                               & " case when sect_3 = 0 then null else cast(sect_3 as real)/100 end Sect3, " _
                                                               & " case when sect_4 = 0 then null else cast(sect_4 as real)/100 end Sect4, " _
                                                               & " case when sect_5 = 0 then null else cast(sect_5 as real)/100 end Sect5" _
                                                               & " from run_d " _
                                                               & " where run_no=@run_no" _
                                                               & " order by lap", _Database.Connection)
        dataAdapter.SelectCommand.Parameters.AddWithValue("@run_no", pRunNo)

        If DataGridView2.SelectedRows.Count > 0 Then
            selectedIndex = DataGridView2.SelectedRows(0).Index
        End If
        firstDisplayedIdx = DataGridView2.FirstDisplayedScrollingRowIndex
        rowCount = dataTable2.Rows.Count
        ' The same dataTable2 is cleared and refilled on every call.
        dataTable2.Rows.Clear()
        dataAdapter.Fill(dataTable2)
        dataAdapter.Dispose()


        '書式って新しいObjectをバインドしないと反映されない。
        ' Append  ; Datasource設定時でないとだめ…

        DataGridView2.DataSource = dataTable2

        'DB->画面項目の並び順移し変え
        DataGridView2.Columns("Lap").Width = 35
        DataGridView2.Columns("Lap").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("LapTime").Width = 55
        DataGridView2.Columns("LapTime").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("LapTime").DefaultCellStyle.Format = "##0.00"
        DataGridView2.Columns("Sect1").Width = 55
        DataGridView2.Columns("Sect1").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Sect1").DefaultCellStyle.Format = "##0.00"
        DataGridView2.Columns("Sect2").Width = 55
        DataGridView2.Columns("Sect2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Sect2").DefaultCellStyle.Format = "##0.00"
        DataGridView2.Columns("Sect3").Width = 55
        DataGridView2.Columns("Sect3").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Sect3").DefaultCellStyle.Format = "##0.00"
        DataGridView2.Columns("Sect4").Width = 55
        DataGridView2.Columns("Sect4").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Sect4").DefaultCellStyle.Format = "##0.00"
        DataGridView2.Columns("Sect5").Width = 55
        DataGridView2.Columns("Sect5").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Sect5").DefaultCellStyle.Format = "##0.00"

        'ソートを禁止するにはプログラムで処理をする必要がある。

        For Each column As DataGridViewColumn In DataGridView2.Columns
            ' Sorting stays off because MarkLapTime and MarkSectTime style grid row i from
            ' dataTable2 row i. That pairing holds only while the grid keeps table order.
            column.SortMode = DataGridViewColumnSortMode.NotSortable
        Next


        ' Clipboardコピー用文字列
        _ClipBoardStr = "Lap" + vbTab + "Lap Time" + vbTab + "Sect. 1" + vbTab + "Sect. 2" + vbTab + "Sect. 3" + vbTab + "Sect. 4" + vbTab + "Sect. 5" + vbCrLf
        ' Values are written with ToString rather than the grid format, so a lap_time of 6230
        ' shows as 62.30 in the grid but 62.3 here. NULL cells become empty fields.
        For i As Integer = 0 To dataTable2.Rows.Count - 1
            _ClipBoardStr = _ClipBoardStr _
                + dataTable2.Rows(i).Item("Lap").ToString + vbTab _
                + dataTable2.Rows(i).Item("LapTime").ToString + vbTab _
                + dataTable2.Rows(i).Item("Sect1").ToString + vbTab _
                + dataTable2.Rows(i).Item("Sect2").ToString + vbTab _
                + dataTable2.Rows(i).Item("Sect3").ToString + vbTab _
                + dataTable2.Rows(i).Item("Sect4").ToString + vbTab _
                + dataTable2.Rows(i).Item("Sect5").ToString + vbCrLf
        Next


    End Sub


    '--------------------------------------------
    ' DataGridView2のラップタイムに書式を設定
    '--------------------------------------------

    Private Sub MarkLapTime(ByVal pBestLap As Double)
        '取り消し線スタイルを作成

        Dim fontStrikeout As New DataGridViewCellStyle()
        ' A new style carrying only the struck-out font; assigning it replaces the cell's whole
        ' style.
        fontStrikeout.Font = _
            New Font(DataGridView2.Font, DataGridView2.Font.Style Or FontStyle.Strikeout)

        Dim i As Integer ' row index
        With dataTable2
            For i = 0 To .Rows.Count - 1 Step 1


                ' pBestLap is in seconds, like the column. Times below the best are struck through
                ' and a time equal to it turns yellow: with a best of 62.35, 61.90 is struck,
                ' 62.35 is highlighted and 63.00 is left alone.
                If IsDBNull(.Rows(i)("LapTime")) = False Then
                    If .Rows(i)("LapTime") < pBestLap Then

                        '上のセルのスタイルをfontStrikeoutに変更

                        Me.DataGridView2.Item("LapTime", i).Style = fontStrikeout
                    End If
                End If

                If IsDBNull(.Rows(i)("LapTime")) = False Then
                    ' Exact equality works because both numbers come from the same cast-and-divide
                    ' of the stored hundredths.
                    If .Rows(i)("LapTime") = pBestLap Then

                        DataGridView2.Rows(i).Cells("LapTime").Style.BackColor = Color.Yellow

                    End If
                End If


            Next

        End With

    End Sub

    Private Sub MarkSectTime(ByVal pSectName As String, ByVal pBestSect As Double)
        '取り消し線スタイルを作成

        Dim fontStrikeout As New DataGridViewCellStyle()
        fontStrikeout.Font = _
            New Font(DataGridView2.Font, DataGridView2.Font.Style Or FontStyle.Strikeout)


        Dim i As Integer ' row index

        With dataTable2


            For i = 0 To .Rows.Count - 1 Step 1
                ' 0ならbest lap更新中

                If pBestSect = 0 Then
                    ' When the best sector is 0, every recorded time in that column is struck
                    ' through and none is highlighted.
                    If IsDBNull(.Rows(i)(pSectName)) = False Then
                        Me.DataGridView2.Item(pSectName, i).Style = fontStrikeout
                    End If

                Else
                    If IsDBNull(.Rows(i)(pSectName)) = False Then
                        ' Otherwise the rule is the same as in MarkLapTime: a time faster than the
                        ' best is struck through, and an equal time is highlighted yellow.
                        If .Rows(i)(pSectName) < pBestSect Then
                            Me.DataGridView2.Item(pSectName, i).Style = fontStrikeout

                        End If

                    End If

                    If IsDBNull(.Rows(i)(pSectName)) = False Then
                        If .Rows(i)(pSectName) = pBestSect Then

                            DataGridView2.Rows(i).Cells(pSectName).Style.BackColor = Color.Yellow

                        End If
                    End If
                End If

            Next

        End With

    End Sub


    Private Sub UpdateDataHeader(ByVal pRow As DataGridViewRow)

        ' run_no goes into TextBoxRunNo, which UpdateDBDataHeader later uses as the key for saving
        ' edits.
        TextBoxRunNo.Text = pRow.Cells("run_no").Value.ToString
        DateTimePicker1.CustomFormat = "yyyy/MM/dd HH:mm"
        DateTimePicker1.Value = pRow.Cells("disp_date_time").Value
        TextBoxTrackName.Text = pRow.Cells("track_name").Value.ToString
        TextBoxCarName.Text = pRow.Cells("car_name").Value.ToString
        TextBoxMemo.Text = pRow.Cells("memo").Value.ToString

        ' Cleared last because the assignments above raise HeaderChanged, which sets the flag
        ' again.
        dirtyFlgHeader = False
    End Sub

    Private Sub UpdateBest(ByVal pRow As DataGridViewRow)

        ' A best of 0 means none is stored, so its box is left blank.
        If pRow.Cells("best_lap").Value <> 0 Then
            TextBoxBestLap.Text = pRow.Cells("best_lap").Value.ToString
        Else
            TextBoxBestLap.Text = ""
        End If

        If pRow.Cells("best_sect_1").Value <> 0 Then
            TextBoxBestSect1.Text = pRow.Cells("best_sect_1").Value.ToString
        Else
            TextBoxBestSect1.Text = ""

        End If

        If pRow.Cells("best_sect_2").Value <> 0 Then
            TextBoxBestSect2.Text = pRow.Cells("best_sect_2").Value.ToString
        Else
            TextBoxBestSect2.Text = ""

        End If

        If pRow.Cells("best_sect_2").Value <> 0 Then
            TextBoxBestSect2.Text = pRow.Cells("best_sect_2").Value.ToString
        Else
            TextBoxBestSect2.Text = ""

        End If

        If pRow.Cells("best_sect_3").Value <> 0 Then
            TextBoxBestSect3.Text = pRow.Cells("best_sect_3").Value.ToString
        Else
            TextBoxBestSect3.Text = ""

        End If

        If pRow.Cells("best_sect_4").Value <> 0 Then
            TextBoxBestSect4.Text = pRow.Cells("best_sect_4").Value.ToString
        Else
            TextBoxBestSect4.Text = ""

        End If

        If pRow.Cells("best_sect_5").Value <> 0 Then
            TextBoxBestSect5.Text = pRow.Cells("best_sect_5").Value.ToString
        Else
            TextBoxBestSect5.Text = ""

        End If
        Dim SumBestLap As Double
        ' The five best sectors are added to give the estimate shown in TextBoxBestLapE, and zero
        ' sectors add nothing; for example, 20.10 + 21.05 + 20.80 + 0 + 0 gives 61.95.
        SumBestLap = pRow.Cells("best_sect_1").Value _
            + pRow.Cells("best_sect_2").Value _
            + pRow.Cells("best_sect_3").Value _
            + pRow.Cells("best_sect_4").Value _
            + pRow.Cells("best_sect_5").Value
        TextBoxBestLapE.Text = SumBestLap.ToString

    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' Copies the table built by the last UpdateView2, which holds the laps of the run loaded
        ' most recently.
        Clipboard.SetText(_ClipBoardStr)
    End Sub

    Private Sub HeaderChanged(sender As Object, e As EventArgs) Handles TextBoxTrackName.TextChanged, TextBoxCarName.TextChanged, TextBoxMemo.TextChanged, DateTimePicker1.ValueChanged

        ' Also fires when code fills these controls, which is why UpdateDataHeader resets the flag
        ' afterwards. TextBoxRunNo is not watched.
        dirtyFlgHeader = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Needs a selected row. The grid is not reloaded here, so any changed bests appear only
        ' after the next UpdateView1.
        _Database.ChkAndUpdateBestLap(DataGridView1.SelectedRows(0).Cells("run_no").Value)

    End Sub
End Class

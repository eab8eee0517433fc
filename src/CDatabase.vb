' Stores downloaded runs in the SQLite file sLap.db, with one run_h header row per run and one
' run_d row per lap. A caller opens the connection with OpenDB, takes a run number from GetSeq,
' writes the header with WriteRunH and each lap with WriteRunD. It can then recompute the header's
' best times from the stored laps with ChkAndUpdateBestLap. Every method builds its statement on
' the shared Command field and disposes it before returning, so calls on one instance must not
' overlap. CloseDB compacts the file before closing.
Imports System.Data.SQLite

Public Class CDatabase

    ''' <summary>
    ''' Created with the instance. Only OpenDB sets its connection string and opens it, so the other
    ''' methods expect it to be open already.
    ''' </summary>
    Dim _connection As New SQLiteConnection()
    Public ReadOnly Property Connection() As SQLiteConnection
        Get
            Return _connection
        End Get
    End Property

    ''' <summary>
    ''' Replaced by each method. GetSeq uses a separate local command for its insert because Command
    ''' is still tied to the open DataReader at that point.
    ''' </summary>
    Dim Command As SQLiteCommand
    Dim DataReader As SQLiteDataReader

    ' Database接続
    Sub OpenDB()

        Dim Str As String = "Version=3;Compress=True;Pooling=True;JournalMode=Persist;Data Source=sLap.db;"

        ' A second call while the connection is open does nothing.
        If _connection.State <> ConnectionState.Open Then
            _connection.ConnectionString = Str + "New=False"
            _connection.Open()
        End If

    End Sub

    Sub CloseDB()

        If _connection.State = ConnectionState.Open Then
            ' A failure of VACUUM, which rebuilds the file to drop unused space, is ignored so the
            ' connection is still closed.
            Try
                ' Defrag
                Command = _connection.CreateCommand
                Command.CommandText = "VACUUM"
                Command.ExecuteNonQuery()
                Command.Dispose()
            Catch ex As Exception

            End Try
            _connection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns the next number for pSeqKey by incrementing the stored value first and reading it
    ''' after. For an existing row holding 5, the update makes it 6 and 6 is returned. For an
    ''' unknown key, the update changes no row and the select finds none, so a row with value 1 is
    ''' inserted and 1 is returned.
    ''' </summary>
    Function GetSeq(ByVal pSeqKey As String) As Integer

        Dim w_value As Integer = 0
        Dim prmKey As SQLiteParameter

        Command = _connection.CreateCommand
        Command.CommandText = "update sys_id_seq set value=value+1 where id_name = ?"
        prmKey = Command.CreateParameter : prmKey.Value = pSeqKey
        Command.Parameters.Add(prmKey)
        Command.ExecuteNonQuery()
        Command.Dispose()

        Command = _connection.CreateCommand
        Command.CommandText = "select * from sys_id_seq where id_name = ?"
        prmKey = Command.CreateParameter : prmKey.Value = pSeqKey
        Command.Parameters.Add(prmKey)
        DataReader = Command.ExecuteReader()
        DataReader.Read()
        If DataReader.HasRows Then
            'Read 
            w_value = CInt(DataReader("value").ToString)
        Else
            'Insert
            Dim InsertCommand As SQLiteCommand = _connection.CreateCommand
            InsertCommand.CommandText = "insert into sys_id_seq values(?, 1)"
            prmKey = InsertCommand.CreateParameter : prmKey.Value = pSeqKey
            InsertCommand.Parameters.Add(prmKey)
            InsertCommand.ExecuteNonQuery()
            InsertCommand.Dispose()
            w_value = 1
        End If

        DataReader.Close()
        Command.Dispose()

        Return w_value

    End Function

    ' Cara
    ' Database Insert
    Sub WriteRunH(ByVal pRunData As runData)

        ' Inserts a new header, positional in table order: run number, '0' (the flag DeleteRunH
        ' sets to '1'), two timestamps from SQLite's UTC clock shifted by nine hours, then track,
        ' car and memo as parameters. Laps, run time and best lap follow as literal numbers, then
        ' five zeros that UpdateRunHBest fills in later.
        Dim prmTrackName As SQLiteParameter
        Dim prmCarName As SQLiteParameter
        Dim prmMemoTxt As SQLiteParameter

        Command = _connection.CreateCommand
        with pRunData
             Command.CommandText = "insert into run_h values(" & _
                                   .id.ToString & ", '0', datetime('now', '+09:00:00'), datetime('now', '+09:00:00'), ?, ?, ?, " & _
                                   .laps.ToString & ", " & _
                                   .runTime.ToString & ", " & _
                                   .bestLapTime.ToString & ", " & _
                                   "0, 0, 0, 0, 0)"

            ' Nothing in a text field is stored as an empty string.
            prmTrackName = Command.CreateParameter : prmTrackName.Value = If(.trackName, "")
            Command.Parameters.Add(prmTrackName)
            prmCarName = Command.CreateParameter : prmCarName.Value = If(.carName, "")
            Command.Parameters.Add(prmCarName)
            prmMemoTxt = Command.CreateParameter : prmMemoTxt.Value = If(.memoTxt, "")
            Command.Parameters.Add(prmMemoTxt)
        End with
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' Update
    Sub UpdateRunH(ByVal pRunData As runData)

        ' Rewrites the editable fields of the header whose run_no equals id. Parameters bind by
        ' position, so the Add order must follow the ? order. Unlike WriteRunH, Nothing strings
        ' are passed as they are.
        Dim prmDispDateTime As SQLiteParameter
        Dim prmTrackName As SQLiteParameter
        Dim prmCarName As SQLiteParameter
        Dim prmMemoTxt As SQLiteParameter
        Dim prmId As SQLiteParameter

        Command = _connection.CreateCommand
        With pRunData
            Command.CommandText = "update run_h set " & _
                                  "disp_date_time = ?, " & _
                                  "track_name = ?, " & _
                                  "car_name = ?, " & _
                                  "memo = ? " & _
                                  "where run_no = ?"

            prmDispDateTime = Command.CreateParameter : prmDispDateTime.Value = .displayDateTime
            Command.Parameters.Add(prmDispDateTime)
            prmTrackName = Command.CreateParameter : prmTrackName.Value = .trackName
            Command.Parameters.Add(prmTrackName)
            prmCarName = Command.CreateParameter : prmCarName.Value = .carName
            Command.Parameters.Add(prmCarName)
            prmMemoTxt = Command.CreateParameter : prmMemoTxt.Value = .memoTxt
            Command.Parameters.Add(prmMemoTxt)
            prmId = Command.CreateParameter : prmId.Value = .id
            Command.Parameters.Add(prmId)

        End With

        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' Delete Cara
    Sub DeleteRunH(ByVal pId As Integer)

        ' Marks the run as deleted instead of removing it, so the header and its run_d laps stay
        ' in the file.
        Command = _connection.CreateCommand
        Command.CommandText = "update run_h set delete_flg = '1' where run_no = ?"
        Dim prmRunNo As SQLiteParameter = Command.CreateParameter
        prmRunNo.Value = pId
        Command.Parameters.Add(prmRunNo)
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' Update
    Sub UpdateRunHBest(ByVal pRunData As runData)

        ' Reads only id and the six best values of pRunData, so ChkAndUpdateBestLap can pass a
        ' runData that holds nothing else.
        Dim prmBestLap As SQLiteParameter
        Dim prmBestSec1 As SQLiteParameter
        Dim prmBestSec2 As SQLiteParameter
        Dim prmBestSec3 As SQLiteParameter
        Dim prmBestSec4 As SQLiteParameter
        Dim prmBestSec5 As SQLiteParameter
        Dim prmId As SQLiteParameter

        Command = _connection.CreateCommand
        With pRunData
            Command.CommandText = "update run_h set " & _
                                  "best_lap = ?, " & _
                                  "best_sect_1 = ?, " & _
                                  "best_sect_2 = ?, " & _
                                  "best_sect_3 = ?, " & _
                                  "best_sect_4 = ?, " & _
                                  "best_sect_5 = ? " & _
                                  "where run_no = ?"

            prmBestLap = Command.CreateParameter : prmBestLap.Value = .bestLapTime
            Command.Parameters.Add(prmBestLap)
            prmBestSec1 = Command.CreateParameter : prmBestSec1.Value = .bestSec1Time
            Command.Parameters.Add(prmBestSec1)
            prmBestSec2 = Command.CreateParameter : prmBestSec2.Value = .bestSec2Time
            Command.Parameters.Add(prmBestSec2)
            prmBestSec3 = Command.CreateParameter : prmBestSec3.Value = .bestSec3Time
            Command.Parameters.Add(prmBestSec3)
            prmBestSec4 = Command.CreateParameter : prmBestSec4.Value = .bestSec4Time
            Command.Parameters.Add(prmBestSec4)
            prmBestSec5 = Command.CreateParameter : prmBestSec5.Value = .bestSec5Time
            Command.Parameters.Add(prmBestSec5)
            prmId = Command.CreateParameter : prmId.Value = .id
            Command.Parameters.Add(prmId)

        End With

        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' Database Insert
    Sub WriteRunD(ByVal pId As Integer, ByVal pLapData As lapData)

        ' Writes one lap of run pId. The values are joined into the SQL as integer text in the
        ' order run number, lap number, lap time and sectors 1 to 5, which must match the column
        ' order of run_d.
        Command = _connection.CreateCommand

        With pLapData
            Command.CommandText = "insert into run_d values(" & _
                                   pId.ToString & ", " & _
                                   .lap.ToString & ", " & _
                                   .lapTime.ToString & ", " & _
                                   .sectorTime1.ToString & ","  & _
                                   .sectorTime2.ToString & ", " & _
                                   .sectorTime3.ToString & ", " & _
                                   .sectorTime4.ToString & ", " & _
                                   .sectorTime5.ToString & ")"
        End With
        Command.ExecuteNonQuery()
        Command.Dispose()

    End Sub

    ' ベストラップチェック間違ってたので再取得する
    Sub ChkAndUpdateBestLap(ByVal pId As Integer)

        ' Recomputes the header's best values from the stored laps. Rows are ordered by lap_no,
        ' which matters because SerchBestTime leaves out the first row. Each column is judged on
        ' its own, so the best lap and the best sectors may come from different laps.
        Dim da As SQLiteDataAdapter
        Dim dt As New DataTable()
        Dim Sql As String

        Dim w_LapTime As Integer
        Dim w_SecTime1 As Integer
        Dim w_SecTime2 As Integer
        Dim w_SecTime3 As Integer
        Dim w_SecTime4 As Integer
        Dim w_SecTime5 As Integer

        ' lap_data
        Sql = "select * from run_d where run_no = " & pId.ToString & " order by lap_no"
        da = New SQLiteDataAdapter(Sql, Connection)
        dt.Rows.Clear()
        da.Fill(dt)
        da.Dispose()

        ' Update Best lap
        w_LapTime = SerchBestTime(dt, "lap_time")
        w_SecTime1 = SerchBestTime(dt, "sect_1")
        w_SecTime2 = SerchBestTime(dt, "sect_2")
        w_SecTime3 = SerchBestTime(dt, "sect_3")
        w_SecTime4 = SerchBestTime(dt, "sect_4")
        w_SecTime5 = SerchBestTime(dt, "sect_5")

        Dim w_runData As New runData
        With w_runData
            .id = pId
            .bestLapTime = w_LapTime
            .bestSec1Time = w_SecTime1
            .bestSec2Time = w_SecTime2
            .bestSec3Time = w_SecTime3
            .bestSec4Time = w_SecTime4
            .bestSec5Time = w_SecTime5
        End With

        UpdateRunHBest(w_runData)

    End Sub

    ''' <summary>
    ''' Returns the smallest value of one column that is not far below the usual. The cutoff is the
    ''' mean minus one standard deviation, rounded and at least 1. For example, with four rows whose
    ''' values after the first are 10, 12 and 14, the mean is 12 and the variance is 8/2 = 4. The
    ''' deviation is then 2 and the cutoff 10, so the result is 10.
    ''' </summary>
    Private Function SerchBestTime(ByVal pDataTable As DataTable, ByVal pFieldName As String) As Integer

        ' 平均値を出す。
        Dim count As Integer
        Dim average As Double
        Dim sum As Integer

        ' 標準偏差(σ)を求める。
        Dim standardDeviation As Double
        Dim cutoff As Integer
        Dim varsum As Double

        Dim w_rtn As Integer = 0
        ' If the count test passes but no row reaches the cutoff, this starting value of 99999 is
        ' returned.
        Dim Min = 99999

        Dim i As Integer, j As Integer, k As Integer
        If pDataTable.Rows.Count > 0 Then
            ' Every loop starts at index 1, so the first row never enters the sum, count, variance
            ' or search. Zero values add nothing to the sum and are not counted, so the mean
            ' covers nonzero values only.
            For i = 1 To pDataTable.Rows.Count - 1
                sum += pDataTable.Rows(i)(pFieldName)
                If pDataTable.Rows(i)(pFieldName) <> 0 Then count += 1
            Next
            average = sum / count
            If count > 1 Then
                For j = 1 To pDataTable.Rows.Count - 1
                    varsum += (pDataTable.Rows(j)(pFieldName) - average) ^ 2
                Next
                varsum = varsum / (count - 1)
                ' 標準偏差を求める
                standardDeviation = Math.Sqrt(varsum)
                ' タイムがゼロ以下になる場合は１秒
                cutoff = Math.Round(average - standardDeviation)
                ' Math.Round rounds halves to even, so 10.5 gives a cutoff of 10.
                If cutoff <= 0 Then
                    cutoff = 1
                End If

                For k = 1 To pDataTable.Rows.Count - 1
                    ' A time equal to the cutoff counts. The cutoff is at least 1, so zero readings
                    ' never become the best.
                    If pDataTable.Rows(k)(pFieldName) < Min And _
                       pDataTable.Rows(k)(pFieldName) >= cutoff Then
                        Min = pDataTable.Rows(k)(pFieldName)

                    End If
                Next

                ' ラップデータの50％でベストを比較
                If count > (pDataTable.Rows.Count - 2) * 0.5 Then
                    ' The nonzero count must exceed half of the row count minus two. With 10 rows
                    ' it must exceed 4.
                    w_rtn = Min
                Else
                    w_rtn = 0
                End If

            End If

        End If

        Return w_rtn

    End Function

End Class

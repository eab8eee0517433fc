Imports System.IO
Imports System.Threading
Imports System.Data.SQLite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test as the program would: in a temporary working folder holding a copy of the shipped
''' sLap.db, with its forms on a thread of their own, and its boxes answered by a timer.
''' </summary>
Public Module Harness

    Public Sub Run(ByVal body As Action)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sLap.db"), Path.Combine(folder, "sLap.db"))
        Dim previous As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = folder
        Dim failure As Runtime.ExceptionServices.ExceptionDispatchInfo = Nothing
        Dim ui As New Thread(Sub()
                                 ' An exception in an event handler fails the test, as it would stop the program.
                                 AddHandler Application.ThreadException, Sub(sender, e) If failure Is Nothing Then failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(e.Exception)
                                 Try
                                     body()
                                 Catch ex As Exception
                                     If failure Is Nothing Then failure = Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex)
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        Environment.CurrentDirectory = previous
        Directory.Delete(folder, True)
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Saves a run as SaveData does. Each lap is {lap time, sector 1, ..., sector 5} in hundredths.
    ''' </summary>
    Public Function Seed(ByVal track As String, ByVal ParamArray laps As Integer()()) As Integer
        Dim db As New CDatabase
        db.OpenDB()
        Dim run As New runData With {.id = db.GetSeq("run_id"), .trackName = track, .carName = "car " & track, .memoTxt = "memo " & track, .laps = laps.Length - 1}
        db.WriteRunH(run)
        For i As Integer = 0 To laps.Length - 1
            Dim t As Integer() = laps(i).Concat(New Integer(5) {}).ToArray()
            db.WriteRunD(run.id, New lapData With {.lap = i, .lapTime = t(0), .sectorTime1 = t(1), .sectorTime2 = t(2), .sectorTime3 = t(3), .sectorTime4 = t(4), .sectorTime5 = t(5)})
        Next
        db.ChkAndUpdateBestLap(run.id)
        db.CloseDB()
        Return run.id
    End Function

    Public Function Query(ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using connection As New SQLiteConnection("Data Source=sLap.db")
            connection.Open()
            Using adapter As New SQLiteDataAdapter(sql, connection)
                adapter.Fill(table)
            End Using
        End Using
        Return table
    End Function

    Public Function ShowMain() As Form1
        Dim main As New Form1
        main.Show()
        Pump()
        Return main
    End Function

    Public Function Struck(ByVal cell As DataGridViewCell) As Boolean
        Return cell.Style.Font IsNot Nothing AndAlso cell.Style.Font.Strikeout
    End Function

    ''' <summary>
    ''' Lets the form handle what is queued, then go idle twice, as the message loop would.
    ''' </summary>
    Public Sub Pump()
        For i As Integer = 1 To 3
            Application.DoEvents()
            Application.RaiseIdle(EventArgs.Empty)
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Answers the next modal forms of that type, from inside their own loop.
    ''' </summary>
    Public Sub Answer(ByVal kind As Type, ByVal act As Action(Of Form), Optional ByVal count As Integer = 1)
        Dim seen As New List(Of Form)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If kind.IsInstanceOfType(open) AndAlso open.Visible AndAlso Not seen.Contains(open) Then
                                           seen.Add(open)
                                           If seen.Count = count Then timer.Stop()
                                           act(open)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message boxes with the button of that text, and returns their messages.
    ''' </summary>
    Public Function AnswerBoxes(ByVal button As String, Optional ByVal count As Integer = 1) As List(Of String)
        Dim messages As New List(Of String)
        Dim kind As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
        Dim field = kind.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Answer(kind, Sub(box)
                            messages.Add(CStr(field.GetValue(box)))
                            box.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
                        End Sub, count)
        Return messages
    End Function

End Module

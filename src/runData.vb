''' <summary>
''' Holds one run's header values and its laps as plain properties with backing fields and no
''' checks. CDatabase reads these properties when it writes or updates a run_h row, and it builds a
''' runData of its own when it recomputes best times. Each lap is a lapData in lapList, and
''' WriteRunD stores each lapData as one run_d row keyed by the run number.
''' </summary>
Public Class runData
    ''' <summary>
    ''' Used as run_no: WriteRunH inserts it, and UpdateRunH and UpdateRunHBest select the row by
    ''' it.
    ''' </summary>
    Private _id As Integer
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Private _downloadDateTime As Date
    Public Property downloadDateTime() As Date
        Get
            Return _downloadDateTime
        End Get
        Set(ByVal Value As Date)
            _downloadDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Written only by UpdateRunH. WriteRunH takes its timestamps from the SQLite clock instead.
    ''' </summary>
    Private _displayDateTime As Date
    Public Property displayDateTime() As Date
        Get
            Return _displayDateTime
        End Get
        Set(ByVal Value As Date)
            _displayDateTime = Value
        End Set
    End Property

    ''' <summary>
    ''' WriteRunH stores Nothing here as an empty string, while UpdateRunH passes it unchanged. The
    ''' same holds for carName and memoTxt.
    ''' </summary>
    Private _trackName As String
    Public Property trackName() As String
        Get
            Return _trackName
        End Get
        Set(ByVal Value As String)
            _trackName = Value
        End Set
    End Property

    Private _carName As String
    Public Property carName() As String
        Get
            Return _carName
        End Get
        Set(ByVal Value As String)
            _carName = Value
        End Set
    End Property

    Private _memoTxt As String
    Public Property memoTxt() As String
        Get
            Return _memoTxt
        End Get
        Set(ByVal Value As String)
            _memoTxt = Value
        End Set
    End Property

    ''' <summary>
    ''' WriteRunH joins laps, runTime and bestLapTime into its SQL as integer text.
    ''' </summary>
    Private _laps As Integer
    Public Property laps() As Integer
        Get
            Return _laps
        End Get
        Set(ByVal Value As Integer)
            _laps = Value
        End Set
    End Property

    Private _runTime As Integer
    Public Property runTime() As Integer
        Get
            Return _runTime
        End Get
        Set(ByVal Value As Integer)
            _runTime = Value
        End Set
    End Property

    ''' <summary>
    ''' When ChkAndUpdateBestLap sets this from SerchBestTime, it can also be 0 (too few nonzero
    ''' laps) or 99999 (no lap at or above the cutoff).
    ''' </summary>
    Private _bestLapTime As Integer
    Public Property bestLapTime() As Integer
        Get
            Return _bestLapTime
        End Get
        Set(ByVal Value As Integer)
            _bestLapTime = Value
        End Set
    End Property

    Private _bestLapTimeAt As Integer
    Public Property bestLapTimeAt() As Integer
        Get
            Return _bestLapTimeAt
        End Get
        Set(ByVal Value As Integer)
            _bestLapTimeAt = Value
        End Set
    End Property

    ''' <summary>
    ''' WriteRunH stores all five sector bests as 0. Only UpdateRunHBest writes these properties.
    ''' </summary>
    Private _bestSec1Time As Integer
    Public Property bestSec1Time() As Integer
        Get
            Return _bestSec1Time
        End Get
        Set(ByVal Value As Integer)
            _bestSec1Time = Value
        End Set
    End Property

    Private _bestSec2Time As Integer
    Public Property bestSec2Time() As Integer
        Get
            Return _bestSec2Time
        End Get
        Set(ByVal Value As Integer)
            _bestSec2Time = Value
        End Set
    End Property

    Private _bestSec3Time As Integer
    Public Property bestSec3Time() As Integer
        Get
            Return _bestSec3Time
        End Get
        Set(ByVal Value As Integer)
            _bestSec3Time = Value
        End Set
    End Property

    Private _bestSec4Time As Integer
    Public Property bestSec4Time() As Integer
        Get
            Return _bestSec4Time
        End Get
        Set(ByVal Value As Integer)
            _bestSec4Time = Value
        End Set
    End Property

    Private _bestSec5Time As Integer
    Public Property bestSec5Time() As Integer
        Get
            Return _bestSec5Time
        End Get
        Set(ByVal Value As Integer)
            _bestSec5Time = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty list, so it is not Nothing unless a caller sets it so.
    ''' </summary>
    Private _lapList As New List(Of lapData)
    Public Property lapList() As List(Of lapData)
        Get
            Return _lapList
        End Get
        Set(ByVal Value As List(Of lapData))
            _lapList = Value
        End Set
    End Property

End Class

''' <summary>
''' One lap of a run. WriteRunD writes lap, lapTime and sectorTime1 to sectorTime5 in that order
''' after the run number.
''' </summary>
Public Class lapData

    Private _lap As Integer
    Public Property lap() As Integer
        Get
            Return _lap
        End Get
        Set(ByVal Value As Integer)
            _lap = Value
        End Set
    End Property

    Private _lapTime As Integer
    Public Property lapTime() As Integer
        Get
            Return _lapTime
        End Get
        Set(ByVal Value As Integer)
            _lapTime = Value
        End Set
    End Property

    ''' <summary>
    ''' The five sector times fill the run_d columns after lap time, which ChkAndUpdateBestLap reads
    ''' back as sect_1 to sect_5.
    ''' </summary>
    Private _sectorTime1 As Integer
    Public Property sectorTime1() As Integer
        Get
            Return _sectorTime1
        End Get
        Set(ByVal Value As Integer)
            _sectorTime1 = Value
        End Set
    End Property

    Private _sectorTime2 As Integer
    Public Property sectorTime2() As Integer
        Get
            Return _sectorTime2
        End Get
        Set(ByVal Value As Integer)
            _sectorTime2 = Value
        End Set
    End Property

    Private _sectorTime3 As Integer
    Public Property sectorTime3() As Integer
        Get
            Return _sectorTime3
        End Get
        Set(ByVal Value As Integer)
            _sectorTime3 = Value
        End Set
    End Property

    Private _sectorTime4 As Integer
    Public Property sectorTime4() As Integer
        Get
            Return _sectorTime4
        End Get
        Set(ByVal Value As Integer)
            _sectorTime4 = Value
        End Set
    End Property

    Private _sectorTime5 As Integer
    Public Property sectorTime5() As Integer
        Get
            Return _sectorTime5
        End Get
        Set(ByVal Value As Integer)
            _sectorTime5 = Value
        End Set
    End Property

End Class

''' <summary>
''' The countdown bar of the order being confirmed. The bar's own width is the time left: it
''' starts at CurrentTime over TotalTime of the full width (the parent's width less the bar's left
''' offset on each side), shrinks on its own timer, turns to the warning colour once no more than
''' WTO milliseconds are left, and reaches zero width, with TimeOut set, when the time has run out.
''' Form1 reads a zero width as the time run out.
''' </summary>
Public Class ucProgressBar

    Private _totalTime As Long
    Private _wto As Long
    Private _currentTime As Long
    Private _timeOut As Boolean
    Private _fullWidth As Integer
    Private _endTime As DateTime

    ''' <summary>Time allowed for the confirmation, in milliseconds.</summary>
    Public Property TotalTime() As Long
        Get
            Return _totalTime
        End Get
        Set(ByVal value As Long)
            _totalTime = value
        End Set
    End Property

    ''' <summary>Warning time out: the bar shows the warning colour once this many milliseconds or fewer are left.</summary>
    Public Property WTO() As Long
        Get
            Return _wto
        End Get
        Set(ByVal value As Long)
            _wto = value
        End Set
    End Property

    ''' <summary>Milliseconds left; InitializeControl starts the countdown from it.</summary>
    Public Property CurrentTime() As Long
        Get
            Return _currentTime
        End Get
        Set(ByVal value As Long)
            _currentTime = value
        End Set
    End Property

    ''' <summary>True once the countdown has reached zero.</summary>
    Public Property TimeOut() As Boolean
        Get
            Return _timeOut
        End Get
        Set(ByVal value As Boolean)
            _timeOut = value
        End Set
    End Property

    ''' <summary>
    ''' Starts the countdown from CurrentTime. An order already out of time gives a zero-width bar
    ''' at once.
    ''' </summary>
    Public Sub InitializeControl()
        tmrProgress.Stop()
        If Parent IsNot Nothing Then
            _fullWidth = Parent.ClientSize.Width - 2 * Left
        End If
        If _currentTime < 0 Then _currentTime = 0
        _endTime = DateTime.Now.AddMilliseconds(_currentTime)
        _timeOut = False
        ShowProgress()
        If _currentTime > 0 Then tmrProgress.Start()
    End Sub

    ''' <summary>Stops the countdown; the bar keeps its present width.</summary>
    Public Sub StopTimerProgress()
        tmrProgress.Stop()
    End Sub

    Private Sub tmrProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrProgress.Tick
        _currentTime = Math.Max(0, CLng(_endTime.Subtract(DateTime.Now).TotalMilliseconds))
        ShowProgress()
        If _currentTime = 0 Then tmrProgress.Stop()
    End Sub

    Private Sub ShowProgress()
        If _totalTime <= 0 OrElse _currentTime <= 0 Then
            _timeOut = True
            Width = 0
            Return
        End If
        Width = Math.Max(1, CInt(_fullWidth * Math.Min(_currentTime, _totalTime) / _totalTime))
        If _currentTime <= _wto Then
            BackColor = Color.FromArgb(254, 93, 27)
        Else
            BackColor = Color.FromArgb(0, 160, 75)
        End If
    End Sub

End Class

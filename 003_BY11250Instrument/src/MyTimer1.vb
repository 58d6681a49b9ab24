Imports System.Threading
Imports System.Timers
''' <summary> A timer control component. </summary>
Public Class MyTimer1
    Inherits System.Timers.Timer

    ''' <summary> Flag Elapsed event expired (start to false; set to true after Elapsed event).</summary>
    Private _ElapsedFlag As Boolean = False
    ''' <summary> Timer interval value (milliseconds). </summary>
    Private _IntervalValue As Integer = 50
    ''' <summary> Time (UTC, so a clock set back an hour does not matter) of the latest restart of this instance. </summary>
    Private _RunStart As DateTime = DateTime.MinValue

    ''' <summary> Standard constructor </summary>
    Public Sub New()
        ' Do all normal initialization - defining events and initializing state
        MyBase.New()

        ' Set the interval length to _IntervalValue ms (type double)
        Me.Interval = _IntervalValue
        ' Start with the timer stopped
        MyBase.Enabled = False
        ' When the timer fires an Elapsed event, run OnTimedEvent
        AddHandler MyBase.Elapsed, AddressOf OnTimedEvent
    End Sub

    ''' <summary>
    ''' OnTimedEvent runs when the timer Elapsed event fires
    ''' </summary>
    ''' <param name="source"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Shared Sub OnTimedEvent(ByVal source As Object, ByVal e As ElapsedEventArgs)

        ' Ignore a run that elapsed before the latest restart.
        If e.SignalTime.ToUniversalTime() < DirectCast(source, MyTimer1)._RunStart Then Return
        ' Stop the timer from running more times.
        source.Stop()
        ' Set a flag to indicate timer has fired
        DirectCast(source, MyTimer1)._ElapsedFlag = True

    End Sub

    ''' <summary>
    ''' Get timer's flag indicating Elapsed event has expired.
    ''' </summary>
    ''' <value>True if Elapsed event expired.</value>
    ''' <returns>True if Elapsed event expired</returns>
    <System.ComponentModel.Browsable(True), _
         System.ComponentModel.Description("Elapsed flag indicator")> _
   ReadOnly Property ElapsedFlag() As Boolean
        Get
            Return _ElapsedFlag
        End Get
    End Property

    ''' <summary>
    ''' Get timer's Elapsed event interval value (millisecond).
    ''' </summary>
    ''' <value>Get or set interval value (milliseconds).</value>
    ''' <returns>Elapsed event interval value (millisecond)</returns>
    <System.ComponentModel.Browsable(True), _
         System.ComponentModel.Description("Get or Set interval (milliseconds)"), _
         System.ComponentModel.DefaultValue(GetType(System.Int32), "50")> _
   Property IntervalValue() As Integer
        Get
            Return _IntervalValue
        End Get
        Set(ByVal value As Integer)
            ' Values below one are ignored and the previous value is kept.
            If value > 0 Then
                ' The running timer is not changed. Setting 200 while a 50 ms run is active still
                ' fires at 50 ms. The new value applies only at the next restart.
                _IntervalValue = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sub to restart timer.
    ''' </summary>
    ''' <remarks>After timer was restarted, Elapsed flag value is set to false.</remarks>
    Public Sub RestartTimer()
        ' Stopping first makes Start begin a full new interval instead of continuing the old
        ' countdown.
        Me.Stop()                      ' stop timer
        _RunStart = DateTime.UtcNow
        ' Cleared before Start so the flag only reports this run's expiry.
        _ElapsedFlag = False  ' set flag value to false
        Me.Interval = _IntervalValue ' Set millisecond count.
        Me.Start()                     ' start timer
    End Sub


End Class

Imports System.ComponentModel

Namespace Measurement

    ''' <summary>
    ''' 転送の全体量（WholeValue）と転送済み量（Value）から残り時間を見積もり、
    ''' 一定間隔で Updated を発生させる。
    ''' </summary>
    Public Class RemainingWatch

        ''' <summary>
        ''' The timer only paces the Updated event. It plays no part in the estimate.
        ''' </summary>
        Private ReadOnly _timer As System.Timers.Timer
        ''' <summary>
        ''' The stopwatch measures transfer time for the estimate. It is never reset, so time adds
        ''' up across Stop and Start pairs.
        ''' </summary>
        Private ReadOnly _stopwatch As New Stopwatch

        Public Event Updated As EventHandler

        ''' <param name="interval">Updated を発生させる間隔（ミリ秒）</param>
        Public Sub New(ByVal interval As Double)
            ' System.Timers.Timer repeats by default, so Elapsed fires every interval until Stop
            ' is called.
            _timer = New System.Timers.Timer(interval)
            ' Without a SynchronizingObject, the handler runs on a thread-pool thread, and so do
            ' Updated subscribers.
            AddHandler _timer.Elapsed, AddressOf Timer_Elapsed
        End Sub

        ''' <summary>
        ''' 転送する全体量。
        ''' </summary>
        Public Property WholeValue As Decimal

        ''' <summary>
        ''' 転送済みの量。
        ''' </summary>
        Public Property Value As Decimal

        ''' <summary>
        ''' Updated をこのオブジェクトのスレッドで発生させる（フォームなど）。
        ''' </summary>
        Public Property SynchronizingObject As ISynchronizeInvoke
            Get
                Return _timer.SynchronizingObject
            End Get
            Set(ByVal value As ISynchronizeInvoke)
                _timer.SynchronizingObject = value
            End Set
        End Property

        ''' <summary>
        ''' 残り時間の見積もり（ミリ秒）。まだ見積もれないときは -1。
        ''' 開始からの経過時間と転送済み量の比から、残りの量にかかる時間を求める。
        ''' </summary>
        Public ReadOnly Property EstimatedMilliseconds As Long
            Get
                Dim elapsed As Long = _stopwatch.ElapsedMilliseconds
                ' Until something has been transferred, the total is known and time has passed,
                ' the estimate would divide by zero or be meaningless, so -1 is returned.
                If Value <= 0D OrElse WholeValue <= 0D OrElse elapsed <= 0 Then
                    Return -1
                End If
                ' Reaching or passing the total means nothing remains.
                If Value >= WholeValue Then
                    Return 0
                End If
                ' The remaining amount is timed at the average rate so far. For example, with a
                ' total of 1000, 250 done and 2000 ms elapsed, the result is 750 × 2000 / 250 =
                ' 6000 ms.
                Return Convert.ToInt64((WholeValue - Value) * elapsed / Value)
            End Get
        End Property

        Public Sub Start()
            _stopwatch.Start()
            _timer.Start()
        End Sub

        Public Sub [Stop]()
            _timer.Stop()
            _stopwatch.Stop()
        End Sub

        Private Sub Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
            ' The event carries no data, so handlers read EstimatedMilliseconds themselves.
            RaiseEvent Updated(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace

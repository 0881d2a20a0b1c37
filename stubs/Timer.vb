' Stand-in for the device: a timer that ticks in real time, its ticks handled by the dispatcher.
Namespace Gadgeteer
    Public Class Timer
        Public Enum BehaviorType
            RunContinuously
            RunOnce
        End Enum

        Public Event Tick(timer As Timer)

        ''' <summary>
        ''' In this stub the interval and behaviour are fixed at construction, unlike the Gadgeteer
        ''' Timer, whose Interval and Behavior properties can be set after it is made.
        ''' </summary>
        Private ReadOnly interval As Integer
        Private ReadOnly behavior As BehaviorType
        Private clock As System.Threading.Timer
        Private running As Boolean
        ' Counts the starts, so that a tick queued before a Stop is dropped.
        Private starts As Integer

        Public Sub New(intervalMilliseconds As Integer)
            Me.New(intervalMilliseconds, BehaviorType.RunContinuously)
        End Sub

        Public Sub New(intervalMilliseconds As Integer, behavior As BehaviorType)
            interval = intervalMilliseconds
            Me.behavior = behavior
        End Sub

        Public ReadOnly Property IsRunning As Boolean
            Get
                Return running
            End Get
        End Property

        Public Sub Start()
            If running Then Return
            running = True
            starts += 1
            Dim start As Integer = starts
            Dim period As Integer = If(behavior = BehaviorType.RunOnce, System.Threading.Timeout.Infinite, interval)
            clock = New System.Threading.Timer(Sub(state) Program.Queue.Add(Sub() Ring(start)), Nothing, interval, period)
        End Sub

        Public Sub [Stop]()
            running = False
            If clock IsNot Nothing Then clock.Dispose()
            clock = Nothing
        End Sub

        Private Sub Ring(start As Integer)
            If Not running OrElse start <> starts Then Return
            If behavior = BehaviorType.RunOnce Then [Stop]()
            RaiseEvent Tick(Me)
        End Sub
    End Class
End Namespace

' Stand-in for the simulation framework (state-machine support), written from this project's
' calls. Times and durations are milliseconds of simulated time.
Namespace SMSupport

    ''' <summary>
    ''' A point of simulated time, in milliseconds since the start.
    ''' </summary>
    Public Structure Time
        Public Ms As Double

        Public Shared Widening Operator CType(Value As TimeSpan) As Time
            Return New Time With {.Ms = Value.TotalMilliseconds}
        End Operator
    End Structure

    Public Structure Duration
        Public Ms As Double

        Public Shared Widening Operator CType(Ms As Double) As Duration
            Return New Duration With {.Ms = Ms}
        End Operator

        Public Shared Function MinOf(A As Duration, B As Duration) As Duration
            Return If(A.Ms <= B.Ms, A, B)
        End Function
    End Structure

    ''' <summary>
    ''' A one-shot timer that elapses once the time given to TStep reaches its expiry.
    ''' </summary>
    Public Class RtsTimer
        Private Running As Boolean
        Private Expiry As Double
        Private Now As Double

        Friend Sub TStart(Ms As Double, From As Time)
            Running = True
            Now = From.Ms
            Expiry = From.Ms + Ms
        End Sub

        Public Sub TStep(Now As Time)
            Me.Now = Now.Ms
        End Sub

        Public Function HasElapsed() As Boolean
            Return Running AndAlso Now >= Expiry
        End Function

        Public Sub TStop()
            Running = False
        End Sub

        ''' <summary>
        ''' Milliseconds left; a stopped timer answers far more than the 10000 its callers cap at.
        ''' </summary>
        Public Function TimeToLive() As Duration
            Return If(Running, Expiry - Now, Double.MaxValue)
        End Function
    End Class

    Public Class RtsSemaphore
    End Class

    Public Class RtsBase
        Public Shared Sub RtsCreateSemaphore(ByRef Semaphore As RtsSemaphore)
            Semaphore = New RtsSemaphore
        End Sub

        Public Shared Sub RtsLock(Semaphore As RtsSemaphore)
            Threading.Monitor.Enter(Semaphore)
        End Sub

        Public Shared Sub RtsUnlock(Semaphore As RtsSemaphore)
            Threading.Monitor.Exit(Semaphore)
        End Sub

        Public Shared Sub RtsCreateTimer(ByRef Timer As RtsTimer)
            Timer = New RtsTimer
        End Sub

        Public Shared Sub RtsStartTimer(Timer As RtsTimer, Ms As Double, Now As Time)
            Timer.TStart(Ms, Now)
        End Sub

        Public Shared Sub RtsStopTimer(Timer As RtsTimer)
            Timer.TStop()
        End Sub
    End Class

    Public Enum SMMessageType
        DIRECT = 0
        Eo_Event = 1
        Eo_MessageReq = 2
        Eo_MessageInd = 3
        Eo_MessageResp = 4
    End Enum

    Public Class SMMessage
        Private ReadOnly MsgId As Integer
        Private ReadOnly Sender As Object

        Public Sub New(Id As Integer, Sender As Object)
            MsgId = Id
            Me.Sender = Sender
        End Sub

        Public Function GetId() As Integer
            Return MsgId
        End Function

        Public Function GetSender() As Object
            Return Sender
        End Function
    End Class

    Public MustInherit Class SMEventMessage
        Inherits SMMessage

        Public Sub New(Id As Integer, Sender As Object)
            MyBase.New(Id, Sender)
        End Sub

        Public MustOverride Function GetStudioId() As String
        Public MustOverride Function GetMessageName() As String
        Public MustOverride Function GetMessageKind() As SMMessageType
    End Class

    ''' <summary>
    ''' A machine's message queue. DispatchAllExisting hands on only the messages queued before
    ''' the call, so messages posted while dispatching wait for the next step.
    ''' </summary>
    Public MustInherit Class SMQueue
        Private ReadOnly Messages As New Queue(Of SMMessage)

        Public Sub Post(Msg As SMMessage)
            Messages.Enqueue(Msg)
        End Sub

        Public Sub DispatchAllExisting(Target As SMQueued)
            For N As Integer = Messages.Count To 1 Step -1
                DispatchOne(Target, Messages.Dequeue())
            Next
        End Sub

        Public MustOverride Sub DispatchOne(Target As SMQueued, Msg As SMMessage)
    End Class

    Public Class SMQueued
        Inherits ComponentModel.Component
    End Class

    ''' <summary>
    ''' Converts enum values to and from their names: 1 when done, 0 when not.
    ''' </summary>
    Public Class TypeConverterBase
        Public Shared Function ConvertToString(ByRef Value As String, Obj As Object, TypeName As String) As Integer
            If Not TypeOf Obj Is [Enum] Then Return 0
            Value = Obj.ToString()
            Return 1
        End Function

        Public Shared Function ConvertFromString(Of T)(ByRef Target As T, Value As String, TypeName As String, Type As Type) As Integer
            If Not Type.IsEnum OrElse Not [Enum].IsDefined(Type, Value) Then Return 0
            Target = [Enum].Parse(Type, Value)
            Return 1
        End Function
    End Class

End Namespace

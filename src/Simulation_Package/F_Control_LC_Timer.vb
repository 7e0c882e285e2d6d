' Simulates a controller whose OBSERVE_TIMER state holds two concurrent regions.
' MONITOR_CLOSURE_TIMER runs a closure timer and reports an overrun on the monitoring and
' failure-status outputs. PDI_CON_LOSS_TIMER runs a second timer and reports its expiry on
' d53out_Timer_Expired. RunChangeEvents turns rising edges of conditions on the latched input
' ports into change flags, and RtsRunToCompletion takes at most one flagged transition per call.
' SMQueueStep is the per-tick entry: on its first call it does the default entry, then it drains
' the queue, advances both timers through SMStep (whose expiry handlers run under RtsBusy), and
' evaluates change events. SMGInitialize must run first, because it creates the semaphore and the
' timers and puts every region in its NotIn state.
Imports VB = Microsoft.VisualBasic
Imports SimSupport
Imports SimSupport.SimPrimitives
Imports SyS_CANMsgs
Imports Interactions
Imports System.CodeDom


Namespace Simulation_Package
''' <summary>
''' Keeps one current-state field per region: the top level, MONITOR_CLOSURE_TIMER and
''' PDI_CON_LOSS_TIMER. The two inner fields hold their NotIn value after initialization and again
''' after OBSERVE_TIMER is exited.
''' </summary>
<System.ComponentModel.ToolboxItem(False)> _
Public Class F_Control_LC_Timer
    Inherits SMSupport.SMQueued


    ''' <summary>
    ''' The NotIn value means the default entry has not run yet. RtsRunToCompletion tests for it to
    ''' decide whether to enter OBSERVE_TIMER and both of its regions.
    ''' </summary>
    Public Enum RtsF_Control_LC_Timer_States As Integer
        RtsF_Control_LC_Timer_States_FALLBACKMODE = 0
        RtsF_Control_LC_Timer_States_OBSERVE_TIMER = 1
        RtsF_Control_LC_Timer_States_TECHNICAL_DISTURBANCE = 2
        RtsF_Control_LC_Timer_States_WAITING_FOR_FINISH_BOOTING = 3
        RtsF_Control_LC_Timer_States_NotIn_F_Control_LC_Timer = 4
    End Enum

    ''' <summary>
    ''' Both timer expiry handlers check this field first and act only while it is OBSERVE_TIMER.
    ''' </summary>
    Private RtsCurrent_F_Control_LC_Timer As RtsF_Control_LC_Timer_States

    ''' <summary>
    ''' NotIn_MONITOR_CLOSURE_TIMER is the value set at initialization and by
    ''' RtsExitSSOf_OBSERVE_TIMER. No branch of RtsRunToCompletion matches it.
    ''' </summary>
    Public Enum RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States As Integer
        RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE = 0
        RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING = 1
        RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_EXPIRED = 2
        RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_NotIn_MONITOR_CLOSURE_TIMER = 3
    End Enum

    Private RtsCurrent_MONITOR_CLOSURE_TIMER As RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States

    ''' <summary>
    ''' Started on entry to CLOSURE_TIMER_IS_RUNNING with the D54 input as its duration, stopped on
    ''' exit from that state, and polled by SMStep each tick.
    ''' </summary>
    Private RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1 As SMSupport.RtsTimer

    ''' <summary>
    ''' IDLE_1 is the default entry state of this region. WAITING is the hub: IDLE_1, TIMER_RUNNING
    ''' and TIMER_EXPIRED all lead to it, and it leads back to TIMER_RUNNING.
    ''' </summary>
    Public Enum RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States As Integer
        RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_IDLE_1 = 0
        RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING = 1
        RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_EXPIRED = 2
        RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING = 3
        RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_NotIn_PDI_CON_LOSS_TIMER = 4
    End Enum

    Private RtsCurrent_PDI_CON_LOSS_TIMER As RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States

    ''' <summary>
    ''' Started on entry to TIMER_RUNNING with the D56 input as its duration, stopped on exit from
    ''' that state, and polled by SMStep.
    ''' </summary>
    Private RtsAttTIMER_RUNNING_Timer1 As SMSupport.RtsTimer

    ''' <summary>
    ''' Locked during SMGInitialize and around each timer expiry handler, so that the expiry
    ''' transition and the run-to-completion loop after it run as one unit.
    ''' </summary>
    Private RtsBusy As SMSupport.RtsSemaphore

    ''' <summary>
    ''' Each ChgFlgLastN / ChgFlgN pair tracks one trigger condition. ChgFlgLastN holds the value
    ''' from the previous RunChangeEvents call, and ChgFlgN is True when the value rose from False
    ''' to True. The flag number selects the transition: 1 from IDLE, 2 from
    ''' CLOSURE_TIMER_IS_RUNNING, 3 from CLOSURE_TIMER_EXPIRED, 4 from IDLE_1, 5 from TIMER_RUNNING,
    ''' 6 from TIMER_EXPIRED, 7 from WAITING.
    ''' </summary>
    Private ChgFlgLast6 As Boolean

    Private ChgFlg6 As Boolean

    Private ChgFlgLast7 As Boolean

    Private ChgFlg7 As Boolean

    Private ChgFlgLast2 As Boolean

    Private ChgFlg2 As Boolean

    Private ChgFlgLast1 As Boolean

    Private ChgFlg1 As Boolean

    Private ChgFlgLast4 As Boolean

    Private ChgFlg4 As Boolean

    Private ChgFlgLast5 As Boolean

    Private ChgFlg5 As Boolean

    Private ChgFlgLast3 As Boolean

    Private ChgFlg3 As Boolean

    Private Const TickDivider As Single = 0.05

    ''' <summary>
    ''' Replaced on every SMStep. RtsStartTimer receives it as the start reference, so a timer
    ''' started inside a change event is measured from the time of the last step.
    ''' </summary>
    Private CurrentTime As SMSupport.Time

    ''' <summary>
    ''' State ids touched during the current change-event pass, each ending in "|" so that Contains
    ''' matches whole ids. SenseTrigger refuses to fire from a state listed here, which stops a
    ''' state entered in one pass from leaving again in the same pass.
    ''' </summary>
    Private OperatedStates As String = ""

    ''' <summary>
    ''' False until the first SMQueueStep has run the default-entry loop.
    ''' </summary>
    Private SMStarted As Boolean

    ''' <summary>
    ''' Set by the queue's DispatchOne to the sender of the message being dispatched.
    ''' </summary>
    Protected Sender As Object


    Private TheQueue As New F_Control_LC_TimerSMQueue()

    ''' <summary>
    ''' Each Enter method reports the state id and its path name to this core.
    ''' </summary>
    Private WithEvents SimCore As SySimFWK.OSimDeviceCore

    ''' <summary>
    ''' Must be True for WAITING to move to TIMER_RUNNING.
    ''' </summary>
    Protected D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer As SySimFWK.OInputPort(Of Boolean)

    ''' <summary>
    ''' Must be True for IDLE to move to CLOSURE_TIMER_IS_RUNNING on flag 1.
    ''' </summary>
    Protected D63in_Con_Use_Closure_Timer As SySimFWK.OInputPort(Of Boolean)

    ''' <summary>
    ''' Converted with CDbl and passed to RtsStartTimer as the closure timer's duration.
    ''' </summary>
    Protected D54in_Con_tmax_Closure_Timer As SySimFWK.OInputPort(Of Integer)

    ''' <summary>
    ''' Converted with CDbl and passed to RtsStartTimer as the TIMER_RUNNING duration.
    ''' </summary>
    Protected D56in_Con_t_PDI_Con_Loss_Deactivation_Timer As SySimFWK.OInputPort(Of Integer)

    ''' <summary>
    ''' Receives "Timer Expired" on entry to TIMER_EXPIRED and "Timer not Expired" when that state
    ''' is left on flag 6.
    ''' </summary>
    Protected d53out_Timer_Expired As SySimFWK.OOutputPort(Of String)

    ''' <summary>
    ''' "Activated" drives flag 1. "Isolated" blocks the WAITING to TIMER_RUNNING transition.
    ''' </summary>
    Protected d1in_Receive_LC_State As SySimFWK.OInputPort(Of String)

    ''' <summary>
    ''' "Idle" here, or "FALLBACK_MODE" on d51in, makes up the condition shared by flags 2 and 3.
    ''' </summary>
    Protected d3in_LCPF_Protection_State As SySimFWK.OInputPort(Of String)

    ''' <summary>
    ''' Read by cOp2 and cOp3 to choose which failure text is written to d75out.
    ''' </summary>
    Protected D68in_Failure_Status_After_Closure_Timer_Overrun As SySimFWK.OInputPort(Of String)

    ''' <summary>
    ''' "No Closure timer overrun" on each IDLE entry, and "Closure timer overrun occurred" on entry
    ''' to CLOSURE_TIMER_EXPIRED.
    ''' </summary>
    Protected d6out_LC_Monitoring_Status As SySimFWK.OOutputPort(Of String)

    Protected d75out_LC_Failure_Status As SySimFWK.OOutputPort(Of String)

    ''' <summary>
    ''' Read by flags 2 to 7; each flag compares it with one or more fixed state strings.
    ''' </summary>
    Protected d51in_EST_EfeS_State As SySimFWK.OInputPort(Of String)

    ''' <summary>
    ''' Runs during the closure-timer expiry transition, between the exit from
    ''' CLOSURE_TIMER_IS_RUNNING and the entry to CLOSURE_TIMER_EXPIRED. A D68 value other than the
    ''' two report strings leaves d75out unchanged.
    ''' </summary>
    Public Sub cOp2_React_On_Closure_Timer_Overrun()

        If Me.D68in_Failure_Status_After_Closure_Timer_Overrun.GetLatchedValue() = "non critical failure report" Then

            Me.d75out_LC_Failure_Status.SetValue("A non critical failure is present")

        ElseIf Me.D68in_Failure_Status_After_Closure_Timer_Overrun.GetLatchedValue() = "critical failure report" Then

            Me.d75out_LC_Failure_Status.SetValue("A critical failure is present")

        End If

    End Sub

    ''' <summary>
    ''' Called from every IDLE entry, including the default entry at start-up. It writes the "No
    ''' ..." counterpart of the text cOp2 would write, so leaving an expired or running closure
    ''' timer clears the reported failure of the matching kind.
    ''' </summary>
    Public Sub cOp3_React_On_No_Closure_Timer_Overrun()

        If Me.D68in_Failure_Status_After_Closure_Timer_Overrun.GetLatchedValue() = "non critical failure report" Then

            Me.d75out_LC_Failure_Status.SetValue("No non critical failure present")

        ElseIf Me.D68in_Failure_Status_After_Closure_Timer_Overrun.GetLatchedValue() = "critical failure report" Then

            Me.d75out_LC_Failure_Status.SetValue("No critical failure present")

        End If

    End Sub

    ''' <summary>
    ''' Shared adapter that lets SMStep run the closure-timer expiry handler through a static entry
    ''' point.
    ''' </summary>
    Private Shared Sub RtsCLOSURE_TIMER_IS_RUNNING_Timer1_CallBack(ByRef pInstance As F_Control_LC_Timer)

        pInstance.RtsCLOSURE_TIMER_IS_RUNNING_Timer1()

    End Sub

    ''' <summary>
    ''' Shared adapter for the TIMER_RUNNING expiry handler, called from SMStep.
    ''' </summary>
    Private Shared Sub RtsTIMER_RUNNING_Timer1_CallBack(ByRef pInstance As F_Control_LC_Timer)

        pInstance.RtsTIMER_RUNNING_Timer1()

    End Sub

    ''' <summary>
    ''' Checks the region states in fixed order and takes the first transition whose trigger is
    ''' sensed, then returns True. SenseTrigger is False whenever ChangeEventsActive is False, so
    ''' with change events off only the final default-entry branch can fire. Example: during a
    ''' change pass with ChgFlg1 set, MONITOR_CLOSURE_TIMER in IDLE and D63 True, this exits IDLE,
    ''' enters CLOSURE_TIMER_IS_RUNNING (starting the timer) and returns True without looking at the
    ''' other region.
    ''' </summary>
    Private Sub RtsRunToCompletion(ByRef RetValue As Boolean, Optional ByVal ChangeEventsActive As Boolean = False)

        Dim ThisState As String = Nothing

        If (Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE) Then

            ThisState = "60cd8525-f413-4f41-b5d4-59f2f6a15cc5"

            ' VB's And evaluates every operand, so SenseTrigger always runs here. It has no side
            ' effects, so the result depends only on all three terms being True.
            If (Me.D63in_Con_Use_Closure_Timer.GetLatchedValue() And Me.SenseTrigger(Me.ChgFlg1, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_IDLE()

                RtsNotify(Me, NotifyEnum.OperationStarted, "02f6a3ed-2f64-4a36-b23f-6fb16ca0a1a9", 0, NullString)

                Me.RtsEnter_CLOSURE_TIMER_IS_RUNNING()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING) Then

            ThisState = "c40ef257-adfa-474a-9d82-11870af9e75e"

            ' Flag 2 rises when LCPF protection becomes "Idle" or EST becomes "FALLBACK_MODE".
            ' Leaving through RtsExit_CLOSURE_TIMER_IS_RUNNING stops the pending closure timer,
            ' and IDLE entry then resets both outputs.
            If (Me.SenseTrigger(Me.ChgFlg2, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_CLOSURE_TIMER_IS_RUNNING()

                RtsNotify(Me, NotifyEnum.OperationStarted, "6e04693d-370d-4962-ad8c-73ec47115550", 0, NullString)

                Me.RtsEnter_IDLE()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_EXPIRED) Then

            ThisState = "9b4408dc-31a5-439b-a8bc-e151cb463bd5"

            ' Flag 3 uses the same condition as flag 2, so the same input edge returns the region
            ' to IDLE from either the running or the expired state.
            If (Me.SenseTrigger(Me.ChgFlg3, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_CLOSURE_TIMER_EXPIRED()

                RtsNotify(Me, NotifyEnum.OperationStarted, "a15738ea-f592-412f-9618-e084c7178b0a", 0, NullString)

                Me.RtsEnter_IDLE()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_IDLE_1) Then

            ThisState = "caa0924e-4316-405b-bf40-febbdeff2e7d"

            ' Flag 4 rises when the EST state becomes "OPERATIONAL".
            If (Me.SenseTrigger(Me.ChgFlg4, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_IDLE_1()

                RtsNotify(Me, NotifyEnum.OperationStarted, "bca1be62-9e83-45e9-af1f-91a213c78538", 0, NullString)

                Me.RtsEnter_WAITING()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING) Then

            ThisState = "028d98e5-cfe2-4431-b58f-d6e72f92697b"

            ' Flag 5 rises when the EST state becomes "OPERATIONAL", "BOOTING" or
            ' "NO_OPERATING_VOLTAGE". Exiting TIMER_RUNNING stops its timer before WAITING is
            ' entered.
            If (Me.SenseTrigger(Me.ChgFlg5, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_TIMER_RUNNING()

                RtsNotify(Me, NotifyEnum.OperationStarted, "daa067eb-debd-4099-8430-878f78b17215", 0, NullString)

                Me.RtsEnter_WAITING()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_EXPIRED) Then

            ThisState = "dd80746f-7dd5-49da-ba75-f3c69d9d4b17"

            ' Flag 6 rises when the EST state becomes "OPERATIONAL". It uses the same expression
            ' as flag 4 but acts only from TIMER_EXPIRED.
            If (Me.SenseTrigger(Me.ChgFlg6, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_TIMER_EXPIRED()

                RtsNotify(Me, NotifyEnum.OperationStarted, "0874dcc3-2680-45a7-b171-360637c86f61", 0, NullString)

                ' Written between the exit and the entry, because this value belongs to this
                ' transition and not to WAITING itself.
                Me.d53out_Timer_Expired.SetValue("Timer not Expired")

                Me.RtsEnter_WAITING()

                RetValue = True

                Exit Sub

            End If

        End If

        If (Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING) Then

            ThisState = "fe4364e8-c6cf-46d5-996c-9d75d68c3272"

            ' Fires on flag 7, which rises when EST becomes "INITIALISING", but only while the LC
            ' state is not "Isolated" and the D64 option is True. Otherwise the region stays in
            ' WAITING.
            If (Me.d1in_Receive_LC_State.GetLatchedValue() <> "Isolated" And Me.D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer.GetLatchedValue() And Me.SenseTrigger(Me.ChgFlg7, ChangeEventsActive, ThisState)) Then

                Me.RtsExit_WAITING()

                RtsNotify(Me, NotifyEnum.OperationStarted, "f354afa9-fc94-4de2-ada6-0ef1ae477a06", 0, NullString)

                Me.RtsEnter_TIMER_RUNNING()

                RetValue = True

                Exit Sub

            End If

        End If

        ' Reached only when no regional branch returned. The first time, it runs the default entry
        ' and reports True so that the caller calls again. Once the top level is OBSERVE_TIMER it
        ' reports False, which ends the loops in SMQueueStep and in the timer handlers. Example:
        ' on the first SMQueueStep, call 1 enters OBSERVE_TIMER, IDLE and IDLE_1 and returns True;
        ' call 2 has change events off and returns False.
        If (Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_NotIn_F_Control_LC_Timer) Then

            ThisState = "a637c4c0-3f7a-4874-9e9f-3f40b7e33db0"

            RtsNotify(Me, NotifyEnum.StateEntered, "a637c4c0-3f7a-4874-9e9f-3f40b7e33db0", 0, NullString)

            RtsNotify(Me, NotifyEnum.OperationEnded, "a637c4c0-3f7a-4874-9e9f-3f40b7e33db0", 0, NullString)

            RtsNotify(Me, NotifyEnum.OperationStarted, "108c59bd-b3de-45a7-84f9-7333bd56c6d8", 0, NullString)

            Me.RtsDefault_OBSERVE_TIMER()

            RetValue = True

        Else

            RetValue = False

        End If

    End Sub

    ''' <summary>
    ''' Must run before any step. It registers the instance with the simulation runtime, creates the
    ''' semaphore and both timers, and resets the regions.
    ''' </summary>
    Public Sub SMGInitialize(Optional ByVal SingleStep As Boolean = False)

        'All models have their own model ID which must be set
        SimSetModelId("72b7a6a5-4c11-4047-95fc-1c6bb5e49aba")

        SimPrimitives.SimInitialize()

        Me.CurrentTime = New SMSupport.Time()

        ' Hands the framework three delegates, so events can be injected and attributes read or
        ' written by name through the shared methods below.
        RtsNotifySynchronous(Me, NotifyEnum.ClassAdded, "5d29ff3d-2377-4e29-9604-92ae41fc36f4", 0, NullString, New SimPrimitives.DInjectEvent(AddressOf RtsInjectEvent), New SimPrimitives.DGetAttribute(AddressOf RtsGetAttributeValue), New SimPrimitives.DSetAttribute(AddressOf RtsSetAttributeValue))

        Call SMSupport.RtsBase.RtsCreateSemaphore(Me.RtsBusy)

        ' Holds RtsBusy while the timers are created and the state fields are reset, then releases
        ' it once the instance is consistent.
        Call SMSupport.RtsBase.RtsLock(Me.RtsBusy)

        Call SMSupport.RtsBase.RtsCreateTimer(Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1)


        Call SMSupport.RtsBase.RtsCreateTimer(Me.RtsAttTIMER_RUNNING_Timer1)

        ' All three fields start as NotIn. This is what makes the first RtsRunToCompletion take
        ' the default-entry branch.
        Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_NotIn_F_Control_LC_Timer
        Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_NotIn_MONITOR_CLOSURE_TIMER
        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_NotIn_PDI_CON_LOSS_TIMER

        Call SMSupport.RtsBase.RtsUnlock(Me.RtsBusy)

    End Sub

    ''' <summary>
    ''' Removes the instance from the runtime registry. The timers and semaphore are left as they
    ''' are.
    ''' </summary>
    Public Sub SMGTerminate()

        SimPrimitives.RtsUnregister(Me)

    End Sub

    ''' <summary>
    ''' Every Enter method follows the same order: record the id once in OperatedStates, notify
    ''' StateEntered, report to SimCore, then set the region's current-state field. Any entry action
    ''' comes after the field is set.
    ''' </summary>
    Private Sub RtsEnter_FALLBACKMODE()

        If Me.OperatedStates.Contains("5415a742-0f6d-4809-951b-94e482845382|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "5415a742-0f6d-4809-951b-94e482845382|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "5415a742-0f6d-4809-951b-94e482845382", 0, NullString)

        Me.SimCore.EnterState("5415a742-0f6d-4809-951b-94e482845382", "FALLBACKMODE")

        Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_FALLBACKMODE

    End Sub

    ''' <summary>
    ''' Sets only the top-level field. RtsDefault_OBSERVE_TIMER enters the two regions afterwards.
    ''' </summary>
    Private Sub RtsEnter_OBSERVE_TIMER()

        If Me.OperatedStates.Contains("8f7eac4a-0aa0-4ca3-9348-fb00ce552732|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "8f7eac4a-0aa0-4ca3-9348-fb00ce552732|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "8f7eac4a-0aa0-4ca3-9348-fb00ce552732", 0, NullString)

        Me.SimCore.EnterState("8f7eac4a-0aa0-4ca3-9348-fb00ce552732", "OBSERVE_TIMER")

        Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_OBSERVE_TIMER

    End Sub

    Private Sub RtsEnter_TECHNICAL_DISTURBANCE()

        If Me.OperatedStates.Contains("7052fa1a-b272-4068-b775-85e1797ee229|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "7052fa1a-b272-4068-b775-85e1797ee229|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "7052fa1a-b272-4068-b775-85e1797ee229", 0, NullString)

        Me.SimCore.EnterState("7052fa1a-b272-4068-b775-85e1797ee229", "TECHNICAL_DISTURBANCE")

        Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_TECHNICAL_DISTURBANCE

    End Sub

    Private Sub RtsEnter_WAITING_FOR_FINISH_BOOTING()

        If Me.OperatedStates.Contains("832754ab-48db-40ec-b881-7feb0ad7b473|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "832754ab-48db-40ec-b881-7feb0ad7b473|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "832754ab-48db-40ec-b881-7feb0ad7b473", 0, NullString)

        Me.SimCore.EnterState("832754ab-48db-40ec-b881-7feb0ad7b473", "WAITING_FOR_FINISH_BOOTING")

        Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_WAITING_FOR_FINISH_BOOTING

    End Sub

    ''' <summary>
    ''' Also resets the monitoring status and, through cOp3, the failure status. Entering IDLE by
    ''' default at start-up or on flags 2 and 3 therefore always publishes the "no overrun" outputs.
    ''' </summary>
    Private Sub RtsEnter_IDLE()

        If Me.OperatedStates.Contains("60cd8525-f413-4f41-b5d4-59f2f6a15cc5|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "60cd8525-f413-4f41-b5d4-59f2f6a15cc5|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "60cd8525-f413-4f41-b5d4-59f2f6a15cc5", 0, NullString)

        Me.SimCore.EnterState("60cd8525-f413-4f41-b5d4-59f2f6a15cc5", "OBSERVE_TIMER::MONITOR_CLOSURE_TIMER::IDLE")

        Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE

        Me.d6out_LC_Monitoring_Status.SetValue("No Closure timer overrun")

        Me.cOp3_React_On_No_Closure_Timer_Overrun()

    End Sub

    ''' <summary>
    ''' The timer starts only after the field is set. Each entry restarts it with the current D54
    ''' value read from the latch.
    ''' </summary>
    Private Sub RtsEnter_CLOSURE_TIMER_IS_RUNNING()

        If Me.OperatedStates.Contains("c40ef257-adfa-474a-9d82-11870af9e75e|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "c40ef257-adfa-474a-9d82-11870af9e75e|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "c40ef257-adfa-474a-9d82-11870af9e75e", 0, NullString)

        Me.SimCore.EnterState("c40ef257-adfa-474a-9d82-11870af9e75e", "OBSERVE_TIMER::MONITOR_CLOSURE_TIMER::CLOSURE_TIMER_IS_RUNNING")

        Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING

        Call SMSupport.RtsBase.RtsStartTimer(Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1, CDbl(Me.D54in_Con_tmax_Closure_Timer.GetLatchedValue()), Me.CurrentTime)

    End Sub

    ''' <summary>
    ''' The closure-timer expiry transition is the only path into this state. By the time this runs,
    ''' cOp2 has already written the failure status.
    ''' </summary>
    Private Sub RtsEnter_CLOSURE_TIMER_EXPIRED()

        If Me.OperatedStates.Contains("9b4408dc-31a5-439b-a8bc-e151cb463bd5|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "9b4408dc-31a5-439b-a8bc-e151cb463bd5|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "9b4408dc-31a5-439b-a8bc-e151cb463bd5", 0, NullString)

        Me.SimCore.EnterState("9b4408dc-31a5-439b-a8bc-e151cb463bd5", "OBSERVE_TIMER::MONITOR_CLOSURE_TIMER::CLOSURE_TIMER_EXPIRED")

        Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_EXPIRED

        Me.d6out_LC_Monitoring_Status.SetValue("Closure timer overrun occurred")

    End Sub

    ''' <summary>
    ''' Default entry state of the PDI_CON_LOSS_TIMER region. It has no entry action.
    ''' </summary>
    Private Sub RtsEnter_IDLE_1()

        If Me.OperatedStates.Contains("caa0924e-4316-405b-bf40-febbdeff2e7d|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "caa0924e-4316-405b-bf40-febbdeff2e7d|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "caa0924e-4316-405b-bf40-febbdeff2e7d", 0, NullString)

        Me.SimCore.EnterState("caa0924e-4316-405b-bf40-febbdeff2e7d", "OBSERVE_TIMER::PDI_CON_LOSS_TIMER::IDLE")

        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_IDLE_1

    End Sub

    ''' <summary>
    ''' Starts the TIMER_RUNNING timer from the latched D56 value, measured from CurrentTime.
    ''' </summary>
    Private Sub RtsEnter_TIMER_RUNNING()

        If Me.OperatedStates.Contains("028d98e5-cfe2-4431-b58f-d6e72f92697b|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "028d98e5-cfe2-4431-b58f-d6e72f92697b|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "028d98e5-cfe2-4431-b58f-d6e72f92697b", 0, NullString)

        Me.SimCore.EnterState("028d98e5-cfe2-4431-b58f-d6e72f92697b", "OBSERVE_TIMER::PDI_CON_LOSS_TIMER::TIMER_RUNNING")

        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING

        Call SMSupport.RtsBase.RtsStartTimer(Me.RtsAttTIMER_RUNNING_Timer1, CDbl(Me.D56in_Con_t_PDI_Con_Loss_Deactivation_Timer.GetLatchedValue()), Me.CurrentTime)

    End Sub

    ''' <summary>
    ''' The expiry transition has already set d53out to "Timer Expired" before this entry.
    ''' </summary>
    Private Sub RtsEnter_TIMER_EXPIRED()

        If Me.OperatedStates.Contains("dd80746f-7dd5-49da-ba75-f3c69d9d4b17|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "dd80746f-7dd5-49da-ba75-f3c69d9d4b17|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "dd80746f-7dd5-49da-ba75-f3c69d9d4b17", 0, NullString)

        Me.SimCore.EnterState("dd80746f-7dd5-49da-ba75-f3c69d9d4b17", "OBSERVE_TIMER::PDI_CON_LOSS_TIMER::TIMER_EXPIRED")

        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_EXPIRED

    End Sub

    ''' <summary>
    ''' No entry action. It only waits for flag 7 under the option and LC-state conditions.
    ''' </summary>
    Private Sub RtsEnter_WAITING()

        If Me.OperatedStates.Contains("fe4364e8-c6cf-46d5-996c-9d75d68c3272|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "fe4364e8-c6cf-46d5-996c-9d75d68c3272|")

        End If

        RtsNotify(Me, NotifyEnum.StateEntered, "fe4364e8-c6cf-46d5-996c-9d75d68c3272", 0, NullString)

        Me.SimCore.EnterState("fe4364e8-c6cf-46d5-996c-9d75d68c3272", "OBSERVE_TIMER::PDI_CON_LOSS_TIMER::WAITING")

        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING

    End Sub

    ''' <summary>
    ''' Every Exit method first checks that its state is current, so a call for an inactive state
    ''' does nothing. Exit never changes the current-state field; the following Enter, or the NotIn
    ''' reset in RtsExitSSOf_OBSERVE_TIMER, does that.
    ''' </summary>
    Private Sub RtsExit_FALLBACKMODE()

        If Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_FALLBACKMODE Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "5415a742-0f6d-4809-951b-94e482845382", 0, NullString)

            Me.RtsExitSSOf_FALLBACKMODE()

        End If

    End Sub

    ''' <summary>
    ''' Exiting OBSERVE_TIMER goes through RtsExitSSOf_OBSERVE_TIMER, which first exits both inner
    ''' regions.
    ''' </summary>
    Private Sub RtsExit_OBSERVE_TIMER()

        If Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_OBSERVE_TIMER Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "8f7eac4a-0aa0-4ca3-9348-fb00ce552732", 0, NullString)

            Me.RtsExitSSOf_OBSERVE_TIMER()

        End If

    End Sub

    Private Sub RtsExit_TECHNICAL_DISTURBANCE()

        If Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_TECHNICAL_DISTURBANCE Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "7052fa1a-b272-4068-b775-85e1797ee229", 0, NullString)

            Me.RtsExitSSOf_TECHNICAL_DISTURBANCE()

        End If

    End Sub

    Private Sub RtsExit_WAITING_FOR_FINISH_BOOTING()

        If Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_WAITING_FOR_FINISH_BOOTING Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "832754ab-48db-40ec-b881-7feb0ad7b473", 0, NullString)

            Me.RtsExitSSOf_WAITING_FOR_FINISH_BOOTING()

        End If

    End Sub

    Private Sub RtsExit_IDLE()

        If Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "60cd8525-f413-4f41-b5d4-59f2f6a15cc5", 0, NullString)

            Me.RtsExitSSOf_IDLE()

        End If

    End Sub

    ''' <summary>
    ''' Stops the closure timer after recording the exit, so that a state left early on flag 2
    ''' cannot expire later.
    ''' </summary>
    Private Sub RtsExit_CLOSURE_TIMER_IS_RUNNING()

        If Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "c40ef257-adfa-474a-9d82-11870af9e75e", 0, NullString)

            Me.RtsExitSSOf_CLOSURE_TIMER_IS_RUNNING()

            Call SMSupport.RtsBase.RtsStopTimer(Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1)

        End If

    End Sub

    Private Sub RtsExit_CLOSURE_TIMER_EXPIRED()

        If Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_EXPIRED Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "9b4408dc-31a5-439b-a8bc-e151cb463bd5", 0, NullString)

            Me.RtsExitSSOf_CLOSURE_TIMER_EXPIRED()

        End If

    End Sub

    Private Sub RtsExit_IDLE_1()

        If Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_IDLE_1 Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "caa0924e-4316-405b-bf40-febbdeff2e7d", 0, NullString)

            Me.RtsExitSSOf_IDLE_1()

        End If

    End Sub

    ''' <summary>
    ''' Stops the TIMER_RUNNING timer so that leaving on flag 5 cancels the pending expiry.
    ''' </summary>
    Private Sub RtsExit_TIMER_RUNNING()

        If Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "028d98e5-cfe2-4431-b58f-d6e72f92697b", 0, NullString)

            Me.RtsExitSSOf_TIMER_RUNNING()

            Call SMSupport.RtsBase.RtsStopTimer(Me.RtsAttTIMER_RUNNING_Timer1)

        End If

    End Sub

    Private Sub RtsExit_TIMER_EXPIRED()

        If Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_EXPIRED Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "dd80746f-7dd5-49da-ba75-f3c69d9d4b17", 0, NullString)

            Me.RtsExitSSOf_TIMER_EXPIRED()

        End If

    End Sub

    Private Sub RtsExit_WAITING()

        If Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING Then

            RtsNotify(Me, NotifyEnum.OperationEnded, "fe4364e8-c6cf-46d5-996c-9d75d68c3272", 0, NullString)

            Me.RtsExitSSOf_WAITING()

        End If

    End Sub

    ''' <summary>
    ''' Emits the notifications for the region's initial pseudo-state, then enters IDLE, which also
    ''' sets the default output values.
    ''' </summary>
    Private Sub RtsDefault_MONITOR_CLOSURE_TIMER()

        RtsNotify(Me, NotifyEnum.StateEntered, "e7c9c74b-ccc8-4aee-8068-6ed034c65079", 0, NullString)

        RtsNotify(Me, NotifyEnum.OperationEnded, "e7c9c74b-ccc8-4aee-8068-6ed034c65079", 0, NullString)

        RtsNotify(Me, NotifyEnum.OperationStarted, "0e7db537-aabb-4bd5-bf8f-f5165d902e4e", 0, NullString)

        Me.RtsEnter_IDLE()

    End Sub

    ''' <summary>
    ''' Order matters: the top-level field must be OBSERVE_TIMER before the regions are entered,
    ''' because the expiry handlers check it first.
    ''' </summary>
    Private Sub RtsDefault_OBSERVE_TIMER()

        Me.RtsEnter_OBSERVE_TIMER()

        Me.RtsDefault_MONITOR_CLOSURE_TIMER()

        Me.RtsDefault_PDI_CON_LOSS_TIMER()

    End Sub

    ''' <summary>
    ''' Same pattern for the second region, ending in IDLE_1.
    ''' </summary>
    Private Sub RtsDefault_PDI_CON_LOSS_TIMER()

        RtsNotify(Me, NotifyEnum.StateEntered, "8d3ee5b9-bb05-4c6b-a885-e0b491604086", 0, NullString)

        RtsNotify(Me, NotifyEnum.OperationEnded, "8d3ee5b9-bb05-4c6b-a885-e0b491604086", 0, NullString)

        RtsNotify(Me, NotifyEnum.OperationStarted, "cfc26d2b-4f21-484f-af42-cefc84d37cba", 0, NullString)

        Me.RtsEnter_IDLE_1()

    End Sub

    Private Shared Sub RtsInjectEvent(ByRef RetValue As Integer, ByRef TheEvent As String, ByRef Params As SimStringArray, ByRef pInstance As F_Control_LC_Timer)

    End Sub

    ''' <summary>
    ''' Compares Name against each known attribute and writes the text form into Value. An unknown
    ''' name leaves Value untouched and returns 0. The "$" names return identifiers instead of field
    ''' values and do not change TmpRetVal.
    ''' </summary>
    Private Shared Sub RtsGetAttributeValue(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByVal buflen As Integer, ByRef pInstance As F_Control_LC_Timer)

        Dim TmpRetVal As Integer = 0

        If Name = "RtsCurrent_F_Control_LC_Timer" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_F_Control_LC_Timer, "RtsF_Control_LC_Timer_States")

        End If

        If Name = "RtsCurrent_MONITOR_CLOSURE_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_MONITOR_CLOSURE_TIMER, "RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States")

        End If

        If Name = "RtsCurrent_PDI_CON_LOSS_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_PDI_CON_LOSS_TIMER, "RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States")

        End If

        If Name = "RtsBusy" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsBusy, "SMSupport.RtsSemaphore")

        End If

        If Name = "RtsCurrent_F_Control_LC_Timer" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_F_Control_LC_Timer, "RtsF_Control_LC_Timer_States")

        End If

        If Name = "RtsCurrent_MONITOR_CLOSURE_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_MONITOR_CLOSURE_TIMER, "RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States")

        End If

        If Name = "RtsCurrent_PDI_CON_LOSS_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_PDI_CON_LOSS_TIMER, "RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States")

        End If

        If Name = "RtsBusy" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsBusy, "SMSupport.RtsSemaphore")

        End If

        If Name = "$ClassID" Then
            Value = "5d29ff3d-2377-4e29-9604-92ae41fc36f4"
        End If

        If Name = "$Model" Then

            Value = "72b7a6a5-4c11-4047-95fc-1c6bb5e49aba"

        End If

        ' Builds a count followed by pipe-separated names. The four attribute names each appear
        ' twice, giving "8|RtsCurrent_F_Control_LC_Timer|RtsCurrent_MONITOR_CLOSURE_TIMER|..."
        ' with eight entries after the count.
        If Name = "$AttributeNames" Then

            Value = "8"

            Value = (Value & "|RtsCurrent_F_Control_LC_Timer")

            Value = (Value & "|RtsCurrent_MONITOR_CLOSURE_TIMER")

            Value = (Value & "|RtsCurrent_PDI_CON_LOSS_TIMER")

            Value = (Value & "|RtsBusy")

            Value = (Value & "|RtsCurrent_F_Control_LC_Timer")

            Value = (Value & "|RtsCurrent_MONITOR_CLOSURE_TIMER")

            Value = (Value & "|RtsCurrent_PDI_CON_LOSS_TIMER")

            Value = (Value & "|RtsBusy")

        End If

        RetValue = TmpRetVal

    End Sub

    ''' <summary>
    ''' Parses Value straight into the named field. No Enter or Exit method runs, so setting a state
    ''' this way does not start or stop timers and does not change any output. Unknown names return
    ''' 0.
    ''' </summary>
    Private Shared Sub RtsSetAttributeValue(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByRef pInstance As F_Control_LC_Timer)

        Dim TmpRetVal As Integer = 0

        If Name = "RtsCurrent_F_Control_LC_Timer" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_F_Control_LC_Timer, Value, "RtsF_Control_LC_Timer_States", GetType(F_Control_LC_Timer.RtsF_Control_LC_Timer_States))

        End If

        If Name = "RtsCurrent_MONITOR_CLOSURE_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_MONITOR_CLOSURE_TIMER, Value, "RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States", GetType(F_Control_LC_Timer.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States))

        End If

        If Name = "RtsCurrent_PDI_CON_LOSS_TIMER" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_PDI_CON_LOSS_TIMER, Value, "RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States", GetType(F_Control_LC_Timer.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States))

        End If

        If Name = "RtsBusy" Then

            TmpRetVal = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsBusy, Value, "SMSupport.RtsSemaphore", GetType(SMSupport.RtsSemaphore))

        End If

        RetValue = TmpRetVal

    End Sub

    ''' <summary>
    ''' Runs the expiry transition under RtsBusy, then settles the machine. TheCompletion is forced
    ''' to True after dispatch, so RtsRunToCompletion runs at least once whether or not the expiry
    ''' matched a state.
    ''' </summary>
    Private Sub RtsCLOSURE_TIMER_IS_RUNNING_Timer1()

        ' Stops the timer before taking the lock, so one elapse runs this handler only once even
        ' though SMStep has already called TStop.
        Call SMSupport.RtsBase.RtsStopTimer(Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1)

        Dim TheCompletion As Boolean = False

        Call SMSupport.RtsBase.RtsLock(Me.RtsBusy)

        Call Me.RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_F_Control_LC_Timer(TheCompletion)

        TheCompletion = True

        Do While TheCompletion

            Call Me.RtsRunToCompletion(TheCompletion, False)

        Loop

        Call SMSupport.RtsBase.RtsUnlock(Me.RtsBusy)

    End Sub

    ''' <summary>
    ''' Same sequence as the closure-timer handler, but dispatches the TIMER_RUNNING expiry into the
    ''' PDI_CON_LOSS_TIMER region.
    ''' </summary>
    Private Sub RtsTIMER_RUNNING_Timer1()

        Call SMSupport.RtsBase.RtsStopTimer(Me.RtsAttTIMER_RUNNING_Timer1)

        Dim TheCompletion As Boolean = False

        Call SMSupport.RtsBase.RtsLock(Me.RtsBusy)

        Call Me.RtsTIMER_RUNNING_Timer1_In_F_Control_LC_Timer(TheCompletion)

        TheCompletion = True

        Do While TheCompletion

            Call Me.RtsRunToCompletion(TheCompletion, False)

        Loop

        Call SMSupport.RtsBase.RtsUnlock(Me.RtsBusy)

    End Sub

    ''' <summary>
    ''' The expiry is ignored unless the top level is OBSERVE_TIMER; in that case RetValue ends
    ''' False.
    ''' </summary>
    Private Sub RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_F_Control_LC_Timer(ByRef RetValue As Boolean)

        If (Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_OBSERVE_TIMER) Then

            Me.RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_OBSERVE_TIMER(RetValue)

            If RetValue Then

                RetValue = True

                Exit Sub

            End If

        End If

        RetValue = False

    End Sub

    ''' <summary>
    ''' Only the MONITOR_CLOSURE_TIMER region reacts to this timer. Its result is ORed into
    ''' RetValue, so a handled expiry returns True.
    ''' </summary>
    Private Sub RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_OBSERVE_TIMER(ByRef RetValue As Boolean)

        Dim RetValue__ As Boolean = False

        Call Me.RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_MONITOR_CLOSURE_TIMER(RetValue__)

        RetValue = (RetValue Or RetValue__)

        If RetValue Then

            Exit Sub

        End If

        RetValue = False

    End Sub

    ''' <summary>
    ''' The transition runs in this order: exit (which stops the timer), cOp2 writes the failure
    ''' status, then the entry to CLOSURE_TIMER_EXPIRED writes the overrun monitoring status. If the
    ''' region has already left the running state, the expiry has no effect.
    ''' </summary>
    Private Sub RtsCLOSURE_TIMER_IS_RUNNING_Timer1_In_MONITOR_CLOSURE_TIMER(ByRef RetValue As Boolean)

        If (Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING) Then

            Call Me.RtsExit_CLOSURE_TIMER_IS_RUNNING()

            RtsNotify(Me, NotifyEnum.OperationStarted, "68c0138f-6961-4bdf-8c3a-ccf444ae7ca8", 0, NullString)

            Call Me.cOp2_React_On_Closure_Timer_Overrun()

            Call Me.RtsEnter_CLOSURE_TIMER_EXPIRED()

            RetValue = True

            Exit Sub

        Else

            RetValue = False

        End If

    End Sub

    ''' <summary>
    ''' The TIMER_RUNNING expiry is ignored outside OBSERVE_TIMER.
    ''' </summary>
    Private Sub RtsTIMER_RUNNING_Timer1_In_F_Control_LC_Timer(ByRef RetValue As Boolean)

        If (Me.RtsCurrent_F_Control_LC_Timer = RtsF_Control_LC_Timer_States.RtsF_Control_LC_Timer_States_OBSERVE_TIMER) Then

            Me.RtsTIMER_RUNNING_Timer1_In_OBSERVE_TIMER(RetValue)

            If RetValue Then

                RetValue = True

                Exit Sub

            End If

        End If

        RetValue = False

    End Sub

    ''' <summary>
    ''' Only the PDI_CON_LOSS_TIMER region reacts to this timer.
    ''' </summary>
    Private Sub RtsTIMER_RUNNING_Timer1_In_OBSERVE_TIMER(ByRef RetValue As Boolean)

        Dim RetValue__ As Boolean = False

        Call Me.RtsTIMER_RUNNING_Timer1_In_PDI_CON_LOSS_TIMER(RetValue__)

        RetValue = (RetValue Or RetValue__)

        If RetValue Then

            Exit Sub

        End If

        RetValue = False

    End Sub

    ''' <summary>
    ''' Acts only while TIMER_RUNNING is current. Otherwise a late expiry changes nothing and
    ''' reports False.
    ''' </summary>
    Private Sub RtsTIMER_RUNNING_Timer1_In_PDI_CON_LOSS_TIMER(ByRef RetValue As Boolean)

        If (Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING) Then

            Call Me.RtsExit_TIMER_RUNNING()

            RtsNotify(Me, NotifyEnum.OperationStarted, "645a37c4-efca-48a4-9b5e-44d3bede9aca", 0, NullString)

            ' Written after the exit and before the entry, as the transition's own action.
            Me.d53out_Timer_Expired.SetValue("Timer Expired")

            Call Me.RtsEnter_TIMER_EXPIRED()

            RetValue = True

            Exit Sub

        Else

            RetValue = False

        End If

    End Sub

    ''' <summary>
    ''' Every ExitSSOf method records the exited state in OperatedStates, so SenseTrigger will not
    ''' fire from it again in the same change pass.
    ''' </summary>
    Private Sub RtsExitSSOf_FALLBACKMODE()

        If Me.OperatedStates.Contains("5415a742-0f6d-4809-951b-94e482845382|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "5415a742-0f6d-4809-951b-94e482845382|")

        End If

    End Sub

    ''' <summary>
    ''' Exits whichever sub-state each region is in (which stops any running timer), then sets both
    ''' regions to NotIn. After this, neither region's transitions or expiry handlers can match.
    ''' </summary>
    Private Sub RtsExitSSOf_OBSERVE_TIMER()

        If Me.OperatedStates.Contains("8f7eac4a-0aa0-4ca3-9348-fb00ce552732|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "8f7eac4a-0aa0-4ca3-9348-fb00ce552732|")

        End If


        Select Case Me.RtsCurrent_MONITOR_CLOSURE_TIMER

            Case RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE

                Call Me.RtsExit_IDLE()

            Case RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING

                Call Me.RtsExit_CLOSURE_TIMER_IS_RUNNING()

            Case RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_EXPIRED

                Call Me.RtsExit_CLOSURE_TIMER_EXPIRED()

        End Select

        Me.RtsCurrent_MONITOR_CLOSURE_TIMER = RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States.RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_NotIn_MONITOR_CLOSURE_TIMER


        Select Case Me.RtsCurrent_PDI_CON_LOSS_TIMER

            Case RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_IDLE_1

                Call Me.RtsExit_IDLE_1()

            Case RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_RUNNING

                Call Me.RtsExit_TIMER_RUNNING()

            Case RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_TIMER_EXPIRED

                Call Me.RtsExit_TIMER_EXPIRED()

            Case RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING

                Call Me.RtsExit_WAITING()

        End Select

        Me.RtsCurrent_PDI_CON_LOSS_TIMER = RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States.RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_NotIn_PDI_CON_LOSS_TIMER

    End Sub

    Private Sub RtsExitSSOf_TECHNICAL_DISTURBANCE()

        If Me.OperatedStates.Contains("7052fa1a-b272-4068-b775-85e1797ee229|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "7052fa1a-b272-4068-b775-85e1797ee229|")

        End If

    End Sub

    Private Sub RtsExitSSOf_WAITING_FOR_FINISH_BOOTING()

        If Me.OperatedStates.Contains("832754ab-48db-40ec-b881-7feb0ad7b473|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "832754ab-48db-40ec-b881-7feb0ad7b473|")

        End If

    End Sub

    Private Sub RtsExitSSOf_IDLE()

        If Me.OperatedStates.Contains("60cd8525-f413-4f41-b5d4-59f2f6a15cc5|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "60cd8525-f413-4f41-b5d4-59f2f6a15cc5|")

        End If

    End Sub

    Private Sub RtsExitSSOf_CLOSURE_TIMER_IS_RUNNING()

        If Me.OperatedStates.Contains("c40ef257-adfa-474a-9d82-11870af9e75e|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "c40ef257-adfa-474a-9d82-11870af9e75e|")

        End If

    End Sub

    Private Sub RtsExitSSOf_CLOSURE_TIMER_EXPIRED()

        If Me.OperatedStates.Contains("9b4408dc-31a5-439b-a8bc-e151cb463bd5|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "9b4408dc-31a5-439b-a8bc-e151cb463bd5|")

        End If

    End Sub

    Private Sub RtsExitSSOf_IDLE_1()

        If Me.OperatedStates.Contains("caa0924e-4316-405b-bf40-febbdeff2e7d|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "caa0924e-4316-405b-bf40-febbdeff2e7d|")

        End If

    End Sub

    Private Sub RtsExitSSOf_TIMER_RUNNING()

        If Me.OperatedStates.Contains("028d98e5-cfe2-4431-b58f-d6e72f92697b|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "028d98e5-cfe2-4431-b58f-d6e72f92697b|")

        End If

    End Sub

    Private Sub RtsExitSSOf_TIMER_EXPIRED()

        If Me.OperatedStates.Contains("dd80746f-7dd5-49da-ba75-f3c69d9d4b17|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "dd80746f-7dd5-49da-ba75-f3c69d9d4b17|")

        End If

    End Sub

    Private Sub RtsExitSSOf_WAITING()

        If Me.OperatedStates.Contains("fe4364e8-c6cf-46d5-996c-9d75d68c3272|") = False Then

            Me.OperatedStates = (Me.OperatedStates & "fe4364e8-c6cf-46d5-996c-9d75d68c3272|")

        End If

    End Sub

    ''' <summary>
    ''' Advances both timers to the new time and runs the expiry handler of any timer that has
    ''' elapsed. It then reports in TTL the smaller of 10000 and each timer's TimeToLive. Example:
    ''' if the closure timer reports 300 and the other timer reports 12000, TTL becomes 300.
    ''' </summary>
    Public Sub SMStep(ByVal NewCurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)

        Dim TTL__ As SMSupport.Duration = 10000

        Me.CurrentTime = NewCurrentTime

        Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1.TStep(Me.CurrentTime)

        Me.RtsAttTIMER_RUNNING_Timer1.TStep(Me.CurrentTime)

        ' TStop runs before the callback, so the elapsed state is cleared before the handler's
        ' transition and run-to-completion loop.
        If Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1.HasElapsed() Then

            Call Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1.TStop()

            Call F_Control_LC_Timer.RtsCLOSURE_TIMER_IS_RUNNING_Timer1_CallBack(Me)

        End If

        If Me.RtsAttTIMER_RUNNING_Timer1.HasElapsed() Then

            Call Me.RtsAttTIMER_RUNNING_Timer1.TStop()

            Call F_Control_LC_Timer.RtsTIMER_RUNNING_Timer1_CallBack(Me)

        End If

        ' MinOf keeps the earliest pending deadline, so the caller can schedule the next step no
        ' later than the next expiry.
        TTL__ = SMSupport.Duration.MinOf(TTL__, Me.RtsAttCLOSURE_TIMER_IS_RUNNING_Timer1.TimeToLive())

        TTL__ = SMSupport.Duration.MinOf(TTL__, Me.RtsAttTIMER_RUNNING_Timer1.TimeToLive())

        TTL = TTL__

    End Sub

    ''' <summary>
    ''' Order per tick: one-time default entry, queued messages, timers, then change events. Timer
    ''' expiries are therefore handled before input edges in the same tick.
    ''' </summary>
    Public Sub SMQueueStep(ByVal CurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)

        ' Loops until RtsRunToCompletion reports False. With change events off, this is exactly
        ' one default entry followed by one call that returns False.
        If Not SMStarted Then

            Dim Completion As Boolean = True

            Do While Completion

                RtsRunToCompletion(Completion)

            Loop

            SMStarted = True

        End If

        ' DispatchAllExisting empties the queue into DispatchOne, which here only records each
        ' message's sender.
        Me.GetQueue().DispatchAllExisting(Me)

        Me.SMStep(CurrentTime, TTL)

        ' Input edges are evaluated after the timers have been stepped, so a transition taken here
        ' that starts a timer uses this tick's CurrentTime.
        Me.RunChangeEvents()

    End Sub

    ''' <summary>
    ''' Computes rising edges of the seven trigger conditions and runs seven change passes. It then
    ''' handles any further data on the input ports one flag at a time. All change flags end False.
    ''' </summary>
    Public Sub RunChangeEvents()

        'Local variables are created to avoid unwanted OOpsfwk optimizations that skip
        'change events

        Dim ExitLoop As Boolean = False

        ' Each TmpExprstN is the condition's current value and is compared with ChgFlgLastN. Flags
        ' 4 and 6 share the "OPERATIONAL" test but act from different states.
        Dim TmpExprst6 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

        Me.ChgFlg6 = Me.EvalTrigger(TmpExprst6, Me.ChgFlgLast6)

        Dim TmpExprst7 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "INITIALISING")

        Me.ChgFlg7 = Me.EvalTrigger(TmpExprst7, Me.ChgFlgLast7)

        Dim TmpExprst2 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

        Me.ChgFlg2 = Me.EvalTrigger(TmpExprst2, Me.ChgFlgLast2)

        Dim TmpExprst1 As Boolean = (Me.d1in_Receive_LC_State.GetLatchedValue() = "Activated")

        Me.ChgFlg1 = Me.EvalTrigger(TmpExprst1, Me.ChgFlgLast1)

        Dim TmpExprst4 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

        Me.ChgFlg4 = Me.EvalTrigger(TmpExprst4, Me.ChgFlgLast4)

        Dim TmpExprst5 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "BOOTING" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "NO_OPERATING_VOLTAGE")

        Me.ChgFlg5 = Me.EvalTrigger(TmpExprst5, Me.ChgFlgLast5)

        Dim TmpExprst3 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

        Me.ChgFlg3 = Me.EvalTrigger(TmpExprst3, Me.ChgFlgLast3)

        ' Cleared so this pass starts with no state marked as already operated.
        Me.OperatedStates = ""

        ' Each call takes at most one transition, so seven calls allow up to seven transitions in
        ' this pass. OperatedStates stops a state that was just entered from leaving again.
        ' Example: IDLE moves to CLOSURE_TIMER_IS_RUNNING on flag 1; if flag 2 is also set, later
        ' calls still leave it running because its id is already recorded.
        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        Me.RtsRunToCompletion(ExitLoop, True)

        ' Stored only after the passes, so the next call's EvalTrigger compares against the values
        ' used in this call.
        Me.ChgFlgLast6 = TmpExprst6

        Me.ChgFlgLast7 = TmpExprst7

        Me.ChgFlgLast2 = TmpExprst2

        Me.ChgFlgLast1 = TmpExprst1

        Me.ChgFlgLast4 = TmpExprst4

        Me.ChgFlgLast5 = TmpExprst5

        Me.ChgFlgLast3 = TmpExprst3

        ' Runs while any input port reports more data after decrementing. The loop replays later
        ' input samples after the first evaluation.
        Do While Me.DecrementInPorts()

            ' The conditions are read once with the ports masked (cSrc) and once unmasked (Cur). A
            ' flag fires below only where the unmasked value is True and the masked value is
            ' False.
            Me.MaskInPorts(True)

            Dim cSrcExprst6 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

            Dim cSrcExprst7 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "INITIALISING")

            Dim cSrcExprst2 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

            Dim cSrcExprst1 As Boolean = (Me.d1in_Receive_LC_State.GetLatchedValue() = "Activated")

            Dim cSrcExprst4 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

            Dim cSrcExprst5 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "BOOTING" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "NO_OPERATING_VOLTAGE")

            Dim cSrcExprst3 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

            Me.MaskInPorts(False)

            Dim CurExprst6 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

            Dim CurExprst7 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "INITIALISING")

            Dim CurExprst2 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

            Dim CurExprst1 As Boolean = (Me.d1in_Receive_LC_State.GetLatchedValue() = "Activated")

            Dim CurExprst4 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL")

            Dim CurExprst5 As Boolean = (Me.d51in_EST_EfeS_State.GetLatchedValue() = "OPERATIONAL" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "BOOTING" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "NO_OPERATING_VOLTAGE")

            Dim CurExprst3 As Boolean = (Me.d3in_LCPF_Protection_State.GetLatchedValue() = "Idle" Or Me.d51in_EST_EfeS_State.GetLatchedValue() = "FALLBACK_MODE")

            ' Snapshots the flags because each branch below overwrites all of them. Later checks
            ' in the same iteration must test the values from the start of the iteration.
            Dim tmpChgFlg6 As Boolean = Me.ChgFlg6

            Dim tmpChgFlg7 As Boolean = Me.ChgFlg7

            Dim tmpChgFlg2 As Boolean = Me.ChgFlg2

            Dim tmpChgFlg1 As Boolean = Me.ChgFlg1

            Dim tmpChgFlg4 As Boolean = Me.ChgFlg4

            Dim tmpChgFlg5 As Boolean = Me.ChgFlg5

            Dim tmpChgFlg3 As Boolean = Me.ChgFlg3

            ' Fires a pass with only flag 6 set, so that this pass can take only that transition.
            ' OperatedStates is cleared so the pass starts fresh.
            If (tmpChgFlg6 And CurExprst6 And Not cSrcExprst6) Then

                Me.ChgFlg6 = True

                Me.ChgFlg7 = False

                Me.ChgFlg2 = False

                Me.ChgFlg1 = False

                Me.ChgFlg4 = False

                Me.ChgFlg5 = False

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Same isolated pass for flag 7, the WAITING to TIMER_RUNNING trigger.
            If (tmpChgFlg7 And CurExprst7 And Not cSrcExprst7) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = True

                Me.ChgFlg2 = False

                Me.ChgFlg1 = False

                Me.ChgFlg4 = False

                Me.ChgFlg5 = False

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Isolated pass for flag 2.
            If (tmpChgFlg2 And CurExprst2 And Not cSrcExprst2) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = False

                Me.ChgFlg2 = True

                Me.ChgFlg1 = False

                Me.ChgFlg4 = False

                Me.ChgFlg5 = False

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Isolated pass for flag 1.
            If (tmpChgFlg1 And CurExprst1 And Not cSrcExprst1) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = False

                Me.ChgFlg2 = False

                Me.ChgFlg1 = True

                Me.ChgFlg4 = False

                Me.ChgFlg5 = False

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Isolated pass for flag 4.
            If (tmpChgFlg4 And CurExprst4 And Not cSrcExprst4) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = False

                Me.ChgFlg2 = False

                Me.ChgFlg1 = False

                Me.ChgFlg4 = True

                Me.ChgFlg5 = False

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Isolated pass for flag 5.
            If (tmpChgFlg5 And CurExprst5 And Not cSrcExprst5) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = False

                Me.ChgFlg2 = False

                Me.ChgFlg1 = False

                Me.ChgFlg4 = False

                Me.ChgFlg5 = True

                Me.ChgFlg3 = False

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

            ' Isolated pass for flag 3.
            If (tmpChgFlg3 And CurExprst3 And Not cSrcExprst3) Then

                Me.ChgFlg6 = False

                Me.ChgFlg7 = False

                Me.ChgFlg2 = False

                Me.ChgFlg1 = False

                Me.ChgFlg4 = False

                Me.ChgFlg5 = False

                Me.ChgFlg3 = True

                Me.OperatedStates = ""

                Me.RtsRunToCompletion(ExitLoop, True)

            End If

        Loop

        ' Leaves every flag False between calls; the next call sets them again from EvalTrigger.
        Me.ChgFlg6 = False

        Me.ChgFlg7 = False

        Me.ChgFlg2 = False

        Me.ChgFlg1 = False

        Me.ChgFlg4 = False

        Me.ChgFlg5 = False

        Me.ChgFlg3 = False

    End Sub

    ''' <summary>
    ''' ExprValue is the change flag. Example: with change events active, flag True and ThisState
    ''' not in OperatedStates, it returns True. If change events are off, or the state was already
    ''' operated in this pass, it returns False whatever the flag.
    ''' </summary>
    Private Function SenseTrigger(ByVal ExprValue As Boolean, ByVal ChangeEventActive As Boolean, ByVal ThisState As String) As Boolean

        Dim GeneratesEvent As Boolean = False

        If ChangeEventActive Then

            If Not OperatedStates.Contains(ThisState & "|") Then

                If ExprValue Then

                    GeneratesEvent = True

                End If

            End If

        End If

        Return GeneratesEvent

    End Function

    ''' <summary>
    ''' Detects a rising edge only. Now True and last False gives True; True/True, False/True and
    ''' False/False all give False.
    ''' </summary>
    Public Function EvalTrigger(ByVal ExprValue As Boolean, ByVal LastExprValue As Boolean) As Boolean

        Dim GeneratesEvent As Boolean = False

        If (ExprValue And Not LastExprValue) Then

            GeneratesEvent = True

        End If

        Return GeneratesEvent

    End Function

    ''' <summary>
    ''' VB's Or does not short-circuit, so every port's Decrement runs on each call even after one
    ''' has reported more data.
    ''' </summary>
    Public Function DecrementInPorts() As Boolean

        Dim ThereIsMoreData As Boolean = False

        ThereIsMoreData = (ThereIsMoreData Or Me.d1in_Receive_LC_State.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.d3in_LCPF_Protection_State.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.d51in_EST_EfeS_State.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.D54in_Con_tmax_Closure_Timer.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.D56in_Con_t_PDI_Con_Loss_Deactivation_Timer.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.D63in_Con_Use_Closure_Timer.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer.Decrement())
        ThereIsMoreData = (ThereIsMoreData Or Me.D68in_Failure_Status_After_Closure_Timer_Overrun.Decrement())

        Return ThereIsMoreData

    End Function

    ''' <summary>
    ''' Applies the same mask setting to all eight input ports, so cSrc and Cur in RunChangeEvents
    ''' are each read under one consistent setting.
    ''' </summary>
    Public Sub MaskInPorts(ByVal What As Boolean)

        d1in_Receive_LC_State.Mask(What)
        d3in_LCPF_Protection_State.Mask(What)
        d51in_EST_EfeS_State.Mask(What)
        D54in_Con_tmax_Closure_Timer.Mask(What)
        D56in_Con_t_PDI_Con_Loss_Deactivation_Timer.Mask(What)
        D63in_Con_Use_Closure_Timer.Mask(What)
        D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer.Mask(What)
        D68in_Failure_Status_After_Closure_Timer_Overrun.Mask(What)

    End Sub
    ''' <summary>
    ''' Overridable, so a subclass can supply a different queue to SMQueueStep.
    ''' </summary>
    Public Overridable Function [GetQueue]() As [SMSupport].SMQueue
        Return Me.TheQueue
    End Function
    ''' <summary>
    ''' DispatchOne only stores the message sender on the target instance. Queued messages never
    ''' cause a transition here.
    ''' </summary>
    Protected Class F_Control_LC_TimerSMQueue
        Inherits [SMSupport].[SMQueue]

        Public Sub New()
        End Sub
        Public Overrides Sub DispatchOne(ByVal Target As [SMSupport].[SMQueued], ByVal Msg As [SMSupport].[SMMessage])
            Dim TargetInstance As F_Control_LC_Timer = CType(Target, F_Control_LC_Timer)
            TargetInstance.Sender = Msg.GetSender()
        End Sub
    End Class

    ''' <summary>
    ''' Adds nothing to TypeConverterBase; the attribute methods call the base class's shared
    ''' converters directly.
    ''' </summary>
    Public Class TypeConverter
        Inherits [SMSupport].[TypeConverterBase]

        Public Sub New()
        End Sub
    End Class

End Class

End Namespace

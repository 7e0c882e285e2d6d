Option Strict Off
Option Explicit On

Imports SySimFWK
Imports SimSupport.SimPrimitives

Namespace Simulation_Package

Partial Public Class F_SCI_LC_Report
    Inherits SMSupport.SMQueued

#Region "State/Event Declarations"
    ''' <summary>
    ''' Takes at most one transition per call and sets RetValue True when it did. With
    ''' ChangeEventsActive False, every region reaction and both top-level changes are off. Only the
    ''' first move from NotIn to WAITING remains possible, so a caller looping until False stops
    ''' after at most two calls.
    ''' </summary>
    Private Sub RtsRunToCompletion(ByRef RetValue As Boolean, _
            Optional ChangeEventsActive As Boolean = False)
        Dim ThisState As String
        ThisState = Nothing

        ' Region reactions are tested only while SENDING_LEVEL_CROSSING_REPORTS is active and at
        ' least one region has been entered. They come before the top-level leave, so an input
        ' change that arrives in the same step the link drops is still reported before the move to
        ' WAITING.
        If ((RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS) _
                    And ((RtsCurrent_REPORT_FUNCTIONAL_STATUS <> RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_NotIn_REPORT_FUNCTIONAL_STATUS) _
                    Or (RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS <> RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_NotIn_REPORT_OBSTACLE_DETECTION_STATUS) _
                    Or (RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE <> RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE) _
                    Or (RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE <> RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE) _
                    Or (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS <> RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_NotIn_REPORT_DETECTION_ELEMENT_STATUS) _
                    Or (RtsCurrent_REPORT_LOCAL_HANDOVER <> RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_NotIn_REPORT_LOCAL_HANDOVER) _
                    Or (RtsCurrent_REPORT_MONITORING_PARAMETER <> RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_NotIn_REPORT_MONITORING_PARAMETER) _
                    Or (RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR <> RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_NotIn_REPORT_REQUEST_BY_LOCAL_OPERATOR))) Then
            ' Every region reaction below is a self-reaction. It sends one message and clears its
            ' own flag so the next pass moves on. It neither enters nor leaves a state, so its
            ' state id stays out of OperatedStates and further reactions of the same region can
            ' still fire in later passes. Flags 27 (activate request) and 26 (deactivate request)
            ' carry no guard.
            If (RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE) Then
                ThisState = "dc07638d-bbe4-4951-ada6-25428c662252"
                If (SenseTrigger(ChgFlg27, ChangeEventsActive, ThisState)) Then
                    ' The reaction notice goes out before the send, so the SimSupport notifier
                    ' sees the reaction begin before its message reaches P2out. Every reaction in
                    ' this method keeps the same order: notify, send, clear the flag, set
                    ' RetValue. No reaction here changes a state variable.
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "297ead77-d2fd-4d34-8e79-20d29e1613c5", 0, NullString)
                    ' A new Msg_Local_Request is built for each report and carries only the
                    ' request value. P2out is the single output used by every reaction in this
                    ' method.
                    P2out.SendEvent(New Msg_Local_Request(LocalRequestState.LocalRequestToActivateTheLevelCrossing))
                    ' Reaction 27 is the first reaction tested. If this flag stayed set, reaction
                    ' 27 would win every remaining pass of RunChangeEvents and send the same
                    ' request once per pass, up to 28 times in one call. Clearing it here is what
                    ' lets the next pass reach the reactions below it.
                    ChgFlg27 = False
                    ' RetValue True means a transition was taken. RunChangeEvents runs its fixed
                    ' count of passes whatever this value is. The loops that do test it call with
                    ' ChangeEventsActive False, and with that setting no region reaction can reach
                    ' this point.
                    RetValue = True
                    ' Leaving here keeps to one reaction per pass. Lower reactions are tried in
                    ' the next pass, by which time this flag is already False.
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE) Then
                ThisState = "dc07638d-bbe4-4951-ada6-25428c662252"
                ' Flag 26 compares d82in with the deactivate text and flag 27 compares it with the
                ' activate text. A change to either text therefore raises only its own flag.
                If (SenseTrigger(ChgFlg26, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "b048e74e-fd7b-46c6-ab1c-a9a7ca529192", 0, NullString)
                    ' This is the same message type that reaction 27 sends. Only the
                    ' LocalRequestState value differs, so a receiver can tell activate from
                    ' deactivate by that field alone.
                    P2out.SendEvent(New Msg_Local_Request(LocalRequestState.LocalRequestToDeactivateTheLevelCrossing))
                    ' The clear is needed for the same reason as for flag 27. No state id is
                    ' recorded by a self-reaction, so nothing else would stop it in later passes.
                    ChgFlg26 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Eight reactions share this region state and its id, flags 25 down to 18, tested in
            ' that order. Each pass takes the first of them whose flag and input guard both pass.
            ' When two are enabled at once, the higher-numbered flag is reported one pass earlier.
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' Flags 25 and 22 both rise when d9in becomes "Monitoring Parameter Set 1". The
                ' d6in guard picks which of the pair sends. Example: d6in reads "Closure timer
                ' overrun occurred", so only flag 22 sends (overrun, set 1). If d6in holds neither
                ' text, neither flag sends. The guard reads the live latched value, not a flag.
                If (((d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")) And (SenseTrigger(ChgFlg25, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "1b81d118-b1d6-4dbc-b5b9-ce622e48f5ad", 0, NullString)
                    ' This sends no overrun with set 1. Example: in one call d9in turns to
                    ' "Monitoring Parameter Set 1" and d6in turns to "No Closure timer overrun",
                    ' so flags 25, 22, 21 and 20 all rise. Flag 25 sends here and flag 22 fails
                    ' its guard. Flag 21 passes its d9in guard and sends the same pair in a later
                    ' pass, while flag 20 fails its guard, so this pair goes out twice.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet1))
                    ' Only flag 25 is cleared. Its partner, flag 22, stays set for the remaining
                    ' passes, but while d6in holds the no-overrun text its guard keeps failing and
                    ' it sends nothing.
                    ChgFlg25 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' Flags 24 and 23 both rise when d9in becomes "Monitoring Parameter Set 2". Flag
                ' 24 sends when d6in reads an overrun, flag 23 when it reads no overrun.
                If (((d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")) And (SenseTrigger(ChgFlg24, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "9318ae20-d4b2-42da-9539-da06686cbe81", 0, NullString)
                    ' This sends overrun with set 2. Flags 24 and 23 rise together when d9in
                    ' becomes set 2. With d6in reading "Closure timer overrun occurred", this
                    ' reaction sends, and flag 23 stays set but is held back by its own guard.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet2))
                    ChgFlg24 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' Flag 23 is the no-overrun half of the set-2 pair. VB And evaluates both
                ' operands, so SenseTrigger is called even when the d6in guard is False.
                ' SenseTrigger only reads state, so the outcome matches a short-circuit test.
                If (((d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")) And (SenseTrigger(ChgFlg23, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "173e496f-ad8e-4b9a-a2ea-4b9b5dcf4a60", 0, NullString)
                    ' This pair, no overrun with set 2, is also what flag 20 sends. Flag 23 covers
                    ' the case where d9in was the input that changed.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet2))
                    ChgFlg23 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                If (((d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")) And (SenseTrigger(ChgFlg22, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "50fb9a15-240a-42dc-9d10-83bb7c9d1556", 0, NullString)
                    ' Overrun with set 1 is the same pair flag 18 sends when d6in turns to an
                    ' overrun while d9in already reads set 1. Which of the two flags sends depends
                    ' only on which input changed in this call.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet1))
                    ChgFlg22 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' Flags 21 and 20 both rise when d6in becomes "No Closure timer overrun". Flag 21
                ' sends only if d9in is exactly "Monitoring Parameter Set 1", flag 20 only if it
                ' is exactly "Monitoring Parameter Set 2". Example: d9in reads set 2, so one
                ' message goes out (no overrun, set 2). Any other d9in text gives no message,
                ' unlike cOp3_Status_Report, which treats any non-set-1 text as set 2.
                If (((d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")) And (SenseTrigger(ChgFlg21, ChangeEventsActive, ThisState))) Then
                    ' Flag 21 sends the same pair as flag 25, no overrun with set 1. Flag 21
                    ' applies when d6in was the input that changed, flag 25 when d9in was.
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "d3fcce88-1dc3-4911-92c4-4e0d48e74b9d", 0, NullString)
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet1))
                    ChgFlg21 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' The d9in guard is read live during this pass, not taken from an edge flag. A
                ' d9in value that has held for many calls still selects the set here.
                If (((d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")) And (SenseTrigger(ChgFlg20, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "475b1dd9-21b1-4ef5-b6f8-793605679cb4", 0, NullString)
                    ' Flag 23 sends this same pair, no overrun with set 2, when d9in rather than
                    ' d6in is the input that changed.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet2))
                    ChgFlg20 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                ' Flags 19 and 18 both rise when d6in becomes "Closure timer overrun occurred".
                ' Flag 19 sends for set 2 and flag 18 for set 1, again on exact d9in text.
                If (((d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")) And (SenseTrigger(ChgFlg19, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "8714a389-b777-4396-9ccf-1d824d599b84", 0, NullString)
                    ' This pair, overrun with set 2, is what flag 24 sends when d9in is the input
                    ' that changed. Here d6in changed and d9in had already read set 2.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet2))
                    ChgFlg19 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
                ThisState = "b5c5ad6d-a32d-427c-be37-18fba84ecdb1"
                If (((d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")) And (SenseTrigger(ChgFlg18, ChangeEventsActive, ThisState))) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "b207d4a5-0914-4084-86f4-6d44c45c5090", 0, NullString)
                    ' Flag 18 is the last monitoring reaction tested. When d6in turns to an
                    ' overrun while d9in reads set 1, it sends overrun with set 1, and its partner
                    ' flag 19 fails its set-2 guard.
                    P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet1))
                    ChgFlg18 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Reactions 17 and 16 share the handover state. Flag 17 follows d81in turning to
            ' "Return handover from local operator" and flag 16 follows d81in turning to "Allow
            ' handover to local operator". A change to any other text raises neither flag.
            If (RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER) Then
                ThisState = "8cbc127f-4f46-4d88-b4ed-d3de47e168b1"
                ' Flag 17 has no guard. Once the handover region has been entered and the flag is
                ' set, the return message goes out in the next pass that no higher reaction
                ' claims.
                If (SenseTrigger(ChgFlg17, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "0987b934-1c60-43a2-9653-796dfd44f84f", 0, NullString)
                    P2out.SendEvent(New Msg_Local_Operation_Handover(LocalOperationHandoverState.ReturnHandoverFromLocalOperator))
                    ChgFlg17 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER) Then
                ThisState = "8cbc127f-4f46-4d88-b4ed-d3de47e168b1"
                ' This is tested after flag 17. Both flags compare d81in with different texts, so
                ' a single change raises only one of them and their order decides nothing.
                If (SenseTrigger(ChgFlg16, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "398c12e1-74ec-49b2-9506-1acf3e297351", 0, NullString)
                    P2out.SendEvent(New Msg_Local_Operation_Handover(LocalOperationHandoverState.AllowHandovertoLocalOperator))
                    ChgFlg16 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' The three detection element reactions are flags 15, 14 and 13, for Vacant, Occupied
            ' and Failed. Each compares d7in with one exact text. Example: d7in changing from
            ' "Vacant" to "Occupied" raises only flag 14 and sends one Occupied report.
            If (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS) Then
                ThisState = "cf5e55eb-bff6-4e73-9a56-c079544344b2"
                If (SenseTrigger(ChgFlg15, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "d6fecb9f-13b2-490e-aeca-ae82b4ce2ee6", 0, NullString)
                    P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsVacant))
                    ChgFlg15 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS) Then
                ThisState = "cf5e55eb-bff6-4e73-9a56-c079544344b2"
                If (SenseTrigger(ChgFlg14, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "1755cfd1-edf7-421e-86ba-2993d9af1898", 0, NullString)
                    P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsOccupied))
                    ChgFlg14 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS) Then
                ThisState = "cf5e55eb-bff6-4e73-9a56-c079544344b2"
                If (SenseTrigger(ChgFlg13, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "8cdbf995-c4ad-4ba1-9b53-415c38f2c013", 0, NullString)
                    ' Failed uses the same message type as Vacant and Occupied; only the
                    ' DetectionElementStatusState value differs. Any d7in text other than the
                    ' three leaves all three flags unraised.
                    P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsFailed))
                    ChgFlg13 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Conditions 12 and 11 are exact negations over d61in, d62in and d75in, so at most one
            ' of the two rises in a call. Example: d62in turns to "A non critical failure is
            ' present" while the other two hold other texts. Condition 12 turns True and condition
            ' 11 turns False.
            If (RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE) Then
                ThisState = "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8"
                If (SenseTrigger(ChgFlg12, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "ae302fce-655c-4cc8-90c1-fa1b8ec5e177", 0, NullString)
                    ' Each failure message carries both fields, and the field not tested here is
                    ' read live through cOp1_Critical_Failure. Example: d61in reports a
                    ' non-critical failure while d62in reports a critical one, so flag 12 sends
                    ' (non-critical present, critical present).
                    P2out.SendEvent(New Msg_LC_Failure_Status(NonCriticalFailureStatusState.ANonCriticalFailureIsPresent, cOp1_Critical_Failure))
                    ' Only flag 12 is cleared here. Flag 11 is a separate edge and this reaction
                    ' does not touch it.
                    ChgFlg12 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE) Then
                ThisState = "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8"
                ' Flag 11 rises only when the last of the three inputs drops the non-critical
                ' text. Example: d61in and d75in both hold it. When d61in clears first, condition
                ' 11 stays False and nothing is sent. When d75in clears in a later call, flag 11
                ' rises and this report goes out.
                If (SenseTrigger(ChgFlg11, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "46dd4192-6e52-411d-80dc-203ba1f6bae8", 0, NullString)
                    ' The critical field is read through cOp1_Critical_Failure at send time, not
                    ' from an edge flag. It is filled in even when no critical edge occurred in
                    ' this call.
                    P2out.SendEvent(New Msg_LC_Failure_Status(NonCriticalFailureStatusState.NoNonCriticalFailureIsPresent, cOp1_Critical_Failure))
                    ChgFlg11 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Conditions 10 and 9 are exact negations over the same three inputs, like 12 and 11.
            ' The non-critical region is tested before this one. When both failure kinds change in
            ' one call, the non-critical report goes out one pass earlier.
            If (RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE) Then
                ThisState = "0425704d-412c-4223-b895-5273ed090ef9"
                If (SenseTrigger(ChgFlg10, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "8228d236-79f8-479b-af0e-4c4c7b64b0dc", 0, NullString)
                    ' The non-critical field comes live from cOp2_Non_Critical_Failure. Flag 10
                    ' rises when any of the three inputs turns critical, and flag 9 when none of
                    ' them is critical any more.
                    P2out.SendEvent(New Msg_LC_Failure_Status(cOp2_Non_Critical_Failure, CriticalFailureStatusState.ACriticalFailureIsPresent))
                    ChgFlg10 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE) Then
                ThisState = "0425704d-412c-4223-b895-5273ed090ef9"
                If (SenseTrigger(ChgFlg9, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "358e03a7-bc66-46dc-b603-e2edc5d1b8ac", 0, NullString)
                    ' Example: d61in changes from "A critical failure is present" to "A non
                    ' critical failure is present" while d62in and d75in hold neither text. Flags
                    ' 12 and 9 both rise. Flag 12 reports first, and in a later pass this reaction
                    ' sends no critical failure, with the non-critical field read through
                    ' cOp2_Non_Critical_Failure.
                    P2out.SendEvent(New Msg_LC_Failure_Status(cOp2_Non_Critical_Failure, CriticalFailureStatusState.NoCriticalFailureIsPresent))
                    ChgFlg9 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Flag 8 follows d4in turning to "Obstacle detected in the conflict area" and flag 7
            ' follows d4in turning to "No obstacle in the conflict area". Flag 8 is tested first,
            ' but one d4in change raises only one of them. Any other text raises neither and sends
            ' nothing.
            If (RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA) Then
                ThisState = "a160ede5-069b-49ae-b153-1da169498d55"
                If (SenseTrigger(ChgFlg8, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "f8089079-bc90-4bf9-87b5-7d5b7e23986d", 0, NullString)
                    P2out.SendEvent(New Msg_Obstacle_Detection_Status(ObstacleDetectionStatusState.ObstacleInTheConflictArea))
                    ChgFlg8 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA) Then
                ThisState = "a160ede5-069b-49ae-b153-1da169498d55"
                If (SenseTrigger(ChgFlg7, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "55d64f52-3edb-4c04-b03d-c97bf5127880", 0, NullString)
                    P2out.SendEvent(New Msg_Obstacle_Detection_Status(ObstacleDetectionStatusState.NoObstacleInTheConflictArea))
                    ChgFlg7 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' Five reactions share FUNCTIONAL_STATUS, flags 6, 5, 4, 3 and 2 in that order. This
            ' region is tested last among the regions, so its reports come after every other
            ' region report that is enabled in the same call.
            If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
                ThisState = "93f12095-d6c5-4779-91f8-808ce8d012c0"
                If (SenseTrigger(ChgFlg6, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "6d1f10bd-5252-4c6c-baed-bd49759388b2", 0, NullString)
                    ' Flags 6, 5, 4, 3 and 2 each send one fixed status. Flag 5 needs d1in to be
                    ' exactly "Isolated", while cOp3_Status_Report reports IsolatedLC for any
                    ' unmatched value. Flags 2 and 3 also depend on d3in: with d1in "Activated", a
                    ' change of d3in alone from "Protected" to "Idle" raises flag 2.
                    P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.PreActivated))
                    ChgFlg6 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
                ThisState = "93f12095-d6c5-4779-91f8-808ce8d012c0"
                If (SenseTrigger(ChgFlg5, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "db2d626b-65df-4915-93f5-ddaebb93ec02", 0, NullString)
                    ' Only the exact text "Isolated" raises flag 5. A d1in text matched by none of
                    ' flags 6, 5, 4, 3 or 2 produces no functional report from a change event.
                    P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.IsolatedLC))
                    ChgFlg5 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
                ThisState = "93f12095-d6c5-4779-91f8-808ce8d012c0"
                If (SenseTrigger(ChgFlg4, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "5df7f77e-7d90-41ba-982a-1428aba7554a", 0, NullString)
                    ' "Deactivated" maps to DeactivatedAndUnprotected without reading d3in. The
                    ' protection input plays no part in this report.
                    P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.DeactivatedAndUnprotected))
                    ChgFlg4 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
                ThisState = "93f12095-d6c5-4779-91f8-808ce8d012c0"
                If (SenseTrigger(ChgFlg3, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "e0b559eb-c5da-4835-a05a-858c857e9bdb", 0, NullString)
                    ' Example: d1in reads "Activated" and d3in changes from "Idle" to "Protected".
                    ' Condition 2 turns False and condition 3 turns True, so only flag 3 rises and
                    ' ActivatedAndProtected is sent.
                    P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.ActivatedAndProtected))
                    ChgFlg3 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
                ThisState = "93f12095-d6c5-4779-91f8-808ce8d012c0"
                If (SenseTrigger(ChgFlg2, ChangeEventsActive, ThisState)) Then
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "0bc2afd2-38c7-453c-b179-4e4ba67d4739", 0, NullString)
                    ' Condition 2 accepts both "Unprotected" and "Idle" for d3in. A move between
                    ' those two keeps the condition True and sends nothing new.
                    P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.ActivatedAndUnprotected))
                    ChgFlg2 = False
                    RetValue = True
                    Exit Sub
                End If
            End If
        End If
        ' Only reached on the first call after SMGInitialize. It takes the initial transition into
        ' WAITING whatever the inputs or ChangeEventsActive are, and it is the only unguarded
        ' transition.
        If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_NotIn_F_SCI_LC_Report) Then
            ' The id is set for this branch but not passed to SenseTrigger, because the initial
            ' transition has no trigger to sense.
            ThisState = "412544c5-21ca-40ab-b4f9-e7c3f1b89c77"
            ' ThreadStarted and ThreadCompleted for the same id back to back mark the initial node
            ' as passed through at once. The ReactionStarted that follows names the transition out
            ' of it.
            SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ThreadStarted, "412544c5-21ca-40ab-b4f9-e7c3f1b89c77", 0, NullString)
            SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ThreadCompleted, "412544c5-21ca-40ab-b4f9-e7c3f1b89c77", 0, NullString)
            SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "2ea1ef20-3677-4e97-9758-4b01f962cb9c", 0, NullString)
            ' Entering records WAITING's id. If this happens inside RunChangeEvents, flag 28
            ' cannot move WAITING on in the same call even when d50in already reads "ESTABLISHED".
            ' Because the last value is then stored as True, a steady "ESTABLISHED" raises no edge
            ' in later calls.
            Call RtsEnter_WAITING()
            ' No Exit Sub is needed, because the Else part is skipped and the method ends. The
            ' caller's next call lands in the Else part, which returns False unless a top-level
            ' change is sensed.
            RetValue = True
        Else
            If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS) Then
                ' Only flag 1 is tested for this state. If any region reaction had been enabled in
                ' this pass, it would already have ended the call above.
                ThisState = "b00e80f5-bb7f-4207-82b6-5500dab059aa"
                ' Top-level flags 1 and 28 are not cleared when they fire. What stops a repeat is
                ' the state list: leaving adds this state's id and entering WAITING adds WAITING's
                ' id. Flag 28 therefore cannot re-enter SENDING_LEVEL_CROSSING_REPORTS in the same
                ' series of passes, even if both flags rose.
                If (SenseTrigger(ChgFlg1, ChangeEventsActive, ThisState)) Then
                    ' After this call every region variable is NotIn. The region block at the top
                    ' of later passes is then skipped entirely, and the parent and region ids are
                    ' already recorded.
                    Call RtsExit_SENDING_LEVEL_CROSSING_REPORTS()
                    ' The transition notice falls between the exit and the entry, so the notices
                    ' come out in the order exit, transition, enter.
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "eb2bc0af-d8e4-4529-97be-461ac883b759", 0, NullString)
                    Call RtsEnter_WAITING()
                    RetValue = True
                    Exit Sub
                End If
            End If
            If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_WAITING) Then
                ThisState = "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974"
                ' Entering SENDING_LEVEL_CROSSING_REPORTS records its id and the id of every
                ' region state, so for the rest of these passes no region reaction and no leave
                ' can fire. Inputs that rose in the same call as the link became "ESTABLISHED" are
                ' still stored as last values afterwards. They are not reported in those 28 passes
                ' and need to fall and rise again.
                If (SenseTrigger(ChgFlg28, ChangeEventsActive, ThisState)) Then
                    ' RtsExit_WAITING records WAITING's id through RtsExitSSOf_WAITING before the
                    ' new state is entered. The top-level variable still reads WAITING until the
                    ' parent's Enter overwrites it.
                    Call RtsExit_WAITING()
                    SimSupport.SimPrimitives.RtsNotify(Me, NotifyEnum.ReactionStarted, "8912bf20-92cc-434b-8e50-1e8e0bafe1e6", 0, NullString)
                    ' This enters SENDING_LEVEL_CROSSING_REPORTS and then the default state of
                    ' each of the eight regions, so all nine state variables are set when it
                    ' returns. Region reactions become testable once OperatedStates is next
                    ' emptied.
                    Call RtsDefault_SENDING_LEVEL_CROSSING_REPORTS()
                    RetValue = True
                    Exit Sub
                End If
            End If
            ' No transition was enabled, which ends the caller's loop.
            RetValue = False
        End If
    End Sub


    ''' <summary>
    ''' Attribute and inject delegates are registered before any state is set. All nine state
    ''' variables are reset to NotIn under RtsBusy. No state is entered here; the first
    ''' RtsRunToCompletion does that.
    ''' </summary>
    Public Sub SMGInitialize(Optional SingleStep As Boolean = False)
        ' This literal is the same string RtsGetAttributeValue returns for "$Model". The two must
        ' stay equal.
        SimSupport.SimPrimitives.SimSetModelId("72b7a6a5-4c11-4047-95fc-1c6bb5e49aba")
        SimSupport.SimPrimitives.SimInitialize()
        ' Assigning Nothing gives SMSupport.Time its default value. SMStep sets the field again on
        ' every step.
        CurrentTime = Nothing
        ' The instance is registered with the class id that RtsGetAttributeValue returns for
        ' "$ClassID", and the three shared callbacks are handed over. Each callback later receives
        ' the instance as pInstance, which is how those shared methods reach its fields.
        SimSupport.SimPrimitives.RtsNotifySynchronous(Me, SimSupport.SimPrimitives.NotifyEnum.TransitionTaken, "2b4b8fd4-a5ba-4f35-b4e4-48247c8e5c41", 0, SimSupport.SimPrimitives.NullString, New SimSupport.SimPrimitives.DInjectEvent(AddressOf RtsInjectEvent), New SimSupport.SimPrimitives.DGetAttribute(AddressOf RtsGetAttributeValue), New SimSupport.SimPrimitives.DSetAttribute(AddressOf RtsSetAttributeValue))
        ' The semaphore is created before its first use. The reset below and
        ' RtsStart_Status_Report both lock and unlock it.
        SMSupport.RtsBase.RtsCreateSemaphore(RtsBusy)
        SMSupport.RtsBase.RtsLock(RtsBusy)
        ' A top-level NotIn is the value RtsRunToCompletion tests for the initial transition. No
        ' state is entered anywhere in this method.
        RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_NotIn_F_SCI_LC_Report
        RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_NotIn_REPORT_FUNCTIONAL_STATUS
        RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_NotIn_REPORT_OBSTACLE_DETECTION_STATUS
        RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE
        RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE
        RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_NotIn_REPORT_DETECTION_ELEMENT_STATUS
        RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_NotIn_REPORT_LOCAL_HANDOVER
        RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_NotIn_REPORT_MONITORING_PARAMETER
        RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_NotIn_REPORT_REQUEST_BY_LOCAL_OPERATOR
        ' SMStarted, OperatedStates and the ChgFlg and ChgFlgLast fields are not reset here. After
        ' a repeated call, the initial transition is taken by whichever method next runs
        ' RtsRunToCompletion, since that branch needs no trigger.
        SMSupport.RtsBase.RtsUnlock(RtsBusy)
    End Sub

    Public Sub SMGTerminate()
        ' Only the registration is removed. The state variables, RtsBusy and the queue are left as
        ' they were.
        SimSupport.SimPrimitives.RtsUnregister(Me)
    End Sub

    ''' <summary>
    ''' The order in every Enter method is: record the id, notify, call SimCore.EnterState, then set
    ''' the state variable. The recorded id is what makes SenseTrigger refuse reactions in this
    ''' state for the rest of the current passes. The Contains check keeps each id in the list once.
    ''' </summary>
    Private Sub RtsEnter_SENDING_LEVEL_CROSSING_REPORTS()
        ' The id is stored with its "|" terminator in the single string that SenseTrigger
        ' searches.
        If (Not (OperatedStates.Contains("b00e80f5-bb7f-4207-82b6-5500dab059aa|"))) Then
            OperatedStates &= "b00e80f5-bb7f-4207-82b6-5500dab059aa|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "b00e80f5-bb7f-4207-82b6-5500dab059aa", 0, SimSupport.SimPrimitives.NullString)
        ' EnterState receives the id and a path whose "::" parts name the nesting. For this
        ' top-level state the path is the bare state name.
        SimCore.EnterState("b00e80f5-bb7f-4207-82b6-5500dab059aa", "SENDING_LEVEL_CROSSING_REPORTS")
        ' The variable changes last, so during the notify and EnterState calls it still reads
        ' WAITING. SENDING_LEVEL_CROSSING_REPORTS is entered only from WAITING, and
        ' RtsExit_WAITING does not change the variable.
        RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS
    End Sub

    ''' <summary>
    ''' This is reached from the initial transition and from the leave of
    ''' SENDING_LEVEL_CROSSING_REPORTS. Both paths end with WAITING's id in OperatedStates, which
    ''' blocks flag 28 for the rest of the current passes.
    ''' </summary>
    Private Sub RtsEnter_WAITING()
        If (Not (OperatedStates.Contains("850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974|"))) Then
            OperatedStates &= "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974", "WAITING")
        ' After the initial transition this replaces NotIn. After a leave it replaces
        ' SENDING_LEVEL_CROSSING_REPORTS, which RtsExit_SENDING_LEVEL_CROSSING_REPORTS left in
        ' place.
        RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_WAITING
    End Sub

    Private Sub RtsEnter_FUNCTIONAL_STATUS()
        If (Not (OperatedStates.Contains("93f12095-d6c5-4779-91f8-808ce8d012c0|"))) Then
            OperatedStates &= "93f12095-d6c5-4779-91f8-808ce8d012c0|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "93f12095-d6c5-4779-91f8-808ce8d012c0", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("93f12095-d6c5-4779-91f8-808ce8d012c0", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_FUNCTIONAL_STATUS::FUNCTIONAL_STATUS")
        ' This is called from RtsDefault_REPORT_FUNCTIONAL_STATUS, so the region returns to
        ' FUNCTIONAL_STATUS each time the parent is entered. All five functional reactions test
        ' this value.
        RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS
    End Sub

    Private Sub RtsEnter_Atomic_State()
        If (Not (OperatedStates.Contains("05bf3518-79c9-49e7-a44b-03e52a374037|"))) Then
            OperatedStates &= "05bf3518-79c9-49e7-a44b-03e52a374037|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "05bf3518-79c9-49e7-a44b-03e52a374037", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("05bf3518-79c9-49e7-a44b-03e52a374037", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_FUNCTIONAL_STATUS::Atomic State")
        RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_Atomic_State
    End Sub

    Private Sub RtsEnter_OBSTACLE_IN_CONFLICT_AREA()
        If (Not (OperatedStates.Contains("a160ede5-069b-49ae-b153-1da169498d55|"))) Then
            OperatedStates &= "a160ede5-069b-49ae-b153-1da169498d55|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "a160ede5-069b-49ae-b153-1da169498d55", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("a160ede5-069b-49ae-b153-1da169498d55", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_OBSTACLE_DETECTION_STATUS::OBSTACLE_IN_CONFLICT_AREA")
        ' This is the value both obstacle reactions test. Until it is set, flags 8 and 7 cannot
        ' report anything.
        RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA
    End Sub

    Private Sub RtsEnter_CRITICAL_FAILURE()
        If (Not (OperatedStates.Contains("0425704d-412c-4223-b895-5273ed090ef9|"))) Then
            OperatedStates &= "0425704d-412c-4223-b895-5273ed090ef9|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "0425704d-412c-4223-b895-5273ed090ef9", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("0425704d-412c-4223-b895-5273ed090ef9", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_LEVEL_CROSSING_CRITICAL_FAILURE::CRITICAL_FAILURE")
        ' Both critical failure reactions, flags 10 and 9, test this value and share this state's
        ' id.
        RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE
    End Sub

    Private Sub RtsEnter_NON_CRITICAL_FAILURE()
        If (Not (OperatedStates.Contains("881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8|"))) Then
            OperatedStates &= "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE::NON_CRITICAL_FAILURE")
        ' Both non-critical failure reactions, flags 12 and 11, test this value and share this
        ' state's id.
        RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE
    End Sub

    Private Sub RtsEnter_DETECTION_ELEMENT_STATUS()
        If (Not (OperatedStates.Contains("cf5e55eb-bff6-4e73-9a56-c079544344b2|"))) Then
            OperatedStates &= "cf5e55eb-bff6-4e73-9a56-c079544344b2|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "cf5e55eb-bff6-4e73-9a56-c079544344b2", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("cf5e55eb-bff6-4e73-9a56-c079544344b2", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_DETECTION_ELEMENT_STATUS::DETECTION_ELEMENT_STATUS")
        ' All three detection element reactions test this value and share this state's id.
        RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS
    End Sub

    Private Sub RtsEnter_ALLOW_OR_RETURN_HANDOVER()
        If (Not (OperatedStates.Contains("8cbc127f-4f46-4d88-b4ed-d3de47e168b1|"))) Then
            OperatedStates &= "8cbc127f-4f46-4d88-b4ed-d3de47e168b1|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "8cbc127f-4f46-4d88-b4ed-d3de47e168b1", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("8cbc127f-4f46-4d88-b4ed-d3de47e168b1", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_LOCAL_HANDOVER::ALLOW_OR_RETURN_HANDOVER")
        ' The two handover reactions test this value and share this state's id.
        RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER
    End Sub

    Private Sub RtsEnter_REPORT_CLOSURE_TIMER_OVERUN()
        If (Not (OperatedStates.Contains("b5c5ad6d-a32d-427c-be37-18fba84ecdb1|"))) Then
            OperatedStates &= "b5c5ad6d-a32d-427c-be37-18fba84ecdb1|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "b5c5ad6d-a32d-427c-be37-18fba84ecdb1", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("b5c5ad6d-a32d-427c-be37-18fba84ecdb1", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_MONITORING_PARAMETER::REPORT_CLOSURE_TIMER_OVERUN")
        ' All eight monitoring reactions test this value. Recording this one id therefore blocks
        ' all eight at once.
        RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN
    End Sub

    Private Sub RtsEnter_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
        If (Not (OperatedStates.Contains("dc07638d-bbe4-4951-ada6-25428c662252|"))) Then
            OperatedStates &= "dc07638d-bbe4-4951-ada6-25428c662252|"
        End If
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "dc07638d-bbe4-4951-ada6-25428c662252", 0, SimSupport.SimPrimitives.NullString)
        SimCore.EnterState("dc07638d-bbe4-4951-ada6-25428c662252", "SENDING_LEVEL_CROSSING_REPORTS::REPORT_REQUEST_BY_LOCAL_OPERATOR::REQUEST_TO_ACTIVATE_OR_DEACTIVATE")
        ' This is the last region state entered by RtsDefault_SENDING_LEVEL_CROSSING_REPORTS, yet
        ' its two reactions are the first ones tested in RtsRunToCompletion.
        RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE
    End Sub

    ''' <summary>
    ''' The guard makes this do nothing unless the state is current. The state variable is not
    ''' changed here; the next Enter call sets it.
    ''' </summary>
    Private Sub RtsExit_SENDING_LEVEL_CROSSING_REPORTS()
        ' The guard turns a call in any other top-level state into a no-op, so no ThreadCompleted
        ' notice is sent for a state that is not current.
        If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "b00e80f5-bb7f-4207-82b6-5500dab059aa", 0, SimSupport.SimPrimitives.NullString)
            ' The parent's ThreadCompleted notice goes out before the regions' notices, which
            ' RtsExitSSOf_SENDING_LEVEL_CROSSING_REPORTS sends as it exits each region.
            RtsExitSSOf_SENDING_LEVEL_CROSSING_REPORTS()
        End If
    End Sub

    Private Sub RtsExit_WAITING()
        If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_WAITING) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974", 0, SimSupport.SimPrimitives.NullString)
            ' This records WAITING's id. Nothing else happens on leaving WAITING beyond the notice
            ' above.
            RtsExitSSOf_WAITING()
        End If
    End Sub

    Private Sub RtsExit_FUNCTIONAL_STATUS()
        ' On the path from RtsExitSSOf_SENDING_LEVEL_CROSSING_REPORTS, this is called only after
        ' its Select has matched the same value, so the guard holds there.
        If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "93f12095-d6c5-4779-91f8-808ce8d012c0", 0, SimSupport.SimPrimitives.NullString)
            ' This records the id but leaves the region variable alone. The caller sets it to
            ' NotIn afterwards.
            RtsExitSSOf_FUNCTIONAL_STATUS()
        End If
    End Sub

    Private Sub RtsExit_Atomic_State()
        If (RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_Atomic_State) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "05bf3518-79c9-49e7-a44b-03e52a374037", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_Atomic_State()
        End If
    End Sub

    Private Sub RtsExit_OBSTACLE_IN_CONFLICT_AREA()
        If (RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "a160ede5-069b-49ae-b153-1da169498d55", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_OBSTACLE_IN_CONFLICT_AREA()
        End If
    End Sub

    Private Sub RtsExit_CRITICAL_FAILURE()
        If (RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "0425704d-412c-4223-b895-5273ed090ef9", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_CRITICAL_FAILURE()
        End If
    End Sub

    Private Sub RtsExit_NON_CRITICAL_FAILURE()
        If (RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_NON_CRITICAL_FAILURE()
        End If
    End Sub

    Private Sub RtsExit_DETECTION_ELEMENT_STATUS()
        If (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "cf5e55eb-bff6-4e73-9a56-c079544344b2", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_DETECTION_ELEMENT_STATUS()
        End If
    End Sub

    Private Sub RtsExit_ALLOW_OR_RETURN_HANDOVER()
        If (RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "8cbc127f-4f46-4d88-b4ed-d3de47e168b1", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_ALLOW_OR_RETURN_HANDOVER()
        End If
    End Sub

    Private Sub RtsExit_REPORT_CLOSURE_TIMER_OVERUN()
        If (RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "b5c5ad6d-a32d-427c-be37-18fba84ecdb1", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_REPORT_CLOSURE_TIMER_OVERUN()
        End If
    End Sub

    Private Sub RtsExit_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
        If (RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "dc07638d-bbe4-4951-ada6-25428c662252", 0, SimSupport.SimPrimitives.NullString)
            RtsExitSSOf_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
        End If
    End Sub

    ''' <summary>
    ''' Enters FUNCTIONAL_STATUS as the region's working state.
    ''' </summary>
    Private Sub RtsDefault_REPORT_FUNCTIONAL_STATUS()
        ' The notices mark the region's initial node as passed through and name the default
        ' transition before the target state is entered.
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "6af5f7c1-9dc6-4a8e-979b-1e649a955e20", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "6af5f7c1-9dc6-4a8e-979b-1e649a955e20", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "eea0a72d-6945-4fba-ac00-b4a045df3a98", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_FUNCTIONAL_STATUS()
    End Sub

    ''' <summary>
    ''' The parent is entered first, then each region's default in this fixed order, which is also
    ''' the order of the notifications. Entering sends no report; reports come only from later edges
    ''' or a status-report request.
    ''' </summary>
    Private Sub RtsDefault_SENDING_LEVEL_CROSSING_REPORTS()
        ' The parent is entered first so that its id and top-level value are set before any region
        ' changes. RtsRunToCompletion tests regions only while the parent value is current.
        RtsEnter_SENDING_LEVEL_CROSSING_REPORTS()
        RtsDefault_REPORT_FUNCTIONAL_STATUS()
        Call RtsDefault_REPORT_OBSTACLE_DETECTION_STATUS()
        Call RtsDefault_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE()
        Call RtsDefault_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE()
        Call RtsDefault_REPORT_DETECTION_ELEMENT_STATUS()
        Call RtsDefault_REPORT_LOCAL_HANDOVER()
        Call RtsDefault_REPORT_MONITORING_PARAMETER()
        ' After the last default, every region variable holds a real state. That meets the second
        ' half of the region-block test in RtsRunToCompletion, which needs at least one region out
        ' of NotIn.
        Call RtsDefault_REPORT_REQUEST_BY_LOCAL_OPERATOR()
    End Sub

    Private Sub RtsDefault_REPORT_OBSTACLE_DETECTION_STATUS()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "9fb6eb91-3d16-487d-953b-82d853668845", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "9fb6eb91-3d16-487d-953b-82d853668845", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "52f45c81-2ce3-4fa1-b065-84acf0f47329", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_OBSTACLE_IN_CONFLICT_AREA()
    End Sub

    Private Sub RtsDefault_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "040ee750-544c-4442-844b-a676289eea4b", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "040ee750-544c-4442-844b-a676289eea4b", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "ceccb042-ffbd-4190-883c-2fdc652737aa", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_CRITICAL_FAILURE()
    End Sub

    Private Sub RtsDefault_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "1edf5a94-6dd8-4567-864a-863d79e2615d", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "1edf5a94-6dd8-4567-864a-863d79e2615d", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "2eb9f1b8-c051-43a6-9bed-8d5f591b8b54", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_NON_CRITICAL_FAILURE()
    End Sub

    Private Sub RtsDefault_REPORT_DETECTION_ELEMENT_STATUS()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "b57a6d00-4d80-4e8b-aa29-d57fc84a5b49", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "b57a6d00-4d80-4e8b-aa29-d57fc84a5b49", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "fbb39155-7f30-4549-9fa9-971d5afedaba", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_DETECTION_ELEMENT_STATUS()
    End Sub

    Private Sub RtsDefault_REPORT_LOCAL_HANDOVER()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "13367028-2898-4ac9-96dd-b4683824ef13", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "13367028-2898-4ac9-96dd-b4683824ef13", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "41ea7bb7-ceb9-42e2-bbfa-0b0a16807724", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_ALLOW_OR_RETURN_HANDOVER()
    End Sub

    Private Sub RtsDefault_REPORT_MONITORING_PARAMETER()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "15004c5f-26f4-4717-875a-f2fc48a4bebe", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "15004c5f-26f4-4717-875a-f2fc48a4bebe", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "7d699feb-9545-493b-af5d-cf2a8ab1a6e8", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_REPORT_CLOSURE_TIMER_OVERUN()
    End Sub

    Private Sub RtsDefault_REPORT_REQUEST_BY_LOCAL_OPERATOR()
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadStarted, "1a3b3810-d408-492a-bec3-2fb0b806f633", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ThreadCompleted, "1a3b3810-d408-492a-bec3-2fb0b806f633", 0, SimSupport.SimPrimitives.NullString)
        SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "3d5b24f1-c59b-43ae-aa8a-c2cf724873b6", 0, SimSupport.SimPrimitives.NullString)
        Call RtsEnter_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
    End Sub

    ''' <summary>
    ''' This is registered in SMGInitialize as the inject callback. The body is empty, so every
    ''' ByRef argument, RetValue included, comes back as passed and no state or flag changes.
    ''' </summary>
    Private Shared Sub RtsInjectEvent(ByRef RetValue As Integer, ByRef TheEvent As String, ByRef Params As SimSupport.SimStringArray, ByRef pInstance As F_SCI_LC_Report)
    End Sub

    ''' <summary>
    ''' Result comes from the converter for state names and stays 0 for the "$" names and unknown
    ''' names. The leading count in "$AttributeNames" must equal the number of "|"-separated names
    ''' that follow, 20 here, and must be kept in step when names are added.
    ''' </summary>
    Private Shared Sub RtsGetAttributeValue(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByVal buflen As Integer, ByRef pInstance As F_SCI_LC_Report)
        Dim Result As Integer
        Result = 0
        ' Value and the field are handed to the shared converter together with the enum type name.
        ' Result takes the converter's return for the matching name.
        If (Name = "RtsCurrent_F_SCI_LC_Report") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_F_SCI_LC_Report, "RtsF_SCI_LC_Report_States")
        End If
        If (Name = "RtsCurrent_REPORT_FUNCTIONAL_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_FUNCTIONAL_STATUS, "RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS, "RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States")
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States")
        End If
        If (Name = "RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS, "RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_LOCAL_HANDOVER") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LOCAL_HANDOVER, "RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States")
        End If
        If (Name = "RtsCurrent_REPORT_MONITORING_PARAMETER") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_MONITORING_PARAMETER, "RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States")
        End If
        If (Name = "RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR, "RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States")
        End If
        ' RtsBusy is answered like a state variable, with "SMSupport.RtsSemaphore" as the type
        ' name passed to the converter.
        If (Name = "RtsBusy") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsBusy, "SMSupport.RtsSemaphore")
        End If
        If (Name = "RtsCurrent_F_SCI_LC_Report") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_F_SCI_LC_Report, "RtsF_SCI_LC_Report_States")
        End If
        If (Name = "RtsCurrent_REPORT_FUNCTIONAL_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_FUNCTIONAL_STATUS, "RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS, "RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States")
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States")
        End If
        If (Name = "RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS, "RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States")
        End If
        If (Name = "RtsCurrent_REPORT_LOCAL_HANDOVER") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_LOCAL_HANDOVER, "RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States")
        End If
        If (Name = "RtsCurrent_REPORT_MONITORING_PARAMETER") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_MONITORING_PARAMETER, "RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States")
        End If
        If (Name = "RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR, "RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States")
        End If
        If (Name = "RtsBusy") Then
            Result = SMSupport.TypeConverterBase.ConvertToString(Value, pInstance.RtsBusy, "SMSupport.RtsSemaphore")
        End If
        ' This literal is the class id that SMGInitialize passes to RtsNotifySynchronous. The two
        ' must stay equal.
        If (Name = "$ClassID") Then
            Value = "2b4b8fd4-a5ba-4f35-b4e4-48247c8e5c41"
        End If
        ' This literal is the model id set through SimSetModelId in SMGInitialize.
        If (Name = "$Model") Then
            Value = "72b7a6a5-4c11-4047-95fc-1c6bb5e49aba"
        End If
        ' The first assignment replaces whatever the caller passed in Value, then each name is
        ' appended after a "|". Example: the result starts
        ' "20|RtsCurrent_F_SCI_LC_Report|RtsCurrent_REPORT_FUNCTIONAL_STATUS|".
        If (Name = "$AttributeNames") Then
            Value = "20"
            Value &= "|RtsCurrent_F_SCI_LC_Report"
            Value &= "|RtsCurrent_REPORT_FUNCTIONAL_STATUS"
            Value &= "|RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS"
            Value &= "|RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE"
            Value &= "|RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE"
            Value &= "|RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS"
            Value &= "|RtsCurrent_REPORT_LOCAL_HANDOVER"
            Value &= "|RtsCurrent_REPORT_MONITORING_PARAMETER"
            Value &= "|RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR"
            Value &= "|RtsBusy"
            Value &= "|RtsCurrent_F_SCI_LC_Report"
            Value &= "|RtsCurrent_REPORT_FUNCTIONAL_STATUS"
            Value &= "|RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS"
            Value &= "|RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE"
            Value &= "|RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE"
            Value &= "|RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS"
            Value &= "|RtsCurrent_REPORT_LOCAL_HANDOVER"
            Value &= "|RtsCurrent_REPORT_MONITORING_PARAMETER"
            Value &= "|RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR"
            Value &= "|RtsBusy"
        End If
        ' RetValue is written once, at the end. Every branch above contributes only through Result
        ' or Value.
        RetValue = Result
    End Sub

    ''' <summary>
    ''' Writes a state variable directly. No Enter or Exit runs, nothing is notified, and
    ''' OperatedStates is untouched. An unknown name leaves Result at 0.
    ''' </summary>
    Private Shared Sub RtsSetAttributeValue(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByRef pInstance As F_SCI_LC_Report)
        Dim Result As Integer
        Result = 0
        If (Name = "RtsCurrent_F_SCI_LC_Report") Then
            ' The converter receives the field, the text and the enum type to parse into. Because
            ' no Enter runs, the new value only takes effect when RtsRunToCompletion next tests
            ' the variable.
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_F_SCI_LC_Report, Value, "RtsF_SCI_LC_Report_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_Report_States))
        End If
        If (Name = "RtsCurrent_REPORT_FUNCTIONAL_STATUS") Then
            ' A region value written here is acted on only while the top level holds
            ' SENDING_LEVEL_CROSSING_REPORTS, because RtsRunToCompletion tests the parent first.
            ' Entering that state later overwrites the value through the region defaults.
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_FUNCTIONAL_STATUS, Value, "RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States))
        End If
        If (Name = "RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS, Value, "RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States))
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE, Value, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States))
        End If
        If (Name = "RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE, Value, "RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States))
        End If
        If (Name = "RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS, Value, "RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States))
        End If
        If (Name = "RtsCurrent_REPORT_LOCAL_HANDOVER") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_LOCAL_HANDOVER, Value, "RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States))
        End If
        If (Name = "RtsCurrent_REPORT_MONITORING_PARAMETER") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_MONITORING_PARAMETER, Value, "RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States))
        End If
        If (Name = "RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR") Then
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR, Value, "RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States", GetType(F_SCI_LC_Report.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States))
        End If
        If (Name = "RtsBusy") Then
            ' The semaphore itself can be set from text, through the same converter with the
            ' semaphore type.
            Result = SMSupport.TypeConverterBase.ConvertFromString(pInstance.RtsBusy, Value, "SMSupport.RtsSemaphore", GetType(SMSupport.RtsSemaphore))
        End If
        ' RetValue reports 0 for any name that matched none of the branches above.
        RetValue = Result
    End Sub

    ''' <summary>
    ''' RtsBusy is held for the whole report and the run-to-completion after it. TheCompletion is
    ''' forced True, so the loop runs at least once whatever the request did. If the machine was
    ''' still NotIn, that pass enters WAITING, but the request itself gets no reply. In
    ''' SENDING_LEVEL_CROSSING_REPORTS the request is dropped and no Status_Report_Completed is
    ''' sent.
    ''' </summary>
    Public Sub RtsStart_Status_Report()
        Dim TheCompletion As Boolean
        TheCompletion = False
        SMSupport.RtsBase.RtsLock(RtsBusy)
        ' TheCompletion comes back True only in WAITING, after the report has been built and sent
        ' through cOp3_Status_Report.
        Call RtsStart_Status_Report_In_F_SCI_LC_Report(TheCompletion)
        TheCompletion = True
        ' Every pass here runs with ChangeEventsActive False, so only the initial transition can
        ' fire. From WAITING or SENDING_LEVEL_CROSSING_REPORTS the loop ends after one call; from
        ' NotIn it ends after two.
        Do While (TheCompletion)
            Call RtsRunToCompletion(TheCompletion)
        Loop
        ' The unlock comes after the loop, so the state the request found and any initial
        ' transition both fall inside the same lock.
        SMSupport.RtsBase.RtsUnlock(RtsBusy)
    End Sub

    ''' <summary>
    ''' Answers only in WAITING; in any other state RetValue is False and nothing is sent.
    ''' </summary>
    Private Sub RtsStart_Status_Report_In_F_SCI_LC_Report(ByRef RetValue As Boolean)
        ' Only WAITING answers. The notice comes first, then the report built by
        ' cOp3_Status_Report.
        If (RtsCurrent_F_SCI_LC_Report = RtsF_SCI_LC_Report_States.RtsF_SCI_LC_Report_States_WAITING) Then
            SimSupport.SimPrimitives.RtsNotify(Me, SimSupport.SimPrimitives.NotifyEnum.ReactionStarted, "961c04a6-b83a-4a13-93f7-b8106e0fcef7", 0, SimSupport.SimPrimitives.NullString)
            Call cOp3_Status_Report()
            RetValue = True
        Else
            ' False would tell RtsStart_Status_Report that the request was not served, but that
            ' method overwrites the value straight away.
            RetValue = False
        End If
    End Sub

    ''' <summary>
    ''' Exits every region whichever state it holds, then forces each region to NotIn, even one that
    ''' was already NotIn. RtsCurrent_F_SCI_LC_Report is left as it is, so the caller must enter
    ''' another top-level state straight after.
    ''' </summary>
    Private Sub RtsExitSSOf_SENDING_LEVEL_CROSSING_REPORTS()
        ' The parent id is recorded before the regions are exited. That blocks any further
        ' top-level test for SENDING_LEVEL_CROSSING_REPORTS during the remaining passes.
        If (Not (OperatedStates.Contains("b00e80f5-bb7f-4207-82b6-5500dab059aa|"))) Then
            OperatedStates &= "b00e80f5-bb7f-4207-82b6-5500dab059aa|"
        End If
        ' Each Select exits the state the region holds. A region that is already NotIn matches no
        ' Case, so only the NotIn assignment after the Select runs.
        Select Case (RtsCurrent_REPORT_FUNCTIONAL_STATUS)
            Case RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS
                ' RtsExit_FUNCTIONAL_STATUS sends the ThreadCompleted notice and records the id
                ' but does not change the variable. The assignment after the Select clears it.
                Call RtsExit_FUNCTIONAL_STATUS()
            Case RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_Atomic_State
                Call RtsExit_Atomic_State()
        End Select
        ' Setting NotIn after each exit makes the region-block test in RtsRunToCompletion False
        ' once all eight regions are done. No region reaction can then follow the leave.
        RtsCurrent_REPORT_FUNCTIONAL_STATUS = RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States.RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_NotIn_REPORT_FUNCTIONAL_STATUS
        Select Case (RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS)
            Case RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA
                Call RtsExit_OBSTACLE_IN_CONFLICT_AREA()
        End Select
        RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS = RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States.RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_NotIn_REPORT_OBSTACLE_DETECTION_STATUS
        Select Case (RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE)
            Case RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE
                Call RtsExit_CRITICAL_FAILURE()
        End Select
        RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE
        Select Case (RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE)
            Case RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE
                Call RtsExit_NON_CRITICAL_FAILURE()
        End Select
        RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE = RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States.RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE
        Select Case (RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS)
            Case RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS
                Call RtsExit_DETECTION_ELEMENT_STATUS()
        End Select
        RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS = RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States.RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_NotIn_REPORT_DETECTION_ELEMENT_STATUS
        Select Case (RtsCurrent_REPORT_LOCAL_HANDOVER)
            Case RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER
                Call RtsExit_ALLOW_OR_RETURN_HANDOVER()
        End Select
        RtsCurrent_REPORT_LOCAL_HANDOVER = RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States.RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_NotIn_REPORT_LOCAL_HANDOVER
        Select Case (RtsCurrent_REPORT_MONITORING_PARAMETER)
            Case RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN
                Call RtsExit_REPORT_CLOSURE_TIMER_OVERUN()
        End Select
        RtsCurrent_REPORT_MONITORING_PARAMETER = RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States.RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_NotIn_REPORT_MONITORING_PARAMETER
        Select Case (RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR)
            Case RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE
                Call RtsExit_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
        End Select
        ' Regions are exited in the same order RtsDefault_SENDING_LEVEL_CROSSING_REPORTS entered
        ' them, not in reverse, and the notices follow that order.
        RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR = RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States.RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_NotIn_REPORT_REQUEST_BY_LOCAL_OPERATOR
    End Sub

    Private Sub RtsExitSSOf_WAITING()
        If (Not (OperatedStates.Contains("850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974|"))) Then
            ' Recording this id on exit is the only effect of leaving WAITING besides the notice.
            ' It blocks a second top-level test for WAITING in the current passes.
            OperatedStates &= "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974|"
        End If
    End Sub

    Private Sub RtsExitSSOf_FUNCTIONAL_STATUS()
        If (Not (OperatedStates.Contains("93f12095-d6c5-4779-91f8-808ce8d012c0|"))) Then
            ' Region exits record their ids too, but once the parent has been left, every region
            ' variable becomes NotIn and the region block is skipped anyway.
            OperatedStates &= "93f12095-d6c5-4779-91f8-808ce8d012c0|"
        End If
    End Sub

    Private Sub RtsExitSSOf_Atomic_State()
        If (Not (OperatedStates.Contains("05bf3518-79c9-49e7-a44b-03e52a374037|"))) Then
            OperatedStates &= "05bf3518-79c9-49e7-a44b-03e52a374037|"
        End If
    End Sub

    Private Sub RtsExitSSOf_OBSTACLE_IN_CONFLICT_AREA()
        If (Not (OperatedStates.Contains("a160ede5-069b-49ae-b153-1da169498d55|"))) Then
            OperatedStates &= "a160ede5-069b-49ae-b153-1da169498d55|"
        End If
    End Sub

    Private Sub RtsExitSSOf_CRITICAL_FAILURE()
        If (Not (OperatedStates.Contains("0425704d-412c-4223-b895-5273ed090ef9|"))) Then
            OperatedStates &= "0425704d-412c-4223-b895-5273ed090ef9|"
        End If
    End Sub

    Private Sub RtsExitSSOf_NON_CRITICAL_FAILURE()
        If (Not (OperatedStates.Contains("881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8|"))) Then
            OperatedStates &= "881d13ae-cb8e-4a3b-869e-4b3f04b9c0c8|"
        End If
    End Sub

    Private Sub RtsExitSSOf_DETECTION_ELEMENT_STATUS()
        If (Not (OperatedStates.Contains("cf5e55eb-bff6-4e73-9a56-c079544344b2|"))) Then
            OperatedStates &= "cf5e55eb-bff6-4e73-9a56-c079544344b2|"
        End If
    End Sub

    Private Sub RtsExitSSOf_ALLOW_OR_RETURN_HANDOVER()
        If (Not (OperatedStates.Contains("8cbc127f-4f46-4d88-b4ed-d3de47e168b1|"))) Then
            OperatedStates &= "8cbc127f-4f46-4d88-b4ed-d3de47e168b1|"
        End If
    End Sub

    Private Sub RtsExitSSOf_REPORT_CLOSURE_TIMER_OVERUN()
        If (Not (OperatedStates.Contains("b5c5ad6d-a32d-427c-be37-18fba84ecdb1|"))) Then
            OperatedStates &= "b5c5ad6d-a32d-427c-be37-18fba84ecdb1|"
        End If
    End Sub

    Private Sub RtsExitSSOf_REQUEST_TO_ACTIVATE_OR_DEACTIVATE()
        If (Not (OperatedStates.Contains("dc07638d-bbe4-4951-ada6-25428c662252|"))) Then
            OperatedStates &= "dc07638d-bbe4-4951-ada6-25428c662252|"
        End If
    End Sub

    ''' <summary>
    ''' TTL is set to a fixed 10000 whatever the state; the reports here are driven by input edges
    ''' and messages, not by elapsed time.
    ''' </summary>
    Sub SMStep(NewCurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)
        ' TTL is returned in the units of SMSupport.Duration. It is the same value on every call.
        Dim maxSeparation As SMSupport.Duration = 10000
        ' The step time is stored in the field that SMGInitialize clears.
        CurrentTime = NewCurrentTime
        TTL = maxSeparation
    End Sub

    ''' <summary>
    ''' The first call drives the initial transition before any message is dispatched, so a
    ''' Start_Status_Report queued before the first step finds WAITING instead of NotIn. After that
    ''' the order within a step is: queued messages, then time, then change events. Status-report
    ''' messages therefore go out before the change reports of the same step.
    ''' </summary>
    Sub SMQueueStep(ByVal CurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)
        ' SMStarted is set True after the start loop, and SMGInitialize does not set it back.
        If (Not SMStarted) Then
            ' Completion starts True so the loop body runs at least once. From NotIn it takes two
            ' calls: one enters WAITING and the next returns False.
            Dim Completion As Boolean = True
            Do While (Completion)
                Call RtsRunToCompletion(Completion)
            Loop
            SMStarted = True
        End If
        ' Messages already in the queue are dispatched before time and change events. Each one
        ' runs its whole request, lock and completion loop included, before the next.
        GetQueue.DispatchAllExisting(Me)
        ' Inside this method CurrentTime names the parameter, which hides the field of the same
        ' name. SMStep is what copies the value into the field.
        SMStep(CurrentTime, TTL)
        RunChangeEvents()
    End Sub

    Public Sub RunChangeEvents()
        ' This receives each pass's result. The passes below run a fixed number of times whatever
        ' it says.
        Dim TheCompletion As Boolean
        TheCompletion = False
        ' Every ChgFlgN below is True only when its condition has just become true, measured
        ' against ChgFlgLastN from the previous call. Last False and now True gives True. True
        ' twice in a row gives False, so a value that holds is reported once and must fall and
        ' rise again to be reported again. On the very first call all last values are False, so
        ' every condition already true then counts as a rising edge.
        Dim ChgFlgNew17 As Boolean = (d81in_Local_Operation_Handover.GetLatchedValue = "Return handover from local operator")
        ' Flags 17 and 16 read the same input, d81in, against the return and allow texts. One
        ' change raises only one of them.
        ChgFlg17 = EvalTrigger(ChgFlgNew17, ChgFlgLast17)
        ' Example: d1in reads "Activated" and d3in reads "Protected", so this gives False. If d3in
        ' then changes to "Unprotected", it gives True, and with a last value of False, flag 2
        ' rises.
        Dim ChgFlgNew2 As Boolean = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And ((d3in_LCPF_Protection_State.GetLatchedValue = "Unprotected") Or (d3in_LCPF_Protection_State.GetLatchedValue = "Idle")))
        ChgFlg2 = EvalTrigger(ChgFlgNew2, ChgFlgLast2)
        Dim ChgFlgNew23 As Boolean = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
        ChgFlg23 = EvalTrigger(ChgFlgNew23, ChgFlgLast23)
        Dim ChgFlgNew14 As Boolean = (d7in_Detection_Element_Status.GetLatchedValue = "Occupied")
        ChgFlg14 = EvalTrigger(ChgFlgNew14, ChgFlgLast14)
        Dim ChgFlgNew25 As Boolean = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
        ' Flags 25 and 22 are both computed from this same test. The d6in guard in their reactions
        ' decides which of the two sends.
        ChgFlg25 = EvalTrigger(ChgFlgNew25, ChgFlgLast25)
        ' Any of these five link values raises flag 1. Moving between two of them, for example
        ' "READY_FOR_PDI" to "SUSPENDED", keeps the condition True and gives no new edge. Any
        ' other value, such as "ESTABLISHED" or an empty string, makes it False.
        Dim ChgFlgNew1 As Boolean = ((d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "SUSPENDED"))
        ChgFlg1 = EvalTrigger(ChgFlgNew1, ChgFlgLast1)
        ' Reaction 27 is the first one tested in RtsRunToCompletion. An activate request is
        ' therefore reported before any other report raised in the same call.
        Dim ChgFlgNew27 As Boolean = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to activate the level Crossing")
        ChgFlg27 = EvalTrigger(ChgFlgNew27, ChgFlgLast27)
        ' Flags 9 and 11 are negated conditions. They rise when the last of the three failure
        ' inputs stops carrying the failure text, that is, when the failure clears.
        Dim ChgFlgNew9 As Boolean = ((d61in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present"))
        ChgFlg9 = EvalTrigger(ChgFlgNew9, ChgFlgLast9)
        Dim ChgFlgNew16 As Boolean = (d81in_Local_Operation_Handover.GetLatchedValue = "Allow handover to local operator")
        ChgFlg16 = EvalTrigger(ChgFlgNew16, ChgFlgLast16)
        Dim ChgFlgNew11 As Boolean = ((d61in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present"))
        ChgFlg11 = EvalTrigger(ChgFlgNew11, ChgFlgLast11)
        ' Flags 20 and 21 compute the same condition, as do 18 and 19, 22 and 25, and 23 and 24.
        ' One input change therefore raises two flags, and the guards in RtsRunToCompletion on the
        ' other monitoring input let at most one of the pair send.
        Dim ChgFlgNew20 As Boolean = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
        ChgFlg20 = EvalTrigger(ChgFlgNew20, ChgFlgLast20)
        Dim ChgFlgNew22 As Boolean = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
        ChgFlg22 = EvalTrigger(ChgFlgNew22, ChgFlgLast22)
        Dim ChgFlgNew7 As Boolean = (d4in_Obstacle_Detection_Status.GetLatchedValue = "No obstacle in the conflict area")
        ' Flags 7 and 8 compare d4in with two different texts. A value that is neither makes both
        ' conditions False, and a later move to either text then counts as a rising edge.
        ChgFlg7 = EvalTrigger(ChgFlgNew7, ChgFlgLast7)
        ' Flag 28 needs one exact text. Example: d50in moving from "READY_FOR_PDI" to
        ' "ESTABLISHED" turns condition 1 False and condition 28 True in the same call, so only
        ' flag 28 rises.
        Dim ChgFlgNew28 As Boolean = (d50in_PDI_Connection_State.GetLatchedValue = "ESTABLISHED")
        ChgFlg28 = EvalTrigger(ChgFlgNew28, ChgFlgLast28)
        Dim ChgFlgNew4 As Boolean = (d1in_Receive_LC_State.GetLatchedValue = "Deactivated")
        ' Flags 4, 6 and 5 each compare d1in with a different text, so one d1in change raises at
        ' most one of them.
        ChgFlg4 = EvalTrigger(ChgFlgNew4, ChgFlgLast4)
        Dim ChgFlgNew6 As Boolean = (d1in_Receive_LC_State.GetLatchedValue = "Pre Activated")
        ChgFlg6 = EvalTrigger(ChgFlgNew6, ChgFlgLast6)
        ' Example: d61in already holds the critical text and d75in then gains it too. Condition 10
        ' was already True, so there is no new edge, and a second failing input adds no report.
        Dim ChgFlgNew10 As Boolean = ((d61in_LC_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A critical failure is present"))
        ChgFlg10 = EvalTrigger(ChgFlgNew10, ChgFlgLast10)
        Dim ChgFlgNew19 As Boolean = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
        ' Flags 19 and 18 use the same test. The d9in guard in their reactions decides which of
        ' the two sends.
        ChgFlg19 = EvalTrigger(ChgFlgNew19, ChgFlgLast19)
        Dim ChgFlgNew13 As Boolean = (d7in_Detection_Element_Status.GetLatchedValue = "Failed")
        ChgFlg13 = EvalTrigger(ChgFlgNew13, ChgFlgLast13)
        Dim ChgFlgNew24 As Boolean = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
        ChgFlg24 = EvalTrigger(ChgFlgNew24, ChgFlgLast24)
        Dim ChgFlgNew12 As Boolean = ((d61in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present"))
        ChgFlg12 = EvalTrigger(ChgFlgNew12, ChgFlgLast12)
        Dim ChgFlgNew26 As Boolean = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to deactivate the level Crossing")
        ChgFlg26 = EvalTrigger(ChgFlgNew26, ChgFlgLast26)
        Dim ChgFlgNew18 As Boolean = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
        ChgFlg18 = EvalTrigger(ChgFlgNew18, ChgFlgLast18)
        Dim ChgFlgNew21 As Boolean = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
        ChgFlg21 = EvalTrigger(ChgFlgNew21, ChgFlgLast21)
        Dim ChgFlgNew15 As Boolean = (d7in_Detection_Element_Status.GetLatchedValue = "Vacant")
        ' Vacant, Occupied and Failed must match exactly. Any other d7in text leaves flags 15, 14
        ' and 13 all unraised.
        ChgFlg15 = EvalTrigger(ChgFlgNew15, ChgFlgLast15)
        Dim ChgFlgNew5 As Boolean = (d1in_Receive_LC_State.GetLatchedValue = "Isolated")
        ChgFlg5 = EvalTrigger(ChgFlgNew5, ChgFlgLast5)
        Dim ChgFlgNew3 As Boolean = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And (d3in_LCPF_Protection_State.GetLatchedValue = "Protected"))
        ' Flag 3 needs both inputs. It rises when the second of the two reaches its value,
        ' whichever input changes last.
        ChgFlg3 = EvalTrigger(ChgFlgNew3, ChgFlgLast3)
        Dim ChgFlgNew8 As Boolean = (d4in_Obstacle_Detection_Status.GetLatchedValue = "Obstacle detected in the conflict area")
        ChgFlg8 = EvalTrigger(ChgFlgNew8, ChgFlgLast8)
        ' Emptied before the passes so every state may react again. Any state entered or left
        ' during them adds its id, and SenseTrigger then refuses further reactions in that state
        ' until the list is emptied again.
        OperatedStates = ""
        ' Twenty-eight passes, one for each change flag. Each pass takes at most one transition,
        ' and every transition either clears its own flag or records a state id that blocks it, so
        ' no flag fires twice here and 28 passes drain them all. Adding a flag means adding a
        ' pass. Reactions come out in the priority order of RtsRunToCompletion, not the order the
        ' flags were computed above. If in one step d1in becomes "Deactivated" and an obstacle is
        ' detected, the obstacle report (flag 8) is sent before the functional status (flag 4).
        RtsRunToCompletion(TheCompletion, True)
        ' Every pass sees the flags and OperatedStates left by the pass before it. A reaction sent
        ' earlier is gone because its flag was cleared, and a state change is blocked because its
        ' id was recorded.
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        RtsRunToCompletion(TheCompletion, True)
        ' This is the last of the 28 passes. A flag still True after it found its state inactive,
        ' failed its guard, or was blocked by a recorded id. Only the input-port loop below can
        ' still act on it before the flags are cleared.
        RtsRunToCompletion(TheCompletion, True)
        ' Last values are stored only after all passes, so edges in the next call are measured
        ' against this call's inputs whatever the passes did.
        ChgFlgLast17 = ChgFlgNew17
        ChgFlgLast2 = ChgFlgNew2
        ChgFlgLast23 = ChgFlgNew23
        ChgFlgLast14 = ChgFlgNew14
        ChgFlgLast25 = ChgFlgNew25
        ' Flag 1's last value is stored even when no leave happened, for example while the top
        ' level was WAITING. A link value that holds does not raise flag 1 again in later calls.
        ChgFlgLast1 = ChgFlgNew1
        ChgFlgLast27 = ChgFlgNew27
        ChgFlgLast9 = ChgFlgNew9
        ChgFlgLast16 = ChgFlgNew16
        ChgFlgLast11 = ChgFlgNew11
        ChgFlgLast20 = ChgFlgNew20
        ChgFlgLast22 = ChgFlgNew22
        ChgFlgLast7 = ChgFlgNew7
        ' This applies whether the top level was NotIn, WAITING or already
        ' SENDING_LEVEL_CROSSING_REPORTS during the passes. An "ESTABLISHED" that could not act is
        ' not retried through this stored value.
        ChgFlgLast28 = ChgFlgNew28
        ChgFlgLast4 = ChgFlgNew4
        ChgFlgLast6 = ChgFlgNew6
        ChgFlgLast10 = ChgFlgNew10
        ChgFlgLast19 = ChgFlgNew19
        ChgFlgLast13 = ChgFlgNew13
        ChgFlgLast24 = ChgFlgNew24
        ChgFlgLast12 = ChgFlgNew12
        ChgFlgLast26 = ChgFlgNew26
        ChgFlgLast18 = ChgFlgNew18
        ChgFlgLast21 = ChgFlgNew21
        ChgFlgLast15 = ChgFlgNew15
        ChgFlgLast5 = ChgFlgNew5
        ChgFlgLast3 = ChgFlgNew3
        ChgFlgLast8 = ChgFlgNew8
        ' Repeats as long as any input port reports something to decrement. In each round every
        ' condition is read twice: once between MaskInPorts(True) and MaskInPorts(False) as
        ' Current, and once after as Next.
        Do While (DecrementInPorts())
            ' Masking is on only for the Current readings. It is switched off before the Next
            ' readings and stays off when the round ends.
            MaskInPorts(True)
            ' Current
            Dim ChgFlgLast17Current As Boolean
            ' Each Current test repeats the exact expression used for the same flag at the top of
            ' this method, so Current and Next can be compared value by value. Every local in the
            ' round is assigned before it is read, so the VB rule that locals declared in a loop
            ' keep their value between iterations has no effect here.
            ChgFlgLast17Current = (d81in_Local_Operation_Handover.GetLatchedValue = "Return handover from local operator")
            Dim ChgFlgLast2Current As Boolean
            ChgFlgLast2Current = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And ((d3in_LCPF_Protection_State.GetLatchedValue = "Unprotected") Or (d3in_LCPF_Protection_State.GetLatchedValue = "Idle")))
            Dim ChgFlgLast23Current As Boolean
            ChgFlgLast23Current = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
            Dim ChgFlgLast14Current As Boolean
            ChgFlgLast14Current = (d7in_Detection_Element_Status.GetLatchedValue = "Occupied")
            Dim ChgFlgLast25Current As Boolean
            ChgFlgLast25Current = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
            Dim ChgFlgLast1Current As Boolean
            ChgFlgLast1Current = ((d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "SUSPENDED"))
            Dim ChgFlgLast27Current As Boolean
            ChgFlgLast27Current = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to activate the level Crossing")
            Dim ChgFlgLast9Current As Boolean
            ChgFlgLast9Current = ((d61in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present"))
            Dim ChgFlgLast16Current As Boolean
            ChgFlgLast16Current = (d81in_Local_Operation_Handover.GetLatchedValue = "Allow handover to local operator")
            Dim ChgFlgLast11Current As Boolean
            ChgFlgLast11Current = ((d61in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present"))
            Dim ChgFlgLast20Current As Boolean
            ChgFlgLast20Current = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
            Dim ChgFlgLast22Current As Boolean
            ChgFlgLast22Current = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
            Dim ChgFlgLast7Current As Boolean
            ChgFlgLast7Current = (d4in_Obstacle_Detection_Status.GetLatchedValue = "No obstacle in the conflict area")
            Dim ChgFlgLast28Current As Boolean
            ChgFlgLast28Current = (d50in_PDI_Connection_State.GetLatchedValue = "ESTABLISHED")
            Dim ChgFlgLast4Current As Boolean
            ChgFlgLast4Current = (d1in_Receive_LC_State.GetLatchedValue = "Deactivated")
            Dim ChgFlgLast6Current As Boolean
            ChgFlgLast6Current = (d1in_Receive_LC_State.GetLatchedValue = "Pre Activated")
            Dim ChgFlgLast10Current As Boolean
            ChgFlgLast10Current = ((d61in_LC_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A critical failure is present"))
            Dim ChgFlgLast19Current As Boolean
            ChgFlgLast19Current = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
            Dim ChgFlgLast13Current As Boolean
            ChgFlgLast13Current = (d7in_Detection_Element_Status.GetLatchedValue = "Failed")
            Dim ChgFlgLast24Current As Boolean
            ChgFlgLast24Current = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
            Dim ChgFlgLast12Current As Boolean
            ChgFlgLast12Current = ((d61in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present"))
            Dim ChgFlgLast26Current As Boolean
            ChgFlgLast26Current = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to deactivate the level Crossing")
            Dim ChgFlgLast18Current As Boolean
            ChgFlgLast18Current = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
            Dim ChgFlgLast21Current As Boolean
            ChgFlgLast21Current = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
            Dim ChgFlgLast15Current As Boolean
            ChgFlgLast15Current = (d7in_Detection_Element_Status.GetLatchedValue = "Vacant")
            Dim ChgFlgLast5Current As Boolean
            ChgFlgLast5Current = (d1in_Receive_LC_State.GetLatchedValue = "Isolated")
            Dim ChgFlgLast3Current As Boolean
            ChgFlgLast3Current = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And (d3in_LCPF_Protection_State.GetLatchedValue = "Protected"))
            Dim ChgFlgLast8Current As Boolean
            ChgFlgLast8Current = (d4in_Obstacle_Detection_Status.GetLatchedValue = "Obstacle detected in the conflict area")
            MaskInPorts(False)
            ' Next
            Dim ChgFlgLast17Next As Boolean
            ' Next readings use the same expressions again, now with the ports unmasked.
            ' ChgFlgLastN fields are not updated anywhere in this loop, so the next call still
            ' measures edges against the values stored before it.
            ChgFlgLast17Next = (d81in_Local_Operation_Handover.GetLatchedValue = "Return handover from local operator")
            Dim ChgFlgLast2Next As Boolean
            ChgFlgLast2Next = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And ((d3in_LCPF_Protection_State.GetLatchedValue = "Unprotected") Or (d3in_LCPF_Protection_State.GetLatchedValue = "Idle")))
            Dim ChgFlgLast23Next As Boolean
            ChgFlgLast23Next = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
            Dim ChgFlgLast14Next As Boolean
            ChgFlgLast14Next = (d7in_Detection_Element_Status.GetLatchedValue = "Occupied")
            Dim ChgFlgLast25Next As Boolean
            ChgFlgLast25Next = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
            Dim ChgFlgLast1Next As Boolean
            ChgFlgLast1Next = ((d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI_NO_SCP") Or (d50in_PDI_Connection_State.GetLatchedValue = "NOT_READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "READY_FOR_PDI") Or (d50in_PDI_Connection_State.GetLatchedValue = "SUSPENDED"))
            Dim ChgFlgLast27Next As Boolean
            ChgFlgLast27Next = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to activate the level Crossing")
            Dim ChgFlgLast9Next As Boolean
            ChgFlgLast9Next = ((d61in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present"))
            Dim ChgFlgLast16Next As Boolean
            ChgFlgLast16Next = (d81in_Local_Operation_Handover.GetLatchedValue = "Allow handover to local operator")
            Dim ChgFlgLast11Next As Boolean
            ChgFlgLast11Next = ((d61in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d62in_LCPF_Failure_Status.GetLatchedValue <> "A non critical failure is present") And (d75in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present"))
            Dim ChgFlgLast20Next As Boolean
            ChgFlgLast20Next = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
            Dim ChgFlgLast22Next As Boolean
            ChgFlgLast22Next = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1")
            Dim ChgFlgLast7Next As Boolean
            ChgFlgLast7Next = (d4in_Obstacle_Detection_Status.GetLatchedValue = "No obstacle in the conflict area")
            Dim ChgFlgLast28Next As Boolean
            ChgFlgLast28Next = (d50in_PDI_Connection_State.GetLatchedValue = "ESTABLISHED")
            Dim ChgFlgLast4Next As Boolean
            ChgFlgLast4Next = (d1in_Receive_LC_State.GetLatchedValue = "Deactivated")
            Dim ChgFlgLast6Next As Boolean
            ChgFlgLast6Next = (d1in_Receive_LC_State.GetLatchedValue = "Pre Activated")
            Dim ChgFlgLast10Next As Boolean
            ChgFlgLast10Next = ((d61in_LC_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A critical failure is present"))
            Dim ChgFlgLast19Next As Boolean
            ChgFlgLast19Next = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
            Dim ChgFlgLast13Next As Boolean
            ChgFlgLast13Next = (d7in_Detection_Element_Status.GetLatchedValue = "Failed")
            Dim ChgFlgLast24Next As Boolean
            ChgFlgLast24Next = (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 2")
            Dim ChgFlgLast12Next As Boolean
            ChgFlgLast12Next = ((d61in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present"))
            Dim ChgFlgLast26Next As Boolean
            ChgFlgLast26Next = (d82in_Local_Operation_Handover.GetLatchedValue = "Request to deactivate the level Crossing")
            Dim ChgFlgLast18Next As Boolean
            ChgFlgLast18Next = (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred")
            Dim ChgFlgLast21Next As Boolean
            ChgFlgLast21Next = (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun")
            Dim ChgFlgLast15Next As Boolean
            ChgFlgLast15Next = (d7in_Detection_Element_Status.GetLatchedValue = "Vacant")
            Dim ChgFlgLast5Next As Boolean
            ChgFlgLast5Next = (d1in_Receive_LC_State.GetLatchedValue = "Isolated")
            Dim ChgFlgLast3Next As Boolean
            ChgFlgLast3Next = ((d1in_Receive_LC_State.GetLatchedValue = "Activated") And (d3in_LCPF_Protection_State.GetLatchedValue = "Protected"))
            Dim ChgFlgLast8Next As Boolean
            ChgFlgLast8Next = (d4in_Obstacle_Detection_Status.GetLatchedValue = "Obstacle detected in the conflict area")


            ' The live flags are copied first because each If below overwrites all 28 of them. The
            ' tests read these copies, so an earlier If in the same round does not hide a later
            ' flag.
            Dim ChgFlg17CurrentNext As Boolean
            ' In the first round these copies read the flags left by the 28 passes. In later
            ' rounds they read what the previous round left: after an If, only that If's flag can
            ' still be True, and only if its single pass did not clear it. A region reaction sent
            ' in one round therefore cannot pass again in the next.
            ChgFlg17CurrentNext = ChgFlg17
            Dim ChgFlg2CurrentNext As Boolean
            ChgFlg2CurrentNext = ChgFlg2
            Dim ChgFlg23CurrentNext As Boolean
            ChgFlg23CurrentNext = ChgFlg23
            Dim ChgFlg14CurrentNext As Boolean
            ChgFlg14CurrentNext = ChgFlg14
            Dim ChgFlg25CurrentNext As Boolean
            ChgFlg25CurrentNext = ChgFlg25
            Dim ChgFlg1CurrentNext As Boolean
            ' The leave does not clear flag 1, so a copy taken in a later round may still be True.
            ' If that If passes again, its pass finds WAITING and takes nothing on flag 1.
            ChgFlg1CurrentNext = ChgFlg1
            Dim ChgFlg27CurrentNext As Boolean
            ChgFlg27CurrentNext = ChgFlg27
            Dim ChgFlg9CurrentNext As Boolean
            ChgFlg9CurrentNext = ChgFlg9
            Dim ChgFlg16CurrentNext As Boolean
            ChgFlg16CurrentNext = ChgFlg16
            Dim ChgFlg11CurrentNext As Boolean
            ChgFlg11CurrentNext = ChgFlg11
            Dim ChgFlg20CurrentNext As Boolean
            ChgFlg20CurrentNext = ChgFlg20
            Dim ChgFlg22CurrentNext As Boolean
            ChgFlg22CurrentNext = ChgFlg22
            Dim ChgFlg7CurrentNext As Boolean
            ChgFlg7CurrentNext = ChgFlg7
            Dim ChgFlg28CurrentNext As Boolean
            ' The move to SENDING_LEVEL_CROSSING_REPORTS does not clear flag 28 either. A repeat
            ' of its If finds that state, where no flag 28 test applies, so nothing happens.
            ChgFlg28CurrentNext = ChgFlg28
            Dim ChgFlg4CurrentNext As Boolean
            ChgFlg4CurrentNext = ChgFlg4
            Dim ChgFlg6CurrentNext As Boolean
            ChgFlg6CurrentNext = ChgFlg6
            Dim ChgFlg10CurrentNext As Boolean
            ChgFlg10CurrentNext = ChgFlg10
            Dim ChgFlg19CurrentNext As Boolean
            ChgFlg19CurrentNext = ChgFlg19
            Dim ChgFlg13CurrentNext As Boolean
            ChgFlg13CurrentNext = ChgFlg13
            Dim ChgFlg24CurrentNext As Boolean
            ChgFlg24CurrentNext = ChgFlg24
            Dim ChgFlg12CurrentNext As Boolean
            ChgFlg12CurrentNext = ChgFlg12
            Dim ChgFlg26CurrentNext As Boolean
            ChgFlg26CurrentNext = ChgFlg26
            Dim ChgFlg18CurrentNext As Boolean
            ChgFlg18CurrentNext = ChgFlg18
            Dim ChgFlg21CurrentNext As Boolean
            ChgFlg21CurrentNext = ChgFlg21
            Dim ChgFlg15CurrentNext As Boolean
            ChgFlg15CurrentNext = ChgFlg15
            Dim ChgFlg5CurrentNext As Boolean
            ChgFlg5CurrentNext = ChgFlg5
            Dim ChgFlg3CurrentNext As Boolean
            ChgFlg3CurrentNext = ChgFlg3
            Dim ChgFlg8CurrentNext As Boolean
            ChgFlg8CurrentNext = ChgFlg8
            ' A flag fires in this round only if three things hold: it was raised in this call,
            ' its condition was false in the masked reading, and it is true in the unmasked one.
            ' It then runs alone. Every other flag is cleared and the state list is emptied, so
            ' the single pass can take only this reaction. Example: flag 8 is set and the obstacle
            ' text is absent while masked but present unmasked, so only the obstacle report is
            ' sent.
            If ((ChgFlg17CurrentNext) And (ChgFlgLast17Next) And (Not ChgFlgLast17Current)) Then
                ChgFlg17 = True
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                ' Emptying the list lets this reaction fire even if its state was entered earlier
                ' in the call. Example: flag 28 enters SENDING_LEVEL_CROSSING_REPORTS in the main
                ' passes, which blocks a handover return that rose in the same call. Here flag 17
                ' runs alone and the return message is sent.
                OperatedStates = ""
                ' With a single flag set, this one pass can take at most one transition. From
                ' NotIn it is the initial transition, and the flag's own reaction waits.
                RtsRunToCompletion(TheCompletion, True)
            End If
            ' The Ifs run in the order the flags were computed at the top, 17, 2, 23 and so on
            ' down to 8, not in the priority order of RtsRunToCompletion. When several pass in one
            ' round, their reports go out in this If order.
            If ((ChgFlg2CurrentNext) And (ChgFlgLast2Next) And (Not ChgFlgLast2Current)) Then
                ChgFlg17 = False
                ChgFlg2 = True
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg23CurrentNext) And (ChgFlgLast23Next) And (Not ChgFlgLast23Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = True
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                ' The pass still applies flag 23's d6in guard. With d6in reading an overrun,
                ' nothing is sent for it in this round.
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg14CurrentNext) And (ChgFlgLast14Next) And (Not ChgFlgLast14Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = True
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg25CurrentNext) And (ChgFlgLast25Next) And (Not ChgFlgLast25Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = True
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                ' Flag 25's pass also keeps its d6in guard, so this round sends only when d6in
                ' reads "No Closure timer overrun".
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg1CurrentNext) And (ChgFlgLast1Next) And (Not ChgFlgLast1Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ' A pass on flag 1 acts only while the top level holds
                ' SENDING_LEVEL_CROSSING_REPORTS. In WAITING it takes nothing.
                ChgFlg1 = True
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg27CurrentNext) And (ChgFlgLast27Next) And (Not ChgFlgLast27Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = True
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg9CurrentNext) And (ChgFlgLast9Next) And (Not ChgFlgLast9Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = True
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg16CurrentNext) And (ChgFlgLast16Next) And (Not ChgFlgLast16Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = True
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg11CurrentNext) And (ChgFlgLast11Next) And (Not ChgFlgLast11Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = True
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg20CurrentNext) And (ChgFlgLast20Next) And (Not ChgFlgLast20Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = True
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg22CurrentNext) And (ChgFlgLast22Next) And (Not ChgFlgLast22Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = True
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg7CurrentNext) And (ChgFlgLast7Next) And (Not ChgFlgLast7Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = True
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg28CurrentNext) And (ChgFlgLast28Next) And (Not ChgFlgLast28Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ' A pass on flag 28 acts only in WAITING. It enters SENDING_LEVEL_CROSSING_REPORTS
                ' and every region default, and flag 28 stays True afterwards because that change
                ' does not clear it.
                ChgFlg28 = True
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg4CurrentNext) And (ChgFlgLast4Next) And (Not ChgFlgLast4Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = True
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg6CurrentNext) And (ChgFlgLast6Next) And (Not ChgFlgLast6Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = True
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg10CurrentNext) And (ChgFlgLast10Next) And (Not ChgFlgLast10Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = True
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg19CurrentNext) And (ChgFlgLast19Next) And (Not ChgFlgLast19Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = True
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg13CurrentNext) And (ChgFlgLast13Next) And (Not ChgFlgLast13Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = True
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg24CurrentNext) And (ChgFlgLast24Next) And (Not ChgFlgLast24Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = True
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg12CurrentNext) And (ChgFlgLast12Next) And (Not ChgFlgLast12Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = True
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg26CurrentNext) And (ChgFlgLast26Next) And (Not ChgFlgLast26Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = True
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg18CurrentNext) And (ChgFlgLast18Next) And (Not ChgFlgLast18Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = True
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg21CurrentNext) And (ChgFlgLast21Next) And (Not ChgFlgLast21Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = True
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg15CurrentNext) And (ChgFlgLast15Next) And (Not ChgFlgLast15Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = True
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg5CurrentNext) And (ChgFlgLast5Next) And (Not ChgFlgLast5Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = True
                ChgFlg3 = False
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg3CurrentNext) And (ChgFlgLast3Next) And (Not ChgFlgLast3Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = True
                ChgFlg8 = False
                OperatedStates = ""
                RtsRunToCompletion(TheCompletion, True)
            End If
            If ((ChgFlg8CurrentNext) And (ChgFlgLast8Next) And (Not ChgFlgLast8Current)) Then
                ChgFlg17 = False
                ChgFlg2 = False
                ChgFlg23 = False
                ChgFlg14 = False
                ChgFlg25 = False
                ChgFlg1 = False
                ChgFlg27 = False
                ChgFlg9 = False
                ChgFlg16 = False
                ChgFlg11 = False
                ChgFlg20 = False
                ChgFlg22 = False
                ChgFlg7 = False
                ChgFlg28 = False
                ChgFlg4 = False
                ChgFlg6 = False
                ChgFlg10 = False
                ChgFlg19 = False
                ChgFlg13 = False
                ChgFlg24 = False
                ChgFlg12 = False
                ChgFlg26 = False
                ChgFlg18 = False
                ChgFlg21 = False
                ChgFlg15 = False
                ChgFlg5 = False
                ChgFlg3 = False
                ChgFlg8 = True
                OperatedStates = ""
                ' Flag 8 is the last If of each round. Its pass can change the flags that the next
                ' round's copies will read.
                RtsRunToCompletion(TheCompletion, True)
            End If
        Loop
        ' All flags are cleared at the end so no edge survives into the next call. They are only
        ' meaningful while this method runs.
        ChgFlg17 = False
        ' Example: d7in turns to "Occupied" while the top level is WAITING. Flag 14 stays True
        ' through every pass and is cleared here, and the stored last value keeps it from rising
        ' again. Unless the port loop picked it up, that occupancy is reported by a change event
        ' only after d7in leaves "Occupied" and returns.
        ChgFlg2 = False
        ChgFlg23 = False
        ChgFlg14 = False
        ChgFlg25 = False
        ChgFlg1 = False
        ChgFlg27 = False
        ChgFlg9 = False
        ChgFlg16 = False
        ChgFlg11 = False
        ChgFlg20 = False
        ChgFlg22 = False
        ChgFlg7 = False
        ChgFlg28 = False
        ChgFlg4 = False
        ChgFlg6 = False
        ChgFlg10 = False
        ChgFlg19 = False
        ChgFlg13 = False
        ChgFlg24 = False
        ChgFlg12 = False
        ChgFlg26 = False
        ChgFlg18 = False
        ChgFlg21 = False
        ChgFlg15 = False
        ChgFlg5 = False
        ChgFlg3 = False
        ChgFlg8 = False
    End Sub

    ''' <summary>
    ''' True only when all three hold: change events are active, the state id with its "|"
    ''' terminator is not yet in OperatedStates, and the flag is set. The terminator keeps one id
    ''' from matching another id that merely starts with it.
    ''' </summary>
    Private Function SenseTrigger(ByVal ExprValue As Boolean, ByVal ChangeEventActive As Boolean, ByVal ThisState As String) As Boolean
        Dim RetVal As Boolean
        RetVal = False
        ' When ChangeEventActive is False the function returns False without reading the flag or
        ' the state list.
        If ((ChangeEventActive)) Then
            ' Example: after WAITING is entered, OperatedStates holds
            ' "850cd2f6-f7f5-4d6c-9cbf-4f3e9d619974|". With ThisState set to that id, Contains
            ' finds it and the function returns False even though ChgFlg28 is True.
            If (Not (OperatedStates.Contains(ThisState & "|"))) Then
                ' ExprValue is a flag passed by value, so this function cannot clear it. Each
                ' reaction clears its own flag after sending.
                If ((ExprValue)) Then
                    RetVal = True
                End If
            End If
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Rising edge only: True when ExprValue is True and LastExprValue is False.
    ''' </summary>
    Function EvalTrigger(ByVal ExprValue As Boolean, ByVal LastExprValue As Boolean) As Boolean
        Dim RetVal As Boolean = False
        ' Example over four calls with the condition True, True, False, True, and each last value
        ' taken from the call before: the results are True, False, False, True.
        If ((ExprValue)) And ((Not LastExprValue)) Then
            RetVal = True
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' VB Or evaluates both sides, so Decrement is called on all twelve input ports every time,
    ''' even after one has returned True. OrElse would skip the rest.
    ''' </summary>
    Function DecrementInPorts() As Boolean
        Dim RetVal As Boolean = False
        ' The ports are walked in a fixed order: d1in, d3in, d4in, d50in, d61in, d62in, d6in,
        ' d75in, d7in, d81in, d82in, d9in. The result is True when any of the twelve returns True.
        RetVal = (RetVal) Or (d1in_Receive_LC_State.Decrement())
        RetVal = (RetVal) Or (d3in_LCPF_Protection_State.Decrement())
        RetVal = (RetVal) Or (d4in_Obstacle_Detection_Status.Decrement())
        RetVal = (RetVal) Or (d50in_PDI_Connection_State.Decrement())
        RetVal = (RetVal) Or (d61in_LC_Failure_Status.Decrement())
        RetVal = (RetVal) Or (d62in_LCPF_Failure_Status.Decrement())
        RetVal = (RetVal) Or (d6in_LC_Monitoring_Status.Decrement())
        RetVal = (RetVal) Or (d75in_LC_Failure_Status.Decrement())
        RetVal = (RetVal) Or (d7in_Detection_Element_Status.Decrement())
        RetVal = (RetVal) Or (d81in_Local_Operation_Handover.Decrement())
        RetVal = (RetVal) Or (d82in_Local_Operation_Handover.Decrement())
        RetVal = (RetVal) Or (d9in_Changed_Monitoring_State.Decrement())
        ' When every port returns False, the port loop in RunChangeEvents does not run at all.
        Return RetVal
    End Function

    ''' <summary>
    ''' Acts on the same twelve input ports DecrementInPorts walks; the output ports are not masked.
    ''' </summary>
    Sub MaskInPorts(ByVal What As Boolean)
        ' This is called with True and then False once per round of the port loop in
        ' RunChangeEvents. The Current readings fall between the two calls.
        d1in_Receive_LC_State.Mask(What)
        d3in_LCPF_Protection_State.Mask(What)
        d4in_Obstacle_Detection_Status.Mask(What)
        d50in_PDI_Connection_State.Mask(What)
        d61in_LC_Failure_Status.Mask(What)
        d62in_LCPF_Failure_Status.Mask(What)
        d6in_LC_Monitoring_Status.Mask(What)
        d75in_LC_Failure_Status.Mask(What)
        d7in_Detection_Element_Status.Mask(What)
        d81in_Local_Operation_Handover.Mask(What)
        d82in_Local_Operation_Handover.Mask(What)
        d9in_Changed_Monitoring_State.Mask(What)
    End Sub

    Public Overridable Function GetQueue() As SMSupport.SMQueue
        ' SMQueueStep reaches the queue only through GetQueue. Because the method is Overridable,
        ' a derived class can return a different queue.
        Return TheQueue
    End Function

    Protected Class F_SCI_LC_ReportSMQueue
        Inherits SMSupport.SMQueue
        ''' <summary>
        ''' Sender is stored for every message before the id test. Only id 5 is handled; any other
        ''' message is dropped without reply.
        ''' </summary>
        Public Overrides Sub DispatchOne(ByVal Target As SMSupport.SMQueued, ByVal Msg As SMSupport.SMMessage)
            Dim TargetInstance As F_SCI_LC_Report
            ' CType raises InvalidCastException if Target is not an F_SCI_LC_Report, and that
            ' happens before Sender is stored.
            TargetInstance = CType(Target, F_SCI_LC_Report)
            ' Sender holds the sender of the latest message dispatched here, whether or not its id
            ' is handled.
            TargetInstance.Sender = Msg.GetSender
            ' Only id 5 has a Case, and there is no Case Else.
            Select Case Msg.GetId
                Case 5
                    ' The whole request, with its lock and completion loop, finishes before the
                    ' next queued message is dispatched.
                    TargetInstance.RtsStart_Status_Report()
            End Select
        End Sub

    End Class

#End Region 'State/Event Declarations

    ''' <summary>
    ''' This adds nothing to TypeConverterBase. The attribute methods call the base's shared
    ''' ConvertToString and ConvertFromString directly.
    ''' </summary>
    Public Class TypeConverter
        Inherits SMSupport.TypeConverterBase
    End Class

End Class

End Namespace

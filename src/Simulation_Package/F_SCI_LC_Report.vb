' Acts as a queued state machine that turns the latched text values of its string input ports into
' typed level crossing report messages. cOp3_Status_Report reads the latched inputs and sends six
' messages in a fixed order on P2out: functional status, obstacle status, two failure-status
' messages, monitoring status and detection element status. It then sends Status_Report_Completed
' on p3inout. cOp1_Critical_Failure and cOp2_Non_Critical_Failure each fold the three failure
' inputs into one state, which fills the other half of each failure message. The state fields
' record the active state of the main region and of eight report regions.
Option Strict Off
Option Explicit On

Imports SySimFWK
Imports SimSupport.SimPrimitives

Namespace Simulation_Package

<System.ComponentModel.ToolboxItem(False)>
Partial Public Class F_SCI_LC_Report
    Inherits SMSupport.SMQueued

#Region "State/Event Declarations"
    '  Core attributes
    Private RtsCurrent_F_SCI_LC_Report As RtsF_SCI_LC_Report_States
    ''' <summary>
    ''' Each region field below holds the active state of one report region, typed by its own enum,
    ''' and each of those enums also has a NotIn member.
    ''' </summary>
    Private RtsCurrent_REPORT_FUNCTIONAL_STATUS As RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States
    Private RtsCurrent_REPORT_OBSTACLE_DETECTION_STATUS As RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States
    Private RtsCurrent_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE As RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States
    Private RtsCurrent_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE As RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States
    Private RtsCurrent_REPORT_DETECTION_ELEMENT_STATUS As RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States
    Private RtsCurrent_REPORT_LOCAL_HANDOVER As RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States
    Private RtsCurrent_REPORT_MONITORING_PARAMETER As RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States
    Private RtsCurrent_REPORT_REQUEST_BY_LOCAL_OPERATOR As RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States
    Private RtsBusy As SMSupport.RtsSemaphore
    ''' <summary>
    ''' The main region has two working states plus the NotIn member.
    ''' </summary>
    Enum RtsF_SCI_LC_Report_States
        RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS
        RtsF_SCI_LC_Report_States_WAITING
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_Report_States_NotIn_F_SCI_LC_Report
    End Enum

    ''' <summary>
    ''' This is the only region enum with a second working member, Atomic_State, alongside its named
    ''' report state.
    ''' </summary>
    Enum RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States
        RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_FUNCTIONAL_STATUS
        '  fictive state, default entered immediately
        RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_Atomic_State
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_FUNCTIONAL_STATUS_States_NotIn_REPORT_FUNCTIONAL_STATUS
    End Enum

    ''' <summary>
    ''' The remaining region enums each have exactly one working state plus the NotIn member.
    ''' </summary>
    Enum RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States
        RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_OBSTACLE_IN_CONFLICT_AREA
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_OBSTACLE_DETECTION_STATUS_States_NotIn_REPORT_OBSTACLE_DETECTION_STATUS
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States
        RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_CRITICAL_FAILURE
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_CRITICAL_FAILURE
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States
        RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NON_CRITICAL_FAILURE
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE_States_NotIn_REPORT_LEVEL_CROSSING_NON_CRITICAL_FAILURE
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States
        RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_DETECTION_ELEMENT_STATUS
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_DETECTION_ELEMENT_STATUS_States_NotIn_REPORT_DETECTION_ELEMENT_STATUS
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States
        RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_ALLOW_OR_RETURN_HANDOVER
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_LOCAL_HANDOVER_States_NotIn_REPORT_LOCAL_HANDOVER
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States
        RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_REPORT_CLOSURE_TIMER_OVERUN
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_MONITORING_PARAMETER_States_NotIn_REPORT_MONITORING_PARAMETER
    End Enum

    Enum RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States
        RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_REQUEST_TO_ACTIVATE_OR_DEACTIVATE
        '  Dummy state that is active before initialization completes.
        RtsF_SCI_LC_ReportREPORT_REQUEST_BY_LOCAL_OPERATOR_States_NotIn_REPORT_REQUEST_BY_LOCAL_OPERATOR
    End Enum

    ''' <summary>
    ''' Change flags are declared in pairs, a current flag and a Last flag, for each index from 1 to
    ''' 28, in no numeric order.
    ''' </summary>
    Private ChgFlgLast17 As Boolean
    Private ChgFlg17 As Boolean
    Private ChgFlgLast2 As Boolean
    Private ChgFlg2 As Boolean
    Private ChgFlgLast23 As Boolean
    Private ChgFlg23 As Boolean
    Private ChgFlgLast14 As Boolean
    Private ChgFlg14 As Boolean
    Private ChgFlgLast25 As Boolean
    Private ChgFlg25 As Boolean
    Private ChgFlgLast1 As Boolean
    Private ChgFlg1 As Boolean
    Private ChgFlgLast27 As Boolean
    Private ChgFlg27 As Boolean
    Private ChgFlgLast9 As Boolean
    Private ChgFlg9 As Boolean
    Private ChgFlgLast16 As Boolean
    Private ChgFlg16 As Boolean
    Private ChgFlgLast11 As Boolean
    Private ChgFlg11 As Boolean
    Private ChgFlgLast20 As Boolean
    Private ChgFlg20 As Boolean
    Private ChgFlgLast22 As Boolean
    Private ChgFlg22 As Boolean
    Private ChgFlgLast7 As Boolean
    Private ChgFlg7 As Boolean
    Private ChgFlgLast28 As Boolean
    Private ChgFlg28 As Boolean
    Private ChgFlgLast4 As Boolean
    Private ChgFlg4 As Boolean
    Private ChgFlgLast6 As Boolean
    Private ChgFlg6 As Boolean
    Private ChgFlgLast10 As Boolean
    Private ChgFlg10 As Boolean
    Private ChgFlgLast19 As Boolean
    Private ChgFlg19 As Boolean
    Private ChgFlgLast13 As Boolean
    Private ChgFlg13 As Boolean
    Private ChgFlgLast24 As Boolean
    Private ChgFlg24 As Boolean
    Private ChgFlgLast12 As Boolean
    Private ChgFlg12 As Boolean
    Private ChgFlgLast26 As Boolean
    Private ChgFlg26 As Boolean
    Private ChgFlgLast18 As Boolean
    Private ChgFlg18 As Boolean
    Private ChgFlgLast21 As Boolean
    Private ChgFlg21 As Boolean
    Private ChgFlgLast15 As Boolean
    Private ChgFlg15 As Boolean
    Private ChgFlgLast5 As Boolean
    Private ChgFlg5 As Boolean
    Private ChgFlgLast3 As Boolean
    Private ChgFlg3 As Boolean
    Private ChgFlgLast8 As Boolean
    Private ChgFlg8 As Boolean

    Private Const TickDivider As Single = 0.05F
    Private CurrentTime As SMSupport.Time
    Private OperatedStates As String = ""
    Private SMStarted As Boolean
    Protected Sender As Object
    ''' <summary>
    ''' Each instance creates its own queue when it is constructed, so queued events are never
    ''' shared between instances.
    ''' </summary>
    Private TheQueue As F_SCI_LC_ReportSMQueue = New F_SCI_LC_ReportSMQueue
    ''' <summary>
    ''' Declared WithEvents so that events raised by the device core can be bound with Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents SimCore As SySimFWK.OSimDeviceCore
    ''' <summary>
    ''' The string input ports are read only through GetLatchedValue and compared as exact text, so
    ''' a value that differs in spelling, spacing or case matches no branch and takes the Else path
    ''' of each test.
    ''' </summary>
    Protected d1in_Receive_LC_State As SySimFWK.OInputPort(Of String)
    Protected d3in_LCPF_Protection_State As SySimFWK.OInputPort(Of String)
    Protected d4in_Obstacle_Detection_Status As SySimFWK.OInputPort(Of String)
    Protected d7in_Detection_Element_Status As SySimFWK.OInputPort(Of String)
    Protected d81in_Local_Operation_Handover As SySimFWK.OInputPort(Of String)
    Protected d6in_LC_Monitoring_Status As SySimFWK.OInputPort(Of String)
    Protected d61in_LC_Failure_Status As SySimFWK.OInputPort(Of String)
    Protected d62in_LCPF_Failure_Status As SySimFWK.OInputPort(Of String)
    ''' <summary>
    ''' Every report message built by cOp3_Status_Report leaves through this single output port.
    ''' </summary>
    Protected P2out As SySimFWK.OOutputPort(Of SCI_LC_Report)
    Protected d9in_Changed_Monitoring_State As SySimFWK.OInputPort(Of String)
    ''' <summary>
    ''' This is the third failure input, checked together with d61in and d62in in every failure
    ''' test.
    ''' </summary>
    Protected d75in_LC_Failure_Status As SySimFWK.OInputPort(Of String)
    Protected d82in_Local_Operation_Handover As SySimFWK.OInputPort(Of String)
    Protected d50in_PDI_Connection_State As SySimFWK.OInputPort(Of String)
    ''' <summary>
    ''' Takes Start_Status_Report in and sends Status_Report_Completed out, after the last report of
    ''' a status request.
    ''' </summary>
    Protected p3inout As SySimFWK.OInputOutputPort(Of F_SCI_Specific)
#End Region 'State/Event Declarations


    ''' <summary>
    ''' Returns NoCriticalFailureIsPresent only when none of the three failure inputs holds the
    ''' critical-failure text; if any one does, for example d62in alone, the result is
    ''' ACriticalFailureIsPresent.
    ''' </summary>
    Public Function cOp1_Critical_Failure() As CriticalFailureStatusState
        If ((d61in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present")) And ((d62in_LCPF_Failure_Status.GetLatchedValue <> "A critical failure is present")) And ((d75in_LC_Failure_Status.GetLatchedValue <> "A critical failure is present")) Then
            Return CriticalFailureStatusState.NoCriticalFailureIsPresent
        Else
            Return CriticalFailureStatusState.ACriticalFailureIsPresent
        End If
    End Function

    ''' <summary>
    ''' Mirrors cOp1_Critical_Failure for the non-critical text: a single matching input among
    ''' d61in, d62in and d75in yields ANonCriticalFailureIsPresent.
    ''' </summary>
    Public Function cOp2_Non_Critical_Failure() As NonCriticalFailureStatusState
        If ((d61in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present")) And ((d62in_LCPF_Failure_Status.GetLatchedValue <> "A non critical failure is present")) And ((d75in_LC_Failure_Status.GetLatchedValue <> "A non critical failure is present")) Then
            Return NonCriticalFailureStatusState.NoNonCriticalFailureIsPresent
        Else
            Return NonCriticalFailureStatusState.ANonCriticalFailureIsPresent
        End If
    End Function

    ''' <summary>
    ''' Sends all reports in a fixed order and needs P2out, p3inout and every input port read here
    ''' to be assigned before it is called. Each call produces exactly six P2out messages and one
    ''' completion event, whatever the input values.
    ''' </summary>
    Public Sub cOp3_Status_Report()
        ' A protection state of Idle is reported the same as Unprotected. If the LC is Activated
        ' but protection is any other text, for example Failed, the first two tests fail. The
        ' Deactivated and Pre Activated tests also fail, so the report becomes IsolatedLC.
        If (d1in_Receive_LC_State.GetLatchedValue = "Activated") And ((d3in_LCPF_Protection_State.GetLatchedValue = "Unprotected") Or (d3in_LCPF_Protection_State.GetLatchedValue = "Idle")) Then
            P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.ActivatedAndUnprotected))
        ElseIf (d1in_Receive_LC_State.GetLatchedValue = "Activated") And (d3in_LCPF_Protection_State.GetLatchedValue = "Protected") Then
            P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.ActivatedAndProtected))
        ElseIf (d1in_Receive_LC_State.GetLatchedValue = "Deactivated") Then
            P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.DeactivatedAndUnprotected))
        ElseIf (d1in_Receive_LC_State.GetLatchedValue = "Pre Activated") Then
            P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.PreActivated))
        Else
            ' Any LC state text other than Activated, Deactivated or Pre Activated is reported as
            ' an isolated crossing.
            P2out.SendEvent(New Msg_LC_Functional_Status(FunctionalStatusState.IsolatedLC))
        End If
        'Obstacle
        If (d4in_Obstacle_Detection_Status.GetLatchedValue = "Obstacle detected in the conflict area") Then
            ' Only the exact obstacle text counts as an obstacle; every other value is reported as
            ' no obstacle in the conflict area.
            P2out.SendEvent(New Msg_Obstacle_Detection_Status(ObstacleDetectionStatusState.ObstacleInTheConflictArea))
        Else
            P2out.SendEvent(New Msg_Obstacle_Detection_Status(ObstacleDetectionStatusState.NoObstacleInTheConflictArea))
        End If
        'Level Crossing Critical Failure
        If (d61in_LC_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A critical failure is present") Then
            ' The critical state is decided inline, while the non-critical half of the message
            ' comes from cOp2_Non_Critical_Failure, so this message carries both failure kinds.
            P2out.SendEvent(New Msg_LC_Failure_Status(cOp2_Non_Critical_Failure, CriticalFailureStatusState.ACriticalFailureIsPresent))
        Else
            P2out.SendEvent(New Msg_LC_Failure_Status(cOp2_Non_Critical_Failure, CriticalFailureStatusState.NoCriticalFailureIsPresent))
        End If
        'Level Crossing Non - Critical Failure
        If (d61in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d62in_LCPF_Failure_Status.GetLatchedValue = "A non critical failure is present") Or (d75in_LC_Failure_Status.GetLatchedValue = "A non critical failure is present") Then
            ' This second failure message decides the non-critical state inline and takes the
            ' critical half from cOp1_Critical_Failure. Because both tests use the same rule, the
            ' two failure messages sent in a row carry the same pair of values.
            P2out.SendEvent(New Msg_LC_Failure_Status(NonCriticalFailureStatusState.ANonCriticalFailureIsPresent, cOp1_Critical_Failure))
        Else
            P2out.SendEvent(New Msg_LC_Failure_Status(NonCriticalFailureStatusState.NoNonCriticalFailureIsPresent, cOp1_Critical_Failure))
        End If
        ' The parameter set is Set1 only when d9in holds exactly the Set 1 text. For example, d6in
        ' with no overrun and d9in holding the changed-parameter text reach the third test and are
        ' reported as no overrun with Set2.
        If (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun") And (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1") Then
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet1))
        ElseIf (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred") And (d9in_Changed_Monitoring_State.GetLatchedValue = "Monitoring Parameter Set 1") Then
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet1))
        ElseIf (d6in_LC_Monitoring_Status.GetLatchedValue = "No Closure timer overrun") And (d9in_Changed_Monitoring_State.GetLatchedValue <> "Monitoring Parameter Set 1") Then
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet2))
        ElseIf (d6in_LC_Monitoring_Status.GetLatchedValue = "Closure timer overrun occurred") And (d9in_Changed_Monitoring_State.GetLatchedValue <> "Monitoring Parameter Set 1") Then
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet2))
        ElseIf (d9in_Changed_Monitoring_State.GetLatchedValue = "Changed Monitoring Paramenter") And (d6in_LC_Monitoring_Status.GetLatchedValue = "Monitoring Parameter Set 1") Then
            ' Reached only when d6in holds neither overrun text, because every d9in value is
            ' covered by the four tests above. This branch then needs d6in itself to hold the Set
            ' 1 text.
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.NoClosureTimerOverrun, ChangendMonitoringStatus.MonitoringParameterSet1))
        Else
            ' Any other d6in value ends here and is reported as an overrun with Set1.
            P2out.SendEvent(New Msg_LC_Monitoring_Status(TimerOverrunState.ClosureTimerOverrunOccured, ChangendMonitoringStatus.MonitoringParameterSet1))
        End If
        ' Only Vacant and Occupied are recognised; any other detection element text is reported as
        ' a failed element.
        If (d7in_Detection_Element_Status.GetLatchedValue = "Vacant") Then
            P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsVacant))
            ' Each branch sends the completion event after the detection element message, so on
            ' p3inout it always follows the last report of the request.
            p3inout.SendEvent(New Status_Report_Completed)
        ElseIf (d7in_Detection_Element_Status.GetLatchedValue = "Occupied") Then
            P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsOccupied))
            p3inout.SendEvent(New Status_Report_Completed)
        Else
            P2out.SendEvent(New Msg_Detection_Element_Status(DetectionElementStatusState.DetectionElementIsFailed))
            p3inout.SendEvent(New Status_Report_Completed)
        End If
    End Sub
End Class
End Namespace

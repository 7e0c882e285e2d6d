''' <summary>
''' Each test builds a fresh simulator window through Sim, types commands into the control bar,
''' steps it, and reads back watch rows and trace lines. Every step advances 100 ms of simulated
''' time. A typed value waits in its input's queue until the next step latches it. An output sent
''' during a step reaches a bound input's queue, so the receiving block sees it one step later.
''' Timer expectations therefore count steps from the step that latches the triggering input, not
''' from the step when the command was typed.
''' </summary>
Public Class SimulatorTests

    ' Step starts the run on all four blocks, binds them and runs each step; Stop ends it.
    <Fact>
    Public Sub StepRunsEveryBlockAndStopTerminatesThem()
        Using S As New Sim
            ' The first step starts the run: it finds the form's blocks, binds them, starts their
            ' machines, and then runs the step itself.
            S.Steps(1)
            Assert.Equal("RtsF_Control_LC_Timer_States_OBSERVE_TIMER", S.Watch("Block6:RtsCurrent_F_Control_LC_Timer"))
            Assert.Equal("No Closure timer overrun", S.Watch("Block6.d6out_LC_Monitoring_Status"))
            Assert.Equal("RtsF_SCI_LC_Report_States_WAITING", S.Watch("Block3:RtsCurrent_F_SCI_LC_Report"))
            ' An output that has never sent anything shows the empty text it starts with.
            Assert.Equal("", S.Watch("Block5.d5out_Msg_LC_Functional_Status"))
            Assert.Equal("", S.Watch("Block7.d7out_Detection_Element_Status"))
            S.Steps(1)
            ' Block6 sent this on the first step, and Block3's bound input latches it on the
            ' second step, showing the one-step delay across a binding.
            Assert.Equal("No Closure timer overrun", S.Watch("Block3.d6in_LC_Monitoring_Status"))
            S.Bar.StopRun()
            ' The attribute rows are expected to vanish once Stop has ended the machines, so the
            ' watch gives Nothing for them.
            Assert.Null(S.Watch("Block3:RtsCurrent_F_SCI_LC_Report"))
            Assert.Null(S.Watch("Block6:RtsCurrent_F_Control_LC_Timer"))
        End Using
    End Sub

    ' The watch reads attributes and the command box sets them.
    <Fact>
    Public Sub CommandBoxSetsAnAttributeThroughTheMachine()
        Using S As New Sim
            S.Steps(1)
            ' Sim prefixes the form name, so this splits at the colon into core
            ' "SubS_LC_SR.Block3" and attribute "RtsCurrent_F_SCI_LC_Report".
            S.Type("Block3:RtsCurrent_F_SCI_LC_Report=RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS")
            Assert.Equal("RtsF_SCI_LC_Report_States_SENDING_LEVEL_CROSSING_REPORTS", S.Watch("Block3:RtsCurrent_F_SCI_LC_Report"))
        End Using
    End Sub

    ''' <summary>
    ''' Each rejected command is traced and changes nothing, and later steps still show the earlier
    ''' values.
    ''' </summary>
    <Fact>
    Public Sub CommandBoxTracesUnknownNamesAndWrongValuesAndChangesNothing()
        Using S As New Sim
            S.Steps(1)
            ' These three fail in three ways: the attribute is not among the block's names, no
            ' core is named "SubS_LC_SR.Block9", and Block6 has no port "d99in".
            S.Type("Block3:RtsCurrent_Nothing=1", "Block9.d1in_Receive_LC_State=Activated", "Block6.d99in=1")
            Assert.Equal(3, S.Trace("unknown name: ").Count)
            ' The three values fail in three ways: the attribute setter returns 0 for an unknown
            ' state, "soon" fails the conversion to the port's type, and no loaded assembly has
            ' that message class.
            S.Type("Block3:RtsCurrent_F_SCI_LC_Report=NoSuchState", "Block6.D54in_Con_tmax_Closure_Timer=soon",
                   "Block3.p3inout=Simulation_Package.NoSuchMessage")
            Assert.Equal(3, S.Trace("wrong value for ").Count)
            S.Steps(1)
            Assert.Equal("RtsF_SCI_LC_Report_States_WAITING", S.Watch("Block3:RtsCurrent_F_SCI_LC_Report"))
            ' The rejected "soon" never reached the queue, so the port still shows the text of its
            ' default value.
            Assert.Equal("0", S.Watch("Block6.D54in_Con_tmax_Closure_Timer"))
        End Using
    End Sub

    ' The closure timer overruns after D54in ms and LCPF Idle clears the report.
    <Fact>
    Public Sub ClosureTimerOverrunIsReportedAndCleared()
        Using S As New Sim
            S.Steps(1)
            ' Typed at 100 ms, these latch together on the next step at 200 ms.
            S.Type("Block6.D63in_Con_Use_Closure_Timer=True", "Block6.D54in_Con_tmax_Closure_Timer=500",
                   "Block6.D68in_Failure_Status_After_Closure_Timer_Overrun=critical failure report",
                   "Block6.d1in_Receive_LC_State=Activated")
            ' After five steps the time is 600 ms, which is 400 ms after the latch, so the 500 ms
            ' timer has not yet run out.
            S.Steps(5)
            Assert.Equal("No Closure timer overrun", S.Watch("Block6.d6out_LC_Monitoring_Status"))
            S.Steps(1)
            ' At 700 ms, 500 ms have passed since the inputs latched, and the overrun is reported.
            Assert.Equal("Closure timer overrun occurred", S.Watch("Block6.d6out_LC_Monitoring_Status"))
            Assert.Equal("A critical failure is present", S.Watch("Block6.d75out_LC_Failure_Status"))
            S.Steps(1)
            ' Block3 sees Block6's new outputs one step later, through its bound inputs.
            Assert.Equal("Closure timer overrun occurred", S.Watch("Block3.d6in_LC_Monitoring_Status"))
            Assert.Equal("A critical failure is present", S.Watch("Block3.d75in_LC_Failure_Status"))
            S.Type("Block6.d3in_LCPF_Protection_State=Idle")
            S.Steps(1)
            Assert.Equal("No Closure timer overrun", S.Watch("Block6.d6out_LC_Monitoring_Status"))
            Assert.Equal("No critical failure present", S.Watch("Block6.d75out_LC_Failure_Status"))
        End Using
    End Sub

    ''' <summary>
    ''' The closure timer starts only on an Activated edge that arrives while D63in is already True,
    ''' and an Idle protection state stops it.
    ''' </summary>
    <Fact>
    Public Sub ClosureTimerNeedsD63inAtTheEdgeAndStopsOnIdle()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block6.D54in_Con_tmax_Closure_Timer=300", "Block6.d1in_Receive_LC_State=Activated")
            ' D63in is still False when Activated latches, so the monitor stays IDLE.
            S.Steps(1)
            Assert.Equal("RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE", S.Watch("Block6:RtsCurrent_MONITOR_CLOSURE_TIMER"))
            S.Type("Block6.D63in_Con_Use_Closure_Timer=True")
            ' Setting D63in afterwards does not start the timer, because no new Activated edge has
            ' arrived.
            S.Steps(5)
            Assert.Equal("RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE", S.Watch("Block6:RtsCurrent_MONITOR_CLOSURE_TIMER"))
            ' Deactivated and then Activated on separate steps make a fresh edge, which now finds
            ' D63in True.
            S.Type("Block6.d1in_Receive_LC_State=Deactivated")
            S.Steps(1)
            S.Type("Block6.d1in_Receive_LC_State=Activated")
            S.Steps(1)
            Assert.Equal("RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_CLOSURE_TIMER_IS_RUNNING", S.Watch("Block6:RtsCurrent_MONITOR_CLOSURE_TIMER"))
            S.Type("Block6.d3in_LCPF_Protection_State=Idle")
            ' The timer is 300 ms, and these six steps cover 600 ms; the test expects no overrun
            ' because Idle stopped the timer first.
            S.Steps(6)
            Assert.Equal("RtsF_Control_LC_TimerMONITOR_CLOSURE_TIMER_States_IDLE", S.Watch("Block6:RtsCurrent_MONITOR_CLOSURE_TIMER"))
            Assert.Empty(S.Trace("Closure timer overrun occurred"))
        End Using
    End Sub

    ' The connection-loss timer expires after D56in ms and OPERATIONAL resets it.
    <Fact>
    Public Sub ConnectionLossTimerExpiresAndResets()
        Using S As New Sim
            S.Steps(1)
            ' OPERATIONAL latches at 200 ms, so the connection-loss timer has a known state to
            ' leave.
            S.Type("Block6.D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer=True",
                   "Block6.D56in_Con_t_PDI_Con_Loss_Deactivation_Timer=300", "Block6.d51in_EST_EfeS_State=OPERATIONAL")
            S.Steps(1)
            ' INITIALISING latches at 300 ms and starts the 300 ms timer.
            S.Type("Block6.d51in_EST_EfeS_State=INITIALISING")
            ' At 600 ms the watch still shows the timer output's initial empty text.
            S.Steps(3)
            Assert.Equal("", S.Watch("Block6.d53out_Timer_Expired"))
            ' At 600 ms, 300 ms after INITIALISING latched, the timer expires.
            S.Steps(1)
            Assert.Equal("Timer Expired", S.Watch("Block6.d53out_Timer_Expired"))
            S.Type("Block6.d51in_EST_EfeS_State=OPERATIONAL")
            S.Steps(1)
            Assert.Equal("Timer not Expired", S.Watch("Block6.d53out_Timer_Expired"))
        End Using
    End Sub

    ''' <summary>
    ''' The same inputs as the expiry test, but an Isolated crossing keeps the loss timer WAITING
    ''' and no expiry is ever sent.
    ''' </summary>
    <Fact>
    Public Sub ConnectionLossTimerDoesNotStartWhileIsolated()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block6.d1in_Receive_LC_State=Isolated", "Block6.D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer=True",
                   "Block6.D56in_Con_t_PDI_Con_Loss_Deactivation_Timer=300", "Block6.d51in_EST_EfeS_State=OPERATIONAL")
            S.Steps(1)
            S.Type("Block6.d51in_EST_EfeS_State=INITIALISING")
            ' Six steps are twice the 300 ms timer, so a running timer would have expired.
            S.Steps(6)
            Assert.Equal("RtsF_Control_LC_TimerPDI_CON_LOSS_TIMER_States_WAITING", S.Watch("Block6:RtsCurrent_PDI_CON_LOSS_TIMER"))
            Assert.Equal("", S.Watch("Block6.d53out_Timer_Expired"))
        End Using
    End Sub

    ' Once the link is ESTABLISHED every input edge sends its report; a lost link stops them.
    <Fact>
    Public Sub InputChangesAreReportedWhileTheLinkIsEstablished()
        Using S As New Sim
            S.Steps(1)
            ' ESTABLISHED is latched on the next step, before any edge that should be reported.
            S.Type("Block3.d50in_PDI_Connection_State=ESTABLISHED")
            S.Steps(1)
            S.Type("Block3.d1in_Receive_LC_State=Deactivated")
            S.Steps(1)
            ' The trace line is the block's name and port followed by the message name and its
            ' fields in brackets, as the port's send writes it, with the time stamp removed.
            Assert.Equal({"SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_LC_Functional_Status(DeactivatedAndUnprotected)"}, S.Trace(".P2out = "))
            ' Block5 receives the report and decodes its field into a plain output.
            Assert.Equal("DeactivatedAndUnprotected", S.Watch("Block5.d5out_Msg_LC_Functional_Status"))
            S.Type("Block3.d4in_Obstacle_Detection_Status=Obstacle detected in the conflict area")
            S.Steps(1)
            Assert.Equal("ObstacleInTheConflictArea", S.Watch("Block5.d91out_Msg_Obstacle_Detection_Status"))
            S.Type("Block3.d50in_PDI_Connection_State=READY_FOR_PDI")
            S.Steps(1)
            ' READY_FOR_PDI takes the report machine back to WAITING.
            Assert.Equal("RtsF_SCI_LC_Report_States_WAITING", S.Watch("Block3:RtsCurrent_F_SCI_LC_Report"))
            S.Type("Block3.d1in_Receive_LC_State=Pre Activated")
            S.Steps(2)
            ' The count is still two, the Deactivated and obstacle reports, because the Pre
            ' Activated edge comes after the link was lost.
            Assert.Equal(2, S.Trace(".P2out = ").Count)
        End Using
    End Sub

    ' A status request in WAITING sends the six reports, then Status_Report_Completed.
    <Fact>
    Public Sub StatusRequestSendsSixReportsThenCompletion()
        Using S As New Sim
            S.Steps(1)
            ' This creates a Start_Status_Report and delivers it to the event port, which posts it
            ' to the machine only if its StudioId is allowed.
            S.Type("Block3.p3inout=Simulation_Package.Start_Status_Report")
            S.Steps(1)
            ' All seven come from the single step, in the order they were sent. The filter
            ' "SubS_LC_SR.Block3." skips state-entry lines, which have a space after the block
            ' name.
            Assert.Equal({"SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_LC_Functional_Status(IsolatedLC)",
                          "SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_Obstacle_Detection_Status(NoObstacleInTheConflictArea)",
                          "SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_LC_Failure_Status(NoNonCriticalFailureIsPresent,NoCriticalFailureIsPresent)",
                          "SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_LC_Failure_Status(NoNonCriticalFailureIsPresent,NoCriticalFailureIsPresent)",
                          "SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_LC_Monitoring_Status(NoClosureTimerOverrun,MonitoringParameterSet2)",
                          "SubS_LC_SR.Block3.P2out = Simulation_Package.Msg_Detection_Element_Status(DetectionElementIsFailed)",
                          "SubS_LC_SR.Block3.p3inout = Simulation_Package.Status_Report_Completed()"}, S.Trace("SubS_LC_SR.Block3."))
        End Using
    End Sub

    ''' <summary>
    ''' While the link is ESTABLISHED, the machine is not WAITING, and the request produces no
    ''' output from Block3 at all.
    ''' </summary>
    <Fact>
    Public Sub StatusRequestWhileSendingIsDropped()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block3.d50in_PDI_Connection_State=ESTABLISHED")
            S.Steps(1)
            S.Type("Block3.p3inout=Simulation_Package.Start_Status_Report")
            S.Steps(2)
            Assert.Empty(S.Trace("SubS_LC_SR.Block3."))
        End Using
    End Sub

    ' Block5 decodes each of the seven reports into its field and telegram ports.
    <Fact>
    Public Sub ReceiverDecodesTheReports()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block3.p3inout=Simulation_Package.Start_Status_Report")
            S.Steps(1)
            ' Before any report, the defaults give IsolatedLC and a failed detection element.
            Assert.Equal("IsolatedLC", S.Watch("Block5.d5out_Msg_LC_Functional_Status"))
            Assert.Equal("Simulation_Package.Msg_LC_Functional_Status(IsolatedLC)", S.Watch("Block5.t5out_Msg_LC_Functional_Status"))
            Assert.Equal("NoObstacleInTheConflictArea", S.Watch("Block5.d91out_Msg_Obstacle_Detection_Status"))
            Assert.Equal("NoClosureTimerOverrun", S.Watch("Block5.d61out_Msg_LC_Monitoring_Status_Closure_timer"))
            Assert.Equal("MonitoringParameterSet2", S.Watch("Block5.d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter"))
            Assert.Equal("NoNonCriticalFailureIsPresent", S.Watch("Block5.d71out_Msg_LC_Failure_Status_Non_Critical"))
            Assert.Equal("NoCriticalFailureIsPresent", S.Watch("Block5.d72out_Msg_LC_Failure_Status_Critical"))
            Assert.Equal("Simulation_Package.Msg_LC_Failure_Status(NoNonCriticalFailureIsPresent,NoCriticalFailureIsPresent)", S.Watch("Block5.t7out_Msg_LC_Failure_Status"))
            Assert.Equal("DetectionElementIsFailed", S.Watch("Block5.d18out_Msg_Detection_Element_Status"))
            ' Event ports post straight to the owning machine's queue rather than the step queue,
            ' so both messages are handled on the next step.
            S.Type("Block5.P2in=Simulation_Package.Msg_Local_Request", "Block5.P2in=Simulation_Package.Msg_Local_Operation_Handover")
            S.Steps(1)
            Assert.Equal("Simulation_Package.Msg_Local_Request(LocalRequestToActivateTheLevelCrossing)", S.Watch("Block5.t8out_Msg_Local_Request"))
            Assert.Equal("AllowHandovertoLocalOperator", S.Watch("Block5.d9out_Msg_Local_Operation_Handover"))
        End Using
    End Sub

    ''' <summary>
    ''' A message class from another namespace carries a StudioId that Block5's P2in does not allow,
    ''' so it is traced as refused and never posted.
    ''' </summary>
    <Fact>
    Public Sub ReceiverRefusesAMessageItsPortDoesNotAllow()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block5.P2in=Collection_of_signal_events.LC_Events.Msg_LC_Functional_Status")
            S.Steps(1)
            ' The refusal line names the message by its own message name, with its default field
            ' in brackets.
            Assert.Equal({"SubS_LC_SR.Block5.P2in refuses LC Events.Msg_LC_Functional_Status(DeactivatedAndUnprotected)"}, S.Trace(" refuses "))
            Assert.Equal("", S.Watch("Block5.d5out_Msg_LC_Functional_Status"))
        End Using
    End Sub

    ' Block7 reports the detection element to Block3 while D118in is True.
    <Fact>
    Public Sub DetectionElementIsObservedWhileInUse()
        Using S As New Sim
            S.Steps(1)
            S.Type("Block3.d50in_PDI_Connection_State=ESTABLISHED")
            S.Steps(1)
            ' Both inputs latch on the next step, and Block7's report reaches Block5 through
            ' Block3 on the step after, hence two steps for each change.
            S.Type("Block7.D118in_Con_Use_Detection_Element=True", "Block7.D108in_Detection_Element_Status=Occupied")
            S.Steps(2)
            Assert.Equal("DetectionElementIsOccupied", S.Watch("Block5.d18out_Msg_Detection_Element_Status"))
            S.Type("Block7.D108in_Detection_Element_Status=Vacant")
            S.Steps(2)
            Assert.Equal("DetectionElementIsVacant", S.Watch("Block5.d18out_Msg_Detection_Element_Status"))
            ' Any status other than Occupied or Vacant is expected to be reported as failed.
            S.Type("Block7.D108in_Detection_Element_Status=Broken")
            S.Steps(2)
            Assert.Equal("DetectionElementIsFailed", S.Watch("Block5.d18out_Msg_Detection_Element_Status"))
        End Using
    End Sub

    <Fact>
    Public Sub DetectionElementIsNotReportedWhenNotInUse()
        Using S As New Sim
            S.Steps(1)
            ' D118in stays False, so the Occupied status must not lead to any report.
            S.Type("Block3.d50in_PDI_Connection_State=ESTABLISHED", "Block7.D108in_Detection_Element_Status=Occupied")
            S.Steps(3)
            ' Both trace filters must stay empty: Block7 sends nothing, so Block3 has nothing to
            ' forward.
            Assert.Empty(S.Trace("Block7.d7out"))
            Assert.Empty(S.Trace("Block3.P2out"))
        End Using
    End Sub
End Class

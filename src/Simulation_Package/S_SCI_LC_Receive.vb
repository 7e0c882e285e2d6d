Namespace Simulation_Package

''' <summary>
''' Decodes the SCI-LC reports arriving on P2in: each field goes to its d...out port as text, and
''' the whole telegram to its t...out port. Every telegram is taken, whatever d50in says.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class S_SCI_LC_Receive
    Inherits SMSupport.SMQueued

    ''' <summary>
    ''' Holds the report messages waiting to be decoded. Each receiver owns its own queue, and
    ''' SMQueueStep reaches it only through GetQueue.
    ''' </summary>
    Private TheQueue As S_SCI_LC_ReceiveSMQueue = New S_SCI_LC_ReceiveSMQueue
    Protected d50in_PDI_Connection_State As SySimFWK.OInputPort(Of String)
    Protected P2in As SySimFWK.OInputPort(Of SCI_LC_Report)
    ''' <summary>
    ''' Ports come in pairs per message kind: a d port for each decoded field and one t port for the
    ''' whole telegram. The monitoring and failure reports therefore each drive two d ports but a
    ''' single t port.
    ''' </summary>
    Protected d5out_Msg_LC_Functional_Status As SySimFWK.OOutputPort(Of String)
    Protected t5out_Msg_LC_Functional_Status As SySimFWK.OOutputPort(Of String)
    Protected d61out_Msg_LC_Monitoring_Status_Closure_timer As SySimFWK.OOutputPort(Of String)
    Protected d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter As SySimFWK.OOutputPort(Of String)
    Protected t6out_Msg_LC_Monitoring_Status As SySimFWK.OOutputPort(Of String)
    Protected d71out_Msg_LC_Failure_Status_Non_Critical As SySimFWK.OOutputPort(Of String)
    Protected d72out_Msg_LC_Failure_Status_Critical As SySimFWK.OOutputPort(Of String)
    Protected t7out_Msg_LC_Failure_Status As SySimFWK.OOutputPort(Of String)
    Protected d8out_Msg_Local_Request As SySimFWK.OOutputPort(Of String)
    Protected t8out_Msg_Local_Request As SySimFWK.OOutputPort(Of String)
    Protected d9out_Msg_Local_Operation_Handover As SySimFWK.OOutputPort(Of String)
    Protected t9out_Msg_Local_Operation_Handover As SySimFWK.OOutputPort(Of String)
    Protected d91out_Msg_Obstacle_Detection_Status As SySimFWK.OOutputPort(Of String)
    Protected t91out_Msg_Obstacle_Detection_Status As SySimFWK.OOutputPort(Of String)
    Protected d18out_Msg_Detection_Element_Status As SySimFWK.OOutputPort(Of String)
    Protected t18out_Msg_Detection_Element_Status As SySimFWK.OOutputPort(Of String)

    ''' <summary>
    ''' The receiver keeps no state of its own, so there is nothing to set up or tear down.
    ''' </summary>
    Public Sub SMGInitialize(Optional SingleStep As Boolean = False)
    End Sub

    Public Sub SMGTerminate()
    End Sub

    ''' <summary>
    ''' Each step drains, in arrival order, only the messages queued before the call. Any messages
    ''' posted while dispatching are decoded on the next step.
    ''' </summary>
    Public Sub SMQueueStep(ByVal CurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)
        GetQueue.DispatchAllExisting(Me)
    End Sub

    ''' <summary>
    ''' SMQueueStep asks this function rather than reading TheQueue, so an override changes which
    ''' queue every step drains.
    ''' </summary>
    Public Overridable Function GetQueue() As SMSupport.SMQueue
        Return TheQueue
    End Function

    Protected Class S_SCI_LC_ReceiveSMQueue
        Inherits SMSupport.SMQueue

        ''' <summary>
        ''' Target is cast to S_SCI_LC_Receive, so this queue may only be dispatched to a receiver.
        ''' Any other target throws InvalidCastException before a port is written.
        ''' </summary>
        Public Overrides Sub DispatchOne(ByVal Target As SMSupport.SMQueued, ByVal Msg As SMSupport.SMMessage)
            Dim T As S_SCI_LC_Receive = CType(Target, S_SCI_LC_Receive)
            ' An id that matches no case falls through. The message has already been dequeued, so
            ' it is dropped and no port changes.
            Select Case Msg.GetId
                Case Msg_LC_Functional_Status.Id
                    ' The id alone picks the class to cast to, so a message carrying one of these
                    ' ids must be of that class or the cast throws.
                    Dim Casted As Msg_LC_Functional_Status = CType(Msg, Msg_LC_Functional_Status)
                    T.d5out_Msg_LC_Functional_Status.SetValue(FieldText(Casted.ReportedActivationlStatusState))
                    T.t5out_Msg_LC_Functional_Status.SetValue(TelegramText(Casted))
                Case Msg_LC_Monitoring_Status.Id
                    Dim Casted As Msg_LC_Monitoring_Status = CType(Msg, Msg_LC_Monitoring_Status)
                    ' Both fields come from the same message, so all three monitoring ports are
                    ' written on every monitoring report, even one in which only one field
                    ' changed.
                    T.d61out_Msg_LC_Monitoring_Status_Closure_timer.SetValue(FieldText(Casted.ReportedTimerOverrunState))
                    T.d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter.SetValue(FieldText(Casted.ReportedChangedMonitoringParameter))
                    T.t6out_Msg_LC_Monitoring_Status.SetValue(TelegramText(Casted))
                Case Msg_LC_Failure_Status.Id
                    Dim Casted As Msg_LC_Failure_Status = CType(Msg, Msg_LC_Failure_Status)
                    T.d71out_Msg_LC_Failure_Status_Non_Critical.SetValue(FieldText(Casted.ReportedNonCriticalFailureState))
                    T.d72out_Msg_LC_Failure_Status_Critical.SetValue(FieldText(Casted.ReportedCriticalFailureState))
                    T.t7out_Msg_LC_Failure_Status.SetValue(TelegramText(Casted))
                Case Msg_Local_Request.Id
                    Dim Casted As Msg_Local_Request = CType(Msg, Msg_Local_Request)
                    T.d8out_Msg_Local_Request.SetValue(FieldText(Casted.ReportedLocalRequestState))
                    T.t8out_Msg_Local_Request.SetValue(TelegramText(Casted))
                Case Msg_Local_Operation_Handover.Id
                    Dim Casted As Msg_Local_Operation_Handover = CType(Msg, Msg_Local_Operation_Handover)
                    T.d9out_Msg_Local_Operation_Handover.SetValue(FieldText(Casted.ReportedLocalOperationHandoverState))
                    T.t9out_Msg_Local_Operation_Handover.SetValue(TelegramText(Casted))
                Case Msg_Obstacle_Detection_Status.Id
                    Dim Casted As Msg_Obstacle_Detection_Status = CType(Msg, Msg_Obstacle_Detection_Status)
                    T.d91out_Msg_Obstacle_Detection_Status.SetValue(FieldText(Casted.ReportedObstacleDetectionStatusState))
                    T.t91out_Msg_Obstacle_Detection_Status.SetValue(TelegramText(Casted))
                Case Msg_Detection_Element_Status.Id
                    Dim Casted As Msg_Detection_Element_Status = CType(Msg, Msg_Detection_Element_Status)
                    T.d18out_Msg_Detection_Element_Status.SetValue(FieldText(Casted.ReportedDetectionElementStatusState))
                    T.t18out_Msg_Detection_Element_Status.SetValue(TelegramText(Casted))
            End Select
        End Sub

        ''' <summary>
        ''' A field as its name, e.g. "ActivatedAndProtected".
        ''' </summary>
        Private Shared Function FieldText(ByVal Value As Object) As String
            ' Because Txt starts empty, it ends up as the value's text alone. With False, no
            ' message name or parenthesised field list is added, unlike TelegramText.
            Dim Txt As String = ""
            SySimFWK.ODataUtils.ToText(Value, Txt, False)
            Return Txt
        End Function

        ''' <summary>
        ''' The message name followed by its fields, e.g.
        ''' "Simulation_Package.Msg_LC_Functional_Status(ActivatedAndProtected)".
        ''' </summary>
        Private Shared Function TelegramText(ByVal Msg As SMSupport.SMEventMessage) As String
            ' Seeding Txt with the name is what puts it in front: ToText with True extends the
            ' text already there with the parenthesised fields rather than replacing it.
            Dim Txt As String = Msg.GetMessageName()
            SySimFWK.ODataUtils.ToText(Msg, Txt, True)
            Return Txt
        End Function

    End Class

End Class

End Namespace

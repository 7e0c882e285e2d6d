Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.LC_Events
    ''' <summary>
    ''' This class defines the message of type Msg_LC_Monitoring_Status.
    ''' </summary>
    <Serializable>
    Friend Class Msg_LC_Monitoring_Status
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This message carries two reported values. Both constructors pass this number to the base
        ''' class.
        ''' </summary>
        Public Const Id As Integer = 122

        ''' <summary>
        ''' Copy and ToText handle the two fields in this declared order, timer overrun before the
        ''' changed monitoring parameter.
        ''' </summary>
        Public ReportedTimerOverrunState As Simulation_Package.TimerOverrunState
        Public ReportedChangedMonitoringParameter As Simulation_Package.ChangendMonitoringStatus

        ''' <summary>
        ''' Initializes a new instance of the Msg_LC_Monitoring_Status class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal ReportedTimerOverrunState As Simulation_Package.TimerOverrunState, ByVal ReportedChangedMonitoringParameter As Simulation_Package.ChangendMonitoringStatus)
            ' The sender is left as Nothing. Both values must be given together, and the argument
            ' order matches the field order.
            MyBase.New(Id, Nothing)
            Me.ReportedTimerOverrunState = ReportedTimerOverrunState
            Me.ReportedChangedMonitoringParameter = ReportedChangedMonitoringParameter
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type Msg_LC_Monitoring_Status
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            ' This text is fixed for every instance and is separate from the Id number. The two
            ' are not derived from each other.
            Return "565e0899-60ff-43b9-953a-7748748fe59e"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type Msg_LC_Monitoring_Status
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            Return "LC Events.Msg_LC_Monitoring_Status"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type Msg_LC_Monitoring_Status
        ''' </summary>
        ''' <returns>
        ''' Eo_Event = 1
        ''' Eo_MessageReq = 2
        ''' Eo_MessageInd = 3
        ''' Eo_MessageResp = 4
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageKind() As SMMessageType
            Return SMMessageType.Eo_MessageReq
        End Function

        ''' <summary>
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type Msg_LC_Monitoring_Status, indicating the sender of the event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(Sndr As Object)
            ' This overload leaves both fields at the default values of their types until Copy or
            ' an assignment sets them.
            MyBase.New(Id, Sndr)
        End Sub

        ''' <summary>
        ''' When overriden in a derived class, copies the passed in object into the current object.
        ''' </summary>
        ''' <param name="POrigin">The object from which data should be copied. </param>
        Public Overridable Overloads Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
            Dim Result As Boolean = False
            ' A null origin returns False without error. An origin of any other type makes
            ' DirectCast throw InvalidCastException.
            If POrigin IsNot Nothing Then
                Dim S As Msg_LC_Monitoring_Status = DirectCast(POrigin, Msg_LC_Monitoring_Status)

                ' Each field is compared and copied on its own, and Result stays True once either
                ' differs. For example, an origin that differs only in
                ' ReportedChangedMonitoringParameter copies that field alone and returns True,
                ' leaving ReportedTimerOverrunState as it was.
                If ReportedTimerOverrunState <> S.ReportedTimerOverrunState Then
                    ReportedTimerOverrunState = S.ReportedTimerOverrunState
                    Result = True
                End If

                If ReportedChangedMonitoringParameter <> S.ReportedChangedMonitoringParameter Then
                    ReportedChangedMonitoringParameter = S.ReportedChangedMonitoringParameter
                    Result = True
                End If
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Appends a string containing the values of the instance properties to the string Txt
        ''' </summary>
        ''' <param name="Txt">The string to concatenate the properties of the instance</param>
        ''' <param name="ShowContainment"></param>
        Public Overridable Overloads Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
            If ShowContainment Then
                Txt = Txt + "("
            End If
            ' A comma separates the first value from earlier text unless Txt is empty or ends in
            ' "(". For example, empty Txt with ShowContainment True gives "(" plus the timer
            ' value, a comma, the parameter value and ")".
            If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
                Txt = Txt + ","
            End If
            SySimFWK.ODataUtils.ToText(ReportedTimerOverrunState, Txt, False)
            ' If the first value wrote any text, Txt no longer ends in "(", so this check adds the
            ' comma between the two values.
            If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
                Txt = Txt + ","
            End If
            SySimFWK.ODataUtils.ToText(ReportedChangedMonitoringParameter, Txt, False)
            If ShowContainment Then
                Txt = Txt + ")"
            End If
        End Sub

    End Class
End Namespace

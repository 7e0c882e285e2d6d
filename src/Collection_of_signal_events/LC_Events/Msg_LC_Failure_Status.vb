Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.LC_Events
    ''' <summary>
    ''' This class defines the message of type Msg_LC_Failure_Status.
    ''' </summary>
    <Serializable>
    Friend Class Msg_LC_Failure_Status
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This message carries two reported states. Both constructors pass this number to the base
        ''' class.
        ''' </summary>
        Public Const Id As Integer = 120

        ''' <summary>
        ''' Copy and ToText handle the two fields in this declared order, non-critical before
        ''' critical.
        ''' </summary>
        Public ReportedNonCriticalFailureState As Simulation_Package.NonCriticalFailureStatusState
        Public ReportedCriticalFailureState As Simulation_Package.CriticalFailureStatusState

        ''' <summary>
        ''' Initializes a new instance of the Msg_LC_Failure_Status class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal ReportedNonCriticalFailureState As Simulation_Package.NonCriticalFailureStatusState, ByVal ReportedCriticalFailureState As Simulation_Package.CriticalFailureStatusState)
            ' The sender is left as Nothing. Both states must be given together, and the argument
            ' order matches the field order.
            MyBase.New(Id, Nothing)
            Me.ReportedNonCriticalFailureState = ReportedNonCriticalFailureState
            Me.ReportedCriticalFailureState = ReportedCriticalFailureState
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type Msg_LC_Failure_Status
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            Return "e7aa22f0-e7a5-494d-a418-be0d257f0ad8"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type Msg_LC_Failure_Status
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            Return "LC Events.Msg_LC_Failure_Status"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type Msg_LC_Failure_Status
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
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type Msg_LC_Failure_Status, indicating the sender of the event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(Sndr As Object)
            ' This overload leaves both failure states at the default values of their types until
            ' Copy or an assignment sets them.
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
                Dim S As Msg_LC_Failure_Status = DirectCast(POrigin, Msg_LC_Failure_Status)

                ' Each field is compared and copied on its own, and Result stays True once either
                ' differs. For example, an origin that differs only in
                ' ReportedCriticalFailureState copies that field alone and returns True.
                If ReportedNonCriticalFailureState <> S.ReportedNonCriticalFailureState Then
                    ReportedNonCriticalFailureState = S.ReportedNonCriticalFailureState
                    Result = True
                End If

                If ReportedCriticalFailureState <> S.ReportedCriticalFailureState Then
                    ReportedCriticalFailureState = S.ReportedCriticalFailureState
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
            ' "(". For example, empty Txt with ShowContainment True gives "(" plus the
            ' non-critical value, a comma, the critical value and ")".
            If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
                Txt = Txt + ","
            End If
            SySimFWK.ODataUtils.ToText(ReportedNonCriticalFailureState, Txt, False)
            ' If the first value wrote any text, Txt no longer ends in "(", so this check adds the
            ' comma between the two values.
            If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
                Txt = Txt + ","
            End If
            SySimFWK.ODataUtils.ToText(ReportedCriticalFailureState, Txt, False)
            If ShowContainment Then
                Txt = Txt + ")"
            End If
        End Sub

    End Class
End Namespace

Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.LC_Events
    ''' <summary>
    ''' This class defines the message of type Cd_Deactivation.
    ''' </summary>
    <Serializable>
    Friend Class Cd_Deactivation
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This message carries one commanded state. Both constructors pass this number to the base
        ''' class.
        ''' </summary>
        Public Const Id As Integer = 116

        ''' <summary>
        ''' This is the only value that Copy transfers and ToText writes.
        ''' </summary>
        Public CommandedDeactivationState As Simulation_Package.DeactivationControlableState

        ''' <summary>
        ''' Initializes a new instance of the Cd_Deactivation class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(ByVal CommandedDeactivationState As Simulation_Package.DeactivationControlableState)
            ' The sender is left as Nothing. A call with a value of the state type binds to this
            ' overload rather than to New(Sndr As Object), because it is the closer match.
            MyBase.New(Id, Nothing)
            Me.CommandedDeactivationState = CommandedDeactivationState
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type Cd_Deactivation
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            Return "8cb5eb92-b5ac-4efb-a330-9082505a1d48"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type Cd_Deactivation
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            Return "LC Events.Cd_Deactivation"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type Cd_Deactivation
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
            ' This type reports Eo_MessageReq, like the other LC messages shown here.
            Return SMMessageType.Eo_MessageReq
        End Function

        ''' <summary>
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type Cd_Deactivation, indicating the sender of the event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(Sndr As Object)
            ' This overload leaves CommandedDeactivationState at the default value of its type
            ' until Copy or an assignment sets it.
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
                Dim S As Cd_Deactivation = DirectCast(POrigin, Cd_Deactivation)

                ' Result becomes True only when the value actually changes, so copying an equal
                ' state reports no update and leaves this instance as it was.
                If CommandedDeactivationState <> S.CommandedDeactivationState Then
                    CommandedDeactivationState = S.CommandedDeactivationState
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
            ' A comma separates this value from earlier text unless Txt is empty or ends in "(".
            ' For example, empty Txt with ShowContainment True gives "(" plus the value plus ")",
            ' and with False it gives the value alone.
            If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
                Txt = Txt + ","
            End If
            SySimFWK.ODataUtils.ToText(CommandedDeactivationState, Txt, False)
            If ShowContainment Then
                Txt = Txt + ")"
            End If
        End Sub

    End Class
End Namespace

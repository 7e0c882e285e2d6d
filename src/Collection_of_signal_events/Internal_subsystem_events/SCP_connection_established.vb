Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.Internal_subsystem_events
    ''' <summary>
    ''' This class defines the message of type SCP_connection_established.
    ''' </summary>
    <Serializable>
    Friend Class SCP_connection_established
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This event type has no fields of its own. Only this number and the sender are passed to
        ''' the base constructor, and both constructors use this number.
        ''' </summary>
        Public Const Id As Integer = 110

        ''' <summary>
        ''' Initializes a new instance of the SCP_connection_established class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New()
            ' The sender is left as Nothing. Use New(Sndr) to record one.
            MyBase.New(Id, Nothing)
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type SCP_connection_established
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            ' This text is fixed for every instance. It is not derived from Id or from the class
            ' name.
            Return "4ab3b38e-99e8-4e80-a33f-cdd26cee6a6e"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type SCP_connection_established
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            ' The name uses spaces where the class name has underscores, so it cannot be rebuilt
            ' from the type name.
            Return "Internal subsystem events.SCP connection established"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type SCP_connection_established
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
            ' This type reports Eo_Event, like Protocol_Error, rather than the request kind used
            ' by most messages in this group.
            Return SMMessageType.Eo_Event
        End Function

        ''' <summary>
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type SCP_connection_established, indicating the sender of the event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New(Sndr As Object)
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
                Dim S As SCP_connection_established = DirectCast(POrigin, SCP_connection_established)
            End If
            ' There are no fields to compare, so the result is always False, even for an origin of
            ' this type.
            Return Result
        End Function

        ''' <summary>
        ''' Appends a string containing the values of the instance properties to the string Txt
        ''' </summary>
        ''' <param name="Txt">The string to concatenate the properties of the instance</param>
        ''' <param name="ShowContainment"></param>
        Public Overridable Overloads Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
            ' With ShowContainment True an empty pair is appended, so "Evt" becomes "Evt()". With
            ' False, Txt is left unchanged and no comma is added.
            If ShowContainment Then
                Txt = Txt + "("
            End If
            If ShowContainment Then
                Txt = Txt + ")"
            End If
        End Sub

    End Class
End Namespace

Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.Internal_subsystem_events
    ''' <summary>
    ''' This class defines the message of type Release_for_maintenance.
    ''' </summary>
    <Serializable>
    Friend Class Release_for_maintenance
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This event type has no fields of its own. Only this number and the sender are passed to
        ''' the base constructor, and both constructors use this number.
        ''' </summary>
        Public Const Id As Integer = 109

        ''' <summary>
        ''' Initializes a new instance of the Release_for_maintenance class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New()
            ' The sender is left as Nothing. Use New(Sndr) to record one.
            MyBase.New(Id, Nothing)
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type Release_for_maintenance
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            ' This text is fixed for every instance. It is not derived from Id or from the class
            ' name.
            Return "409b14af-ca63-4393-ac17-20588d91b1b9"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type Release_for_maintenance
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            ' The name uses spaces where the class name has underscores, so it cannot be rebuilt
            ' from the type name.
            Return "Internal subsystem events.Release for maintenance"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type Release_for_maintenance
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
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type Release_for_maintenance, indicating the sender of the event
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
                Dim S As Release_for_maintenance = DirectCast(POrigin, Release_for_maintenance)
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

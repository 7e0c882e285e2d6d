Imports SySimFWK
Imports SMSupport
Imports SettingsUtility

Namespace Collection_of_signal_events.Internal_subsystem_events
    ''' <summary>
    ''' This class defines the message of type Start_Prim_Status_Report.
    ''' </summary>
    <Serializable>
    Friend Class Start_Prim_Status_Report
        Inherits SMEventMessage
        Implements ICopyable
        Implements ITextable

        ''' <summary>
        ''' This message type has no fields of its own. Only this number and the sender are passed
        ''' to the base constructor, and both constructors use this number.
        ''' </summary>
        Public Const Id As Integer = 112

        ''' <summary>
        ''' Initializes a new instance of the Start_Prim_Status_Report class, to represent a event
        ''' </summary>
        ''' <remarks>
        ''' </remarks>
        Public Sub New()
            ' The sender is left as Nothing. Use New(Sndr) to record one.
            MyBase.New(Id, Nothing)
        End Sub

        ''' <summary>
        ''' Returns the static id of the message or event of type Start_Prim_Status_Report
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetStudioId() As String
            ' This text is fixed for every instance. It is not derived from Id or from the class
            ' name.
            Return "027787a1-8a78-4437-b5df-3c8d3a825bf7"
        End Function

        ''' <summary>
        ''' Returns the internal name of the message or event of type Start_Prim_Status_Report
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function GetMessageName() As String
            ' The name keeps the underscores of the class name, unlike names such as "Release for
            ' maintenance" in this group.
            Return "Internal subsystem events.Start_Prim_Status_Report"
        End Function

        ''' <summary>
        ''' Returns the kind of message/event of type Start_Prim_Status_Report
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
            ' This type reports Eo_MessageReq, while Protocol_Error and Release_for_maintenance
            ' report Eo_Event.
            Return SMMessageType.Eo_MessageReq
        End Function

        ''' <summary>
        ''' Initializes a new instance of the SMEventMessage class, to represent a event of type Start_Prim_Status_Report, indicating the sender of the event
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
                Dim S As Start_Prim_Status_Report = DirectCast(POrigin, Start_Prim_Status_Report)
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
            ' With ShowContainment True an empty pair is appended, so "Req" becomes "Req()". With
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

' Defines the event messages used in Simulation_Package. Each class derives from
' SMSupport.SMEventMessage, passes its own integer Id to the base constructor, and reports a fixed
' studio identifier, a namespace-qualified name and the DIRECT message kind. Messages with a
' payload hold it in public fields set by a value constructor, while the Sndr constructor records
' a sender and leaves those fields at their defaults. Copy brings each field in line with another
' instance of the same class and reports whether anything changed. ToText writes each field
' through ODataUtils.ToText into a shared string, adding commas and, on request, parentheses.
' Option Strict Off is what lets Copy assign its ICopyable argument straight to the concrete
' class.
Option Strict Off
Option Explicit On

Namespace Simulation_Package
''' <summary>
''' Copy and ToText take the two fields in this order, non-critical before critical.
''' </summary>
<Serializable()> _
Friend Class Msg_LC_Failure_Status
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Set by the two-value constructor; the Sndr constructor leaves it at the type's default, so a
    ''' message built that way carries no reported state until Copy or a direct assignment fills it.
    ''' </summary>
    Public ReportedNonCriticalFailureState As NonCriticalFailureStatusState
    ''' <summary>
    ''' Compared and copied independently of the non-critical field, so Copy reports a change when
    ''' either one alone differs.
    ''' </summary>
    Public ReportedCriticalFailureState As CriticalFailureStatusState
    ''' <summary>
    ''' A Const, so it can be read as Msg_LC_Failure_Status.Id without an instance; both
    ''' constructors hand it to the base, so every instance carries 1 whichever constructor built
    ''' it.
    ''' </summary>
    Public Const Id As Integer = 1
    ''' <summary>
    ''' Builds a message with both states filled and no sender, because Nothing goes to the base;
    ''' use the Sndr overload when a sender must be recorded, then set the fields afterwards.
    ''' </summary>
    Public Sub New(ByVal ReportedNonCriticalFailureState As NonCriticalFailureStatusState, ByVal ReportedCriticalFailureState As CriticalFailureStatusState)
        MyBase.New(Id, Nothing)
        Me.ReportedNonCriticalFailureState = ReportedNonCriticalFailureState
        Me.ReportedCriticalFailureState = ReportedCriticalFailureState
    End Sub

    ''' <summary>
    ''' Returns a fixed string that is the same for every instance and does not depend on the field
    ''' values.
    ''' </summary>
    Public Overrides Function GetStudioId() As String
        Return "5440725f-5f89-463d-88c2-cff91d260e45"
    End Function

    ''' <summary>
    ''' The name is a literal, so renaming the class or namespace does not change it; the two must
    ''' be kept in step by hand.
    ''' </summary>
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_LC_Failure_Status"
    End Function

    ''' <summary>
    ''' Every message class in this file answers DIRECT from this override.
    ''' </summary>
    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' Records the sender and leaves both reported states at their defaults.
    ''' </summary>
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns True if at least one field was overwritten. POrigin must be a Msg_LC_Failure_Status
    ''' or derived from it, because the assignment below is a runtime conversion that throws
    ''' InvalidCastException for any other ICopyable. Nothing returns False and leaves this instance
    ''' unchanged. Example: this holds (A, X) and the origin holds (A, Y); only the critical field
    ''' is written and the result is True.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_LC_Failure_Status
        ' Assigning to the function name sets the result without leaving, so the checks below can
        ' still raise it to True.
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            ' Each field is checked on its own with no early exit, so both fields are brought in
            ' line even when the first one has already changed.
            If Not ReportedNonCriticalFailureState = Orig.ReportedNonCriticalFailureState Then
                ReportedNonCriticalFailureState = Orig.ReportedNonCriticalFailureState
                Copy = True
            End If
            If Not ReportedCriticalFailureState = Orig.ReportedCriticalFailureState Then
                ReportedCriticalFailureState = Orig.ReportedCriticalFailureState
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Txt is passed ByRef and may already hold text from an enclosing object; this method adds to
    ''' it rather than replacing it.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        ' A comma goes in only when Txt already has content that is not an opening bracket.
        ' Example: with Txt = "" and ShowContainment True, Txt is "(" here, so no comma comes
        ' before the first value; with ShowContainment False and Txt = "x", a comma follows "x".
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedNonCriticalFailureState, Txt, False)
        ' This check sees Txt as the first ODataUtils.ToText call left it, and that is what
        ' separates the second value from the first.
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedCriticalFailureState, Txt, False)
        ' The closing bracket is added only when the opening one was, so the pair stays balanced.
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Copy and ToText take the timer overrun before the changed monitoring parameter.
''' </summary>
<Serializable()> _
Friend Class Msg_LC_Monitoring_Status
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Keeps its default until the two-value constructor, Copy or a direct assignment sets it; the
    ''' Sndr constructor does not touch it.
    ''' </summary>
    Public ReportedTimerOverrunState As TimerOverrunState
    ''' <summary>
    ''' Copy compares it with =, so a change in this field alone is enough to make Copy return True.
    ''' </summary>
    Public ReportedChangedMonitoringParameter As ChangendMonitoringStatus
    Public Const Id As Integer = 2
    ''' <summary>
    ''' No sender is recorded on this path: the base receives Nothing along with Id 2.
    ''' </summary>
    Public Sub New(ByVal ReportedTimerOverrunState As TimerOverrunState, ByVal ReportedChangedMonitoringParameter As ChangendMonitoringStatus)
        MyBase.New(Id, Nothing)
        Me.ReportedTimerOverrunState = ReportedTimerOverrunState
        Me.ReportedChangedMonitoringParameter = ReportedChangedMonitoringParameter
    End Sub

    ''' <summary>
    ''' Fixed per class; two instances with different field values still return the same string.
    ''' </summary>
    Public Overrides Function GetStudioId() As String
        Return "1d451154-23ca-4ba2-a275-dd977451df8f"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_LC_Monitoring_Status"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' Leaves both fields at their defaults, so anyone reading them sees default values unless they
    ''' are filled in afterwards.
    ''' </summary>
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True only when a field was overwritten, and False for Nothing or equal values; a POrigin of
    ''' another class fails at the conversion below.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_LC_Monitoring_Status
        Copy = False
        If Not POrigin Is Nothing Then
            ' An implicit narrowing from the interface to the concrete class, allowed only because
            ' Option Strict is Off.
            Orig = POrigin
            ' Assigning only when the values differ is what lets the return value mean that
            ' something changed, rather than that Copy ran.
            If Not ReportedTimerOverrunState = Orig.ReportedTimerOverrunState Then
                ReportedTimerOverrunState = Orig.ReportedTimerOverrunState
                Copy = True
            End If
            If Not ReportedChangedMonitoringParameter = Orig.ReportedChangedMonitoringParameter Then
                ReportedChangedMonitoringParameter = Orig.ReportedChangedMonitoringParameter
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Example with ShowContainment True and Txt = "": Txt becomes "(", the first value follows
    ''' with no comma, a comma comes before the second unless the first wrote nothing, and ")"
    ''' closes it.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        ' When ShowContainment is False and Txt already holds an enclosing object's text, that
        ' text gets a comma before this message's first value.
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedTimerOverrunState, Txt, False)
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedChangedMonitoringParameter, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Carries one reported handover state with Id 3; with a single field, ToText never needs a second
''' separator.
''' </summary>
<Serializable()> _
Friend Class Msg_Local_Operation_Handover
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Left at its default by the Sndr constructor.
    ''' </summary>
    Public ReportedLocalOperationHandoverState As LocalOperationHandoverState
    Public Const Id As Integer = 3
    ''' <summary>
    ''' Sets the single state and passes Nothing as the sender.
    ''' </summary>
    Public Sub New(ByVal ReportedLocalOperationHandoverState As LocalOperationHandoverState)
        MyBase.New(Id, Nothing)
        Me.ReportedLocalOperationHandoverState = ReportedLocalOperationHandoverState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "0594e445-4f73-4600-b6fa-6ea8eb085fe1"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Local_Operation_Handover"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' Use when the sender matters; the state must then be set separately.
    ''' </summary>
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns True only if the state differed and was taken from POrigin; Nothing yields False.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Local_Operation_Handover
        Copy = False
        If Not POrigin Is Nothing Then
            ' Throws InvalidCastException if POrigin is an ICopyable of another type, since under
            ' Option Strict Off this is a runtime conversion.
            Orig = POrigin
            If Not ReportedLocalOperationHandoverState = Orig.ReportedLocalOperationHandoverState Then
                ReportedLocalOperationHandoverState = Orig.ReportedLocalOperationHandoverState
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' The output is the one state, bracketed when ShowContainment is True, so an empty Txt ends up
    ''' as "(" plus the value plus ")".
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        ' A Nothing Txt counts as empty for <>, and AndAlso then skips the EndsWith call on it.
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedLocalOperationHandoverState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Reports one obstacle-detection state with Id 4, following the same single-field pattern as the
''' handover message.
''' </summary>
<Serializable()> _
Friend Class Msg_Obstacle_Detection_Status
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' The only payload; Copy and ToText touch nothing else.
    ''' </summary>
    Public ReportedObstacleDetectionStatusState As ObstacleDetectionStatusState
    Public Const Id As Integer = 4
    ''' <summary>
    ''' Fills the state in one step and records no sender.
    ''' </summary>
    Public Sub New(ByVal ReportedObstacleDetectionStatusState As ObstacleDetectionStatusState)
        MyBase.New(Id, Nothing)
        Me.ReportedObstacleDetectionStatusState = ReportedObstacleDetectionStatusState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "734db8d7-5cda-478b-8ce9-8b51929db8a0"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Obstacle_Detection_Status"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' The state is overwritten only when it differs, so calling Copy twice with the same origin
    ''' returns True the first time and False the second.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Obstacle_Detection_Status
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not ReportedObstacleDetectionStatusState = Orig.ReportedObstacleDetectionStatusState Then
                ReportedObstacleDetectionStatusState = Orig.ReportedObstacleDetectionStatusState
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Apart from separators and brackets, the only text written is the one state value.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedObstacleDetectionStatusState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Asks F_SCI_LC_Report for a status report; its queue dispatches it by this Id.
''' </summary>
<Serializable()> _
Friend Class Start_Status_Report
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Unlike most field-less messages in this file, this class has no parameterless constructor,
    ''' so callers must use New(Sndr), passing Nothing if there is no sender.
    ''' </summary>
    Public Const Id As Integer = 5

    Public Overrides Function GetStudioId() As String
        Return "48196696-cc52-49d9-ba0f-aca10fa13d1d"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Start_Status_Report"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' The only constructor; it forwards the sender with Id 5.
    ''' </summary>
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' With no fields to compare, this always returns False: directly for Nothing, and otherwise
    ''' after the conversion below.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Start_Status_Report
        Copy = False
        If Not POrigin Is Nothing Then
            ' Orig is not read afterwards; the only effect of this line is the runtime conversion,
            ' which throws InvalidCastException when POrigin is some other ICopyable.
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' With no payload, Txt gains "()" when ShowContainment is True and is otherwise unchanged, and
    ''' no comma is ever added.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less notification; only its type and Id carry information.
''' </summary>
<Serializable()> _
Friend Class Msg_Initialisation_Completed
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable

    ''' <summary>
    ''' Every constructor passes this Id to the base class. Ids in this file lie between 1 and 36,
    ''' one value per class.
    ''' </summary>
    Public Const Id As Integer = 18
    Public Overrides Function GetStudioId() As String
        Return "75d93039-5486-4c1e-9d35-9a6158c91822"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Initialisation_Completed"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' Sender-less form, equivalent to calling New(Nothing).
    ''' </summary>
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Always False, since there is nothing to copy.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Initialisation_Completed
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' Produces "()" or nothing, depending on ShowContainment.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class


''' <summary>
''' A command message with one payload field, a close reason, and Id 19.
''' </summary>
<Serializable()> _
Friend Class Cd_Close_PDI
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
	
    ''' <summary>
    ''' Default until set; the Sndr constructor leaves it that way, and Copy writes it only when the
    ''' origin's reason differs.
    ''' </summary>
    Public RequestedCloseReason As CloseReason
    Public Const Id As Integer = 19

    ''' <summary>
    ''' Passes Nothing as the sender to the base.
    ''' </summary>
    Public Sub New(ByVal RequestedCloseReason As CloseReason)
        MyBase.New(Id, Nothing)
        Me.RequestedCloseReason = RequestedCloseReason
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "8a06f369-7e07-4a25-a713-b731c808b2c4"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Cd_Close_PDI"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True exactly when the close reason was overwritten; Nothing or an equal reason gives False.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Cd_Close_PDI
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not RequestedCloseReason = Orig.RequestedCloseReason Then
                RequestedCloseReason = Orig.RequestedCloseReason
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' With Txt = "x" and ShowContainment False, a comma is added after "x" before the reason is
    ''' written.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(RequestedCloseReason, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less request with Id 20; the two constructors differ only in whether a sender is passed.
''' </summary>
<Serializable()> _
Friend Class Cd_Initialisation_Request
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 20
    Public Overrides Function GetStudioId() As String
        Return "8d96e6cf-5511-4450-aeb0-86dbede3f6e2"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Cd_Initialisation_Request"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns False in every case that does not throw; a POrigin of another message class throws
    ''' at the conversion.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Cd_Initialisation_Request
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' Leaves Txt unchanged unless ShowContainment is True, in which case it appends "()".
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Carries three strings, which Copy and ToText handle in the order Result, ChecksumData,
''' PDIVersion.
''' </summary>
<Serializable()> _
Friend Class Msg_PDI_Version_Check
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
	
	''' <summary>
	''' Being a string, it is compared in Copy by VB string rules: Nothing and "" count as equal, so
	''' neither overwrites the other.
	''' </summary>
	Public Result As String
    Public ChecksumData As String
    Public PDIVersion As String
    Public Const Id As Integer = 21
    ''' <summary>
    ''' The parameter order matches the field order; because all three are strings, swapped
    ''' arguments still compile.
    ''' </summary>
    Public Sub New(ByVal Result As String, ByVal ChecksumData As String, ByVal PDIVersion As String)
        MyBase.New(Id, Nothing)
        Me.Result = Result
        Me.ChecksumData = ChecksumData
        Me.PDIVersion = PDIVersion
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "98271aba-44ee-4a93-bb41-b93b4051d9ea"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_PDI_Version_Check"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    ''' <summary>
    ''' All three strings stay Nothing after this constructor.
    ''' </summary>
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns True if any of the three strings was overwritten. Example: this holds ("ok", "c1",
    ''' "v1") and the origin holds ("ok", "c2", "v1"); only ChecksumData is written and the result
    ''' is True.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_PDI_Version_Check
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            ' VB string = compares text, not references, so equal text in a different string
            ' instance is not copied.
            If Not Result = Orig.Result Then
                Result = Orig.Result
                Copy = True
            End If
            ' Independent of the Result check; all three fields are always examined.
            If Not ChecksumData = Orig.ChecksumData Then
                ChecksumData = Orig.ChecksumData
                Copy = True
            End If
            If Not PDIVersion = Orig.PDIVersion Then
                PDIVersion = Orig.PDIVersion
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Example with ShowContainment True and an empty Txt: "(", Result, a comma, ChecksumData, a
    ''' comma, PDIVersion, then ")", as long as each value writes some text.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(Result, Txt, False)
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ChecksumData, Txt, False)
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(PDIVersion, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less command with Id 22.
''' </summary>
<Serializable()> _
Friend Class MDM_Commanded_Maintenance
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 22
    Public Overrides Function GetStudioId() As String
        Return "a9926753-601e-4061-81e7-39f4d179e28f"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.MDM_Commanded_Maintenance"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Always returns False, since nothing is copied.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As MDM_Commanded_Maintenance
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' Leaves Txt unchanged unless ShowContainment is True.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' Carries a single reported detection-element state, with Id 23.
''' </summary>
<Serializable()> _
Friend Class Msg_Detection_Element_Status
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Default until the one-value constructor, Copy or an assignment sets it.
    ''' </summary>
    Public ReportedDetectionElementStatusState As DetectionElementStatusState
    Public Const Id As Integer = 23
    Public Sub New(ByVal ReportedDetectionElementStatusState As DetectionElementStatusState)
        MyBase.New(Id, Nothing)
        Me.ReportedDetectionElementStatusState = ReportedDetectionElementStatusState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "aa8ba199-589b-4c57-a30e-23f84fd3f859"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Detection_Element_Status"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True only when the state changed, so a second Copy from the same origin returns False.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Detection_Element_Status
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not ReportedDetectionElementStatusState = Orig.ReportedDetectionElementStatusState Then
                ReportedDetectionElementStatusState = Orig.ReportedDetectionElementStatusState
                Copy = True
            End If

        End If
    End Function

    ''' <summary>
    ''' Writes the single state, preceded by a comma when Txt already has content that does not end
    ''' in "(".
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedDetectionElementStatusState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

<Serializable()> _
Friend Class Msg_LC_Functional_Status
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable

    ''' <summary>
    ''' Left at its default by the Sndr constructor, like the other payload fields in this file.
    ''' </summary>
    Public ReportedActivationlStatusState As FunctionalStatusState
    Public Const Id As Integer = 24

    ''' <summary>
    ''' Sets the state with Id 24 and no sender.
    ''' </summary>
    Public Sub New(ByVal ReportedActivationlStatusState As FunctionalStatusState)
        MyBase.New(Id, Nothing)
        Me.ReportedActivationlStatusState = ReportedActivationlStatusState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "ab8c67b9-e9c9-4549-9ac7-0627bddca4af"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_LC_Functional_Status"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function

    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Assigns the state only when it differs, and reports that with True.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_LC_Functional_Status
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not ReportedActivationlStatusState = Orig.ReportedActivationlStatusState Then
                ReportedActivationlStatusState = Orig.ReportedActivationlStatusState
                Copy = True
            End If

        End If
    End Function

    ''' <summary>
    ''' On an empty Txt with ShowContainment False, no comma is written and Txt ends up holding only
    ''' the state's text.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedActivationlStatusState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A command with one commanded isolate state and Id 25.
''' </summary>
<Serializable()> _
Friend Class Cd_Isolate_LC
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Default until set; Copy overwrites it only when the origin holds a different value.
    ''' </summary>
    Public CommandedIsolateState As IsolateLevelCrossingControlableState
    Public Const Id As Integer = 25

    Public Sub New(ByVal CommandedIsolateState As IsolateLevelCrossingControlableState)
        MyBase.New(Id, Nothing)
        Me.CommandedIsolateState = CommandedIsolateState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "add904da-ec89-464a-93ae-cb54f5e3d2f3"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Cd_Isolate_LC"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True when the commanded state was overwritten; False for Nothing or an equal value.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Cd_Isolate_LC
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not CommandedIsolateState = Orig.CommandedIsolateState Then
                CommandedIsolateState = Orig.CommandedIsolateState
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Brackets are added only when ShowContainment is True, and a comma only when Txt already
    ''' holds text not ending in "(".
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(CommandedIsolateState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less notification with Id 26; the unavailable case is a separate class,
''' Msg_PDI_Not_Available, with Id 28.
''' </summary>
<Serializable()> _
Friend Class Msg_PDI_Available
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 26
    Public Overrides Function GetStudioId() As String
        Return "af0ad5d1-8890-45db-8b0d-e0d28adf54ba"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_PDI_Available"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Always False, since the class has no fields.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_PDI_Available
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 27. Msg_Status_Report_Completed is a separate class with Id 30, and
''' the two return different names and Ids.
''' </summary>
<Serializable()> _
Friend Class Status_Report_Completed
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 27
    Public Overrides Function GetStudioId() As String
        Return "b457fc19-ab60-4795-b1d9-72d745b4e721"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Status_Report_Completed"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' With nothing to copy, the result is False whenever no exception is raised.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Status_Report_Completed
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 28, the counterpart of Msg_PDI_Available.
''' </summary>
<Serializable()> _
Friend Class Msg_PDI_Not_Available
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 28
    Public Overrides Function GetStudioId() As String
        Return "b83e8378-4f8a-4dbd-acd7-1ea862a10b1e"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_PDI_Not_Available"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns False; a POrigin of another class throws at the conversion.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_PDI_Not_Available
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 29, built with or without a sender.
''' </summary>
<Serializable()> _
Friend Class Reboot_Required
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 29
    Public Overrides Function GetStudioId() As String
        Return "bc8e2ca2-2c25-4585-ba3b-ec695bccfc35"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Reboot_Required"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns False; the conversion still rejects a POrigin of another class.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Reboot_Required
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 30; Status_Report_Completed is the similarly named class with Id
''' 27.
''' </summary>
<Serializable()> _
Friend Class Msg_Status_Report_Completed
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 30
    Public Overrides Function GetStudioId() As String
        Return "c465a7a2-8d11-4059-956f-5c6cde24c0e6"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Status_Report_Completed"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Status_Report_Completed
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' Writes "()" only when containment is asked for.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 31.
''' </summary>
<Serializable()> _
Friend Class Data_Update_Stop
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 31
    Public Overrides Function GetStudioId() As String
        Return "cf0d7c83-4544-472f-ab79-b5b3ac3f1c19"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Data_Update_Stop"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Always False; there are no fields to bring in line.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Data_Update_Stop
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 32; the matching start message is PDI_Connection_Started with Id
''' 35.
''' </summary>
<Serializable()> _
Friend Class PDI_Connection_Closed
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 32
    Public Overrides Function GetStudioId() As String
        Return "d803971d-349b-416b-954b-4a23407817d3"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.PDI_Connection_Closed"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns False for Nothing and for any instance of this class.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As PDI_Connection_Closed
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class


''' <summary>
''' Carries a single reported local-request state, with Id 33.
''' </summary>
<Serializable()> _
Friend Class Msg_Local_Request
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' Left at its default by the Sndr constructor.
    ''' </summary>
    Public ReportedLocalRequestState As LocalRequestState
    Public Const Id As Integer = 33

    Public Sub New(ByVal ReportedLocalRequestState As LocalRequestState)
        MyBase.New(Id, Nothing)
        Me.ReportedLocalRequestState = ReportedLocalRequestState
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "daeb7b23-f630-4410-94e2-51148cbe0e46"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Msg_Local_Request"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True only when the state was overwritten, and False for Nothing or an equal state.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Msg_Local_Request
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not ReportedLocalRequestState = Orig.ReportedLocalRequestState Then
                ReportedLocalRequestState = Orig.ReportedLocalRequestState
                Copy = True
            End If

        End If
    End Function

    ''' <summary>
    ''' Writes one value, with at most one leading comma and optional brackets.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(ReportedLocalRequestState, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 34.
''' </summary>
<Serializable()> _
Friend Class EST_Ready_For_Maintenance
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 34
    Public Overrides Function GetStudioId() As String
        Return "dd9a0c5d-58f3-4355-8a11-22d041169de2"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.EST_Ready_For_Maintenance"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Always False; the conversion still rejects other message classes.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As EST_Ready_For_Maintenance
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A field-less message with Id 35.
''' </summary>
<Serializable()> _
Friend Class PDI_Connection_Started
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
    Public Const Id As Integer = 35
    Public Overrides Function GetStudioId() As String
        Return "f9c3330c-5b9a-46fc-b4d3-866c48edbe02"
    End Function
	
    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.PDI_Connection_Started"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New()
        MyBase.New(Id, Nothing)
    End Sub
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' Returns False in every case that does not throw.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As PDI_Connection_Started
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
        End If
    End Function

    ''' <summary>
    ''' Leaves Txt unchanged unless ShowContainment is True.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

''' <summary>
''' A command carrying one version string, with Id 36. Msg_PDI_Version_Check holds a similar string
''' named PDIVersion, but no code here links the two fields.
''' </summary>
<Serializable()> _
Friend Class Cd_PDI_Version_Check
	
	Inherits SMSupport.SMEventMessage
	Implements SySimFWK.ICopyable, SySimFWK.ITextable
	
	
    ''' <summary>
    ''' String payload; because Nothing and "" compare equal in Copy, neither replaces the other.
    ''' </summary>
    Public PDI_Version As String
    Public Const Id As Integer = 36
    ''' <summary>
    ''' Sets the version and records no sender.
    ''' </summary>
    Public Sub New(ByVal PDI_Version As String)
        MyBase.New(Id, Nothing)
        Me.PDI_Version = PDI_Version
    End Sub

    Public Overrides Function GetStudioId() As String
        Return "ffab9839-b01c-4c4b-8d8a-c59ad8f2ca05"
    End Function

    Public Overrides Function GetMessageName() As String
        Return "Simulation_Package.Cd_PDI_Version_Check"
    End Function

    Public Overrides Function GetMessageKind() As SMSupport.SMMessageType
        Return SMSupport.SMMessageType.DIRECT
    End Function
	
    Public Sub New(ByVal Sndr As Object)
        MyBase.New(Id, Sndr)
    End Sub
    ''' <summary>
    ''' True only if the version text differed. Example: an origin holding "v1" over this "v1" gives
    ''' False, while an origin holding "v2" over this "v1" writes "v2" and gives True.
    ''' </summary>
    Public Overridable Function Copy(ByVal POrigin As SySimFWK.ICopyable) As Boolean Implements SySimFWK.ICopyable.Copy
        Dim Orig As Cd_PDI_Version_Check
        Copy = False
        If Not POrigin Is Nothing Then
            Orig = POrigin
            If Not PDI_Version = Orig.PDI_Version Then
                PDI_Version = Orig.PDI_Version
                Copy = True
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the version string, with optional brackets and a leading comma when Txt already holds
    ''' text not ending in "(".
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ByVal ShowContainment As Boolean) Implements SySimFWK.ITextable.ToText
        If ShowContainment Then
            Txt = Txt & "("
        End If
        If Txt <> "" AndAlso Not Txt.EndsWith("(") Then
            Txt = Txt & ","
        End If
        SySimFWK.ODataUtils.ToText(PDI_Version, Txt, False)
        If ShowContainment Then
            Txt = Txt & ")"
        End If
    End Sub

End Class

End Namespace

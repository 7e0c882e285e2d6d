' Defines the internal subsystem event messages as serializable SMEventMessage subclasses, each
' carrying a fixed numeric Id from 82 to 105 that its constructors hand to the base class together
' with an optional sender. Besides that Id, each class reports a fixed identifier string, a dotted
' display name and a message kind through its overrides. Copy pulls field values from another
' instance of the same class and reports whether anything changed, while ToText appends the fields
' to a running string, optionally wrapped in parentheses. Only Msg_PDI_Version_Check and
' Msg_Reset_PDI carry data; the other classes declare no fields, so their Copy and ToText do no
' field work.
Imports SMSupport
Imports SySimFWK
Imports Simulation_Package


Namespace Collection_of_signal_events.Internal_subsystem_events
  ''' <summary>
  ''' Field-less event with Id 82 and message kind 2; the class adds no state of its own beyond what
  ''' SMEventMessage holds, so instances differ only in what the base keeps, such as the sender.
  ''' </summary>
  <Serializable()> Class Cd_Release_PDI_for_Maintenance
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    ''' <summary>
    ''' Must match the literal 82 passed in both constructors below; the base receives the literal,
    ''' not this constant, so changing one without the other makes the declared Id and the
    ''' constructed message disagree.
    ''' </summary>
    Public Const Id As Integer = 82


    ''' <summary>
    ''' Fixed GUID-formatted text, unrelated to the numeric Id; no two classes in this file return
    ''' the same one, so it can tell the messages apart on its own.
    ''' </summary>
    Public Overrides Function GetStudioId() As String
      Return "7e00eff7-aecc-46c7-8578-8436a6d6dbdb"
    End Function


    ''' <summary>
    ''' The group label and the event name are joined by a dot; here the part after the dot matches
    ''' the class name exactly, unlike the three kind 1 messages, whose names use spaces.
    ''' </summary>
    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Cd_Release_PDI_for_Maintenance"
    End Function


    ''' <summary>
    ''' The Integer 2 is converted implicitly to SMMessageType; Content_Telegram_Error,
    ''' Disconnection_requested and Formal_Telegram_Error_Detected return 1 instead, and all other
    ''' messages here return 2.
    ''' </summary>
    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    ''' <summary>
    ''' Creates the message with no sender; the base constructor receives Nothing in that position.
    ''' </summary>
    Public Sub New()
      MyBase.New(82, Nothing)

    End Sub


    ''' <summary>
    ''' Sndr is passed straight to the base constructor along with Id 82, and nothing here checks
    ''' it.
    ''' </summary>
    Public Sub New(Sndr As Object)
      MyBase.New(82, Sndr)

    End Sub


    ''' <summary>
    ''' Returns False on every path that returns, since there are no fields to transfer; a
    ''' non-Nothing POrigin of another type makes CType throw InvalidCastException, so callers must
    ''' pair two instances of this class, and Nothing is simply ignored.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        ' O is never read; the cast only enforces the type check described above.
        Dim O As Cd_Release_PDI_for_Maintenance = CType(POrigin, Cd_Release_PDI_for_Maintenance)
      End If
      Return Result
    End Function


    ''' <summary>
    ''' With ShowContainment True this appends exactly "()", so "A" becomes "A()"; with False, Txt
    ''' is returned unchanged.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 83, and one of the three kind 1 messages in this file.
  ''' </summary>
  <Serializable()> Class Content_Telegram_Error
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 83


    Public Overrides Function GetStudioId() As String
      Return "c90aa269-155e-4246-8fea-40ddb54ef496"
    End Function


    Public Overrides Function GetMessageName() As String
      ' This name uses spaces where the class name has underscores, so any lookup by name must use
      ' this string rather than the type name.
      Return "Internal subsystem events.Content Telegram Error"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      ' Returns 1, unlike the 2 returned by most messages in this file.
      Return 1
    End Function


    Public Sub New()
      MyBase.New(83, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(83, Sndr)

    End Sub


    ''' <summary>
    ''' Like the other field-less messages, this never reports a change; only the type check in the
    ''' cast can affect the caller, by throwing.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Content_Telegram_Error = CType(POrigin, Content_Telegram_Error)
      End If
      Return Result
    End Function


    ''' <summary>
    ''' Appends "()" or nothing, depending on ShowContainment.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 84 and kind 2.
  ''' </summary>
  <Serializable()> Class Data_Update_Finished
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 84


    Public Overrides Function GetStudioId() As String
      Return "dd962973-cc90-400f-9edc-7ceefed78120"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Data_Update_Finished"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(84, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      ' Id 84 is repeated here as a literal and must stay in step with the constant.
      MyBase.New(84, Sndr)

    End Sub


    ''' <summary>
    ''' Nothing is copied; the result is False whenever the call returns.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Data_Update_Finished = CType(POrigin, Data_Update_Finished)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 85 and kind 2.
  ''' </summary>
  <Serializable()> Class Data_Update_Stop
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 85


    Public Overrides Function GetStudioId() As String
      Return "76761c6f-e7a3-49a0-9f26-bd3163f578f7"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Data_Update_Stop"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(85, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      ' Passes the literal 85, which has to match the Id constant.
      MyBase.New(85, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Data_Update_Stop = CType(POrigin, Data_Update_Stop)
      End If
      Return Result
    End Function


    ''' <summary>
    ''' Adds only the parentheses when ShowContainment is True.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 86 and message kind 1.
  ''' </summary>
  <Serializable()> Class Disconnection_requested
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 86


    Public Overrides Function GetStudioId() As String
      Return "20be1435-e633-4871-9c3e-f0c03ccad159"
    End Function


    Public Overrides Function GetMessageName() As String
      ' The display name keeps the lowercase "requested" but replaces the underscore with a space,
      ' so it differs from the class name.
      Return "Internal subsystem events.Disconnection requested"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      ' Kind 1, shared only with Content_Telegram_Error and Formal_Telegram_Error_Detected in this
      ' file.
      Return 1
    End Function


    Public Sub New()
      MyBase.New(86, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(86, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Disconnection_requested = CType(POrigin, Disconnection_requested)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 87 and kind 2.
  ''' </summary>
  <Serializable()> Class EST_Ready_For_Maintenance
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 87


    Public Overrides Function GetStudioId() As String
      Return "a5077d3a-c33b-4edc-9a47-6dba0a628c1d"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.EST_Ready_For_Maintenance"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(87, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(87, Sndr)

    End Sub


    ''' <summary>
    ''' No fields, so the result is always False; POrigin of a different class throws in the cast.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As EST_Ready_For_Maintenance = CType(POrigin, EST_Ready_For_Maintenance)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 88 and message kind 1.
  ''' </summary>
  <Serializable()> Class Formal_Telegram_Error_Detected
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 88


    Public Overrides Function GetStudioId() As String
      Return "2f6d2e4d-f880-4e85-8f4b-f88a941895cd"
    End Function


    Public Overrides Function GetMessageName() As String
      ' Uses spaces instead of the underscores in the class name.
      Return "Internal subsystem events.Formal Telegram Error Detected"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 1
    End Function


    Public Sub New()
      MyBase.New(88, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(88, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Formal_Telegram_Error_Detected = CType(POrigin, Formal_Telegram_Error_Detected)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 89 and kind 2.
  ''' </summary>
  <Serializable()> Class MDM_Commanded_Maintenance
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 89


    Public Overrides Function GetStudioId() As String
      Return "b39ed89f-6e22-453c-af7f-99c05a8e0f3d"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.MDM_Commanded_Maintenance"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(89, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(89, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As MDM_Commanded_Maintenance = CType(POrigin, MDM_Commanded_Maintenance)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 90 and kind 2.
  ''' </summary>
  <Serializable()> Class MDM_Triggered_Reset
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 90


    Public Overrides Function GetStudioId() As String
      Return "b51552ea-b226-40f2-849a-33886fcd4d94"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.MDM_Triggered_Reset"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(90, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(90, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As MDM_Triggered_Reset = CType(POrigin, MDM_Triggered_Reset)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 91 and kind 2.
  ''' </summary>
  <Serializable()> Class Msg_Initialisation_Completed
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 91


    Public Overrides Function GetStudioId() As String
      Return "2bb5640a-ca59-4836-a584-03f6392104c1"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Initialisation_Completed"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(91, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(91, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Initialisation_Completed = CType(POrigin, Msg_Initialisation_Completed)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 92; Msg_PDI_Not_Available (93) is also field-less, so the two are
  ''' told apart only by their type and Id.
  ''' </summary>
  <Serializable()> Class Msg_PDI_Available
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 92


    Public Overrides Function GetStudioId() As String
      Return "f7d3ddcd-b556-4619-ab43-ccf8f025f697"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_PDI_Available"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(92, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(92, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_PDI_Available = CType(POrigin, Msg_PDI_Available)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 93 and kind 2.
  ''' </summary>
  <Serializable()> Class Msg_PDI_Not_Available
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 93


    Public Overrides Function GetStudioId() As String
      Return "e527c1fd-9336-45c6-974e-b341e1937039"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_PDI_Not_Available"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(93, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(93, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_PDI_Not_Available = CType(POrigin, Msg_PDI_Not_Available)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Event with Id 94 that carries three strings; it is one of only two classes in this file whose
  ''' Copy and ToText handle fields.
  ''' </summary>
  <Serializable()> Class Msg_PDI_Version_Check
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 94


    Public Overrides Function GetStudioId() As String
      Return "10c840e9-6d03-4c2f-96fb-53a45c06aeec"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_PDI_Version_Check"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function

    ''' <summary>
    ''' Shares its name with the Boolean local in Copy, so Copy must reach this field as Me.Result,
    ''' while ToText, which declares no such local, reads it as plain Result.
    ''' </summary>
    Public Result As String
    Public ChecksumData As String
    Public PDIVersion As String

    ''' <summary>
    ''' There is no parameterless constructor, so a message without a sender must be built with all
    ''' three strings; Nothing or empty values are stored exactly as given.
    ''' </summary>
    Public Sub New(Result As String, ChecksumData As String, PDIVersion As String)
      MyBase.New(94, Nothing)

      Me.Result = Result
      Me.ChecksumData = ChecksumData
      Me.PDIVersion = PDIVersion
    End Sub


    ''' <summary>
    ''' Leaves all three strings Nothing; callers fill them afterwards, for example through Copy.
    ''' </summary>
    Public Sub New(Sndr As Object)
      MyBase.New(94, Sndr)

    End Sub


    ''' <summary>
    ''' Copies each field that differs and returns True if at least one did; for example, if only
    ''' PDIVersion differs, the other two stay as they are and the result is True, while identical
    ''' instances return False.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      ' From here on this local shadows the Result field, which is why the field is written as
      ' Me.Result below.
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_PDI_Version_Check = CType(POrigin, Msg_PDI_Version_Check)
        ' The VB string <> operator treats Nothing and "" as equal, so a field that is Nothing on
        ' one side and empty on the other is neither copied nor counted as a change.
        If Me.Result <> O.Result Then
          Me.Result = O.Result
          Result = True
        End If

        If Me.ChecksumData <> O.ChecksumData Then
          Me.ChecksumData = O.ChecksumData
          Result = True
        End If

        If Me.PDIVersion <> O.PDIVersion Then
          Me.PDIVersion = O.PDIVersion
          Result = True
        End If

      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      ' A comma goes before a field unless Txt is empty or ends with "("; with ShowContainment
      ' True and Txt "", the fields come out as "(" then Result, ",", ChecksumData, ",",
      ' PDIVersion, then ")".
      If (Txt <> "") AndAlso (Not Txt.EndsWith("(")) Then
        Txt = Txt & ","
      End If

      ' Result here is the string field; the text for each value comes from ODataUtils.ToText,
      ' which appends to Txt.
      ODataUtils.ToText(Result, Txt, False)


      ' The same separator rule is repeated before each field so that the fields stay
      ' comma-separated in declaration order.
      If (Txt <> "") AndAlso (Not Txt.EndsWith("(")) Then
        Txt = Txt & ","
      End If

      ODataUtils.ToText(ChecksumData, Txt, False)


      If (Txt <> "") AndAlso (Not Txt.EndsWith("(")) Then
        Txt = Txt & ","
      End If

      ODataUtils.ToText(PDIVersion, Txt, False)


      ' The closing parenthesis is added only when the opening one was, so the brackets stay
      ' balanced.
      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Event with Id 95 that carries one ResetReason value from Simulation_Package.
  ''' </summary>
  <Serializable()> Class Msg_Reset_PDI
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 95


    Public Overrides Function GetStudioId() As String
      Return "6a95b9a6-50df-459c-b8d2-ae8ff489713e"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Reset_PDI"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function

    ''' <summary>
    ''' Enum field that defaults to the enum's zero value when the sender-only constructor is used.
    ''' </summary>
    Public ReportedResetReason As Simulation_Package.ResetReason

    ''' <summary>
    ''' Sets the reason and passes Nothing as the sender; there is no constructor that takes both.
    ''' </summary>
    Public Sub New(ReportedResetReason As Simulation_Package.ResetReason)
      MyBase.New(95, Nothing)

      Me.ReportedResetReason = ReportedResetReason
    End Sub


    ''' <summary>
    ''' Leaves ReportedResetReason at its default value.
    ''' </summary>
    Public Sub New(Sndr As Object)
      MyBase.New(95, Sndr)

    End Sub


    ''' <summary>
    ''' Returns True only when the two reasons differ, and then takes over the origin's value; equal
    ''' reasons leave this instance untouched and return False.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Reset_PDI = CType(POrigin, Msg_Reset_PDI)
        ' Compares the two enum values directly.
        If Me.ReportedResetReason <> O.ReportedResetReason Then
          Me.ReportedResetReason = O.ReportedResetReason
          Result = True
        End If

      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      ' With ShowContainment True, Txt ends with "(", so no comma is added; with False and a
      ' non-empty Txt such as "X", a comma is added first, giving "X," followed by the reason.
      If (Txt <> "") AndAlso (Not Txt.EndsWith("(")) Then
        Txt = Txt & ","
      End If

      ' The reason's text comes from ODataUtils.ToText, which appends it to Txt.
      ODataUtils.ToText(ReportedResetReason, Txt, False)


      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 96 and kind 2.
  ''' </summary>
  <Serializable()> Class Msg_Start_Initialisation
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 96


    Public Overrides Function GetStudioId() As String
      Return "9880750c-21e7-4174-839e-84a065047e8f"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Start_Initialisation"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(96, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(96, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Start_Initialisation = CType(POrigin, Msg_Start_Initialisation)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 97; the _Prim (98) and _Sec (99) variants and
  ''' Prim_Status_Report_Completed (105) are separate classes with their own Ids, so they are not
  ''' interchangeable.
  ''' </summary>
  <Serializable()> Class Msg_Status_Report_Completed
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 97


    Public Overrides Function GetStudioId() As String
      Return "842557fc-85b8-4062-8267-f3631add9188"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Status_Report_Completed"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(97, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(97, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Status_Report_Completed = CType(POrigin, Msg_Status_Report_Completed)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 98 and kind 2.
  ''' </summary>
  <Serializable()> Class Msg_Status_Report_Completed_Prim
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 98


    Public Overrides Function GetStudioId() As String
      Return "f4d3741a-1b7a-4361-acc9-35240f78358f"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Status_Report_Completed_Prim"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(98, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(98, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Status_Report_Completed_Prim = CType(POrigin, Msg_Status_Report_Completed_Prim)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 99 and kind 2.
  ''' </summary>
  <Serializable()> Class Msg_Status_Report_Completed_Sec
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 99


    Public Overrides Function GetStudioId() As String
      Return "8c9954e5-b247-49e8-af2b-0555030319e6"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Msg_Status_Report_Completed_Sec"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(99, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(99, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Msg_Status_Report_Completed_Sec = CType(POrigin, Msg_Status_Report_Completed_Sec)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 100 and kind 2.
  ''' </summary>
  <Serializable()> Class NotReady_For_PDI_Connection
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 100


    Public Overrides Function GetStudioId() As String
      Return "d311257e-4b59-44c9-ab48-6b3d9e0f87ea"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.NotReady_For_PDI_Connection"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(100, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(100, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As NotReady_For_PDI_Connection = CType(POrigin, NotReady_For_PDI_Connection)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 101; the PDI connection messages Closed, Established and Started take
  ''' Ids 101 to 103.
  ''' </summary>
  <Serializable()> Class PDI_Connection_Closed
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 101


    Public Overrides Function GetStudioId() As String
      Return "24ced0b6-9cf2-42fb-85e3-fbf7917b3dec"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.PDI_Connection_Closed"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(101, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(101, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As PDI_Connection_Closed = CType(POrigin, PDI_Connection_Closed)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 102 and kind 2.
  ''' </summary>
  <Serializable()> Class PDI_Connection_Established
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 102


    Public Overrides Function GetStudioId() As String
      Return "04df990a-6eba-4e23-a57b-5eab14676c39"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.PDI_Connection_Established"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(102, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(102, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As PDI_Connection_Established = CType(POrigin, PDI_Connection_Established)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 103 and kind 2.
  ''' </summary>
  <Serializable()> Class PDI_Connection_Started
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 103


    Public Overrides Function GetStudioId() As String
      Return "96694ad1-1380-43ff-9c39-016a73b841f3"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.PDI_Connection_Started"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(103, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(103, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As PDI_Connection_Started = CType(POrigin, PDI_Connection_Started)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 104, a separate type and Id from Cd_Release_PDI_for_Maintenance (82)
  ''' despite the similar name.
  ''' </summary>
  <Serializable()> Class PDI_Released_For_Maintenance
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 104


    Public Overrides Function GetStudioId() As String
      Return "2b8501ee-7c09-41c7-950f-3e6a1ff2a718"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.PDI_Released_For_Maintenance"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(104, Nothing)

    End Sub


    Public Sub New(Sndr As Object)
      MyBase.New(104, Sndr)

    End Sub


    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As PDI_Released_For_Maintenance = CType(POrigin, PDI_Released_For_Maintenance)
      End If
      Return Result
    End Function


    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class


  ''' <summary>
  ''' Field-less event with Id 105, the highest Id in this file; it is distinct from
  ''' Msg_Status_Report_Completed_Prim (98).
  ''' </summary>
  <Serializable()> Class Prim_Status_Report_Completed
    Inherits SMEventMessage
    Implements ICopyable, ITextable
    Public Const Id As Integer = 105


    Public Overrides Function GetStudioId() As String
      Return "3fc4aca1-441b-4d01-81d5-2e1a7dca9b54"
    End Function


    Public Overrides Function GetMessageName() As String
      Return "Internal subsystem events.Prim_Status_Report_Completed"
    End Function


    Public Overrides Function GetMessageKind() As SMMessageType
      Return 2
    End Function


    Public Sub New()
      MyBase.New(105, Nothing)

    End Sub


    ''' <summary>
    ''' The literal 105 must stay in step with the Id constant above.
    ''' </summary>
    Public Sub New(Sndr As Object)
      MyBase.New(105, Sndr)

    End Sub


    ''' <summary>
    ''' Returns False whenever it returns, because there is nothing to copy.
    ''' </summary>
    Public Overridable Function Copy(POrigin As ICopyable) As Boolean Implements ICopyable.Copy
      Dim Result As Boolean = False
      If POrigin IsNot Nothing Then
        Dim O As Prim_Status_Report_Completed = CType(POrigin, Prim_Status_Report_Completed)
      End If
      Return Result
    End Function


    ''' <summary>
    ''' Appends "()" when ShowContainment is True and nothing otherwise.
    ''' </summary>
    Public Overridable Sub ToText(ByRef Txt As String, ShowContainment As Boolean) Implements ITextable.ToText
      If ShowContainment Then
        Txt = Txt & "("
      End If

      If ShowContainment Then
        Txt = Txt & ")"
      End If
    End Sub

  End Class

End Namespace

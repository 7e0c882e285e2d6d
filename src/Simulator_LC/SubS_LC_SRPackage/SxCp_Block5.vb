Imports SySimFWK
Imports SMSupport
Imports Simulation_Package
Namespace Simulator_LC.SubS_LC_SRPackage
''' <summary>
''' Simulation core for Block5. It registers the ports Block5.GetSimCore looks up; nothing
''' downstream of the receiver is part of this program, so it binds nothing.
''' </summary>
Public Class Block5_S_SCI_LC_Receive_In_SubS_LC_SR
        Inherits OSimDeviceCore

  ''' <summary>
  ''' Only clears this core's old bindings. The link into P2in is made from the sender's side:
  ''' Block3's Bind finds this core by the name "SubS_LC_SR.Block5" and binds its P2out to "P2in".
  ''' </summary>
  Public Overrides Sub Bind(ErrList As OErrorList)
    MyBase.UnBind()
  End Sub

  ''' <summary>
  ''' D is passed to port constructors typed for Block5, so it must be a Block5 at run time.
  ''' Block5.GetSimCore always passes itself.
  ''' </summary>
  Public Sub New(N As String, D As S_SCI_LC_Receive)
    ' The base takes device then name, the reverse of this constructor's order. Block3's Bind
    ' finds this core only if N is "SubS_LC_SR.Block5", the name it searches for.
    MyBase.New(D, N)
    ' Each port constructor registers the port with this core under the name given here.
    Dim Port As Object = New OutputPort_d18out_Msg_Detection_Element_Status("d18out_Msg_Detection_Element_Status", Me, D)
    Port = New InputPort_d50in_PDI_Connection_State("d50in_PDI_Connection_State", Me, D)
    Port = New OutputPort_d5out_Msg_LC_Functional_Status("d5out_Msg_LC_Functional_Status", Me, D)
    Port = New OutputPort_d61out_Msg_LC_Monitoring_Status_Closure_timer("d61out_Msg_LC_Monitoring_Status_Closure_timer", Me, D)
    Port = New OutputPort_d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter("d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter", Me, D)
    Port = New OutputPort_d71out_Msg_LC_Failure_Status_Non_Critical("d71out_Msg_LC_Failure_Status_Non_Critical", Me, D)
    Port = New OutputPort_d72out_Msg_LC_Failure_Status_Critical("d72out_Msg_LC_Failure_Status_Critical", Me, D)
    Port = New OutputPort_d8out_Msg_Local_Request("d8out_Msg_Local_Request", Me, D)
    Port = New OutputPort_d91out_Msg_Obstacle_Detection_Status("d91out_Msg_Obstacle_Detection_Status", Me, D)
    Port = New OutputPort_d9out_Msg_Local_Operation_Handover("d9out_Msg_Local_Operation_Handover", Me, D)
    ' The literal "P2in" is also passed by Block3's Bind when it binds P2out, so the two strings
    ' must change together.
    Port = New InputPort_P2in("P2in", Me, D)
    Port = New OutputPort_t18out_Msg_Detection_Element_Status("t18out_Msg_Detection_Element_Status", Me, D)
    Port = New OutputPort_t5out_Msg_LC_Functional_Status("t5out_Msg_LC_Functional_Status", Me, D)
    Port = New OutputPort_t6out_Msg_LC_Monitoring_Status("t6out_Msg_LC_Monitoring_Status", Me, D)
    Port = New OutputPort_t7out_Msg_LC_Failure_Status("t7out_Msg_LC_Failure_Status", Me, D)
    Port = New OutputPort_t8out_Msg_Local_Request("t8out_Msg_Local_Request", Me, D)
    Port = New OutputPort_t91out_Msg_Obstacle_Detection_Status("t91out_Msg_Obstacle_Detection_Status", Me, D)
    Port = New OutputPort_t9out_Msg_Local_Operation_Handover("t9out_Msg_Local_Operation_Handover", Me, D)
  End Sub

  ''' <summary>
  ''' Every port class here only passes its arguments to the base. What it adds is the value type
  ''' and an owner typed Block5. The d ports each carry one decoded field as text, e.g.
  ''' "ActivatedAndProtected".
  ''' </summary>
  Public Class OutputPort_d18out_Msg_Detection_Element_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' This is the one input of type String. The receiver's d50in field is typed OInputPort(Of
  ''' String), so the two types must stay in step if either changes.
  ''' </summary>
  Public Class InputPort_d50in_PDI_Connection_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d5out_Msg_LC_Functional_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' Fed from the monitoring report's timer-overrun field. Its sibling d62out comes from the same
  ''' report, so both are written on each monitoring report.
  ''' </summary>
  Public Class OutputPort_d61out_Msg_LC_Monitoring_Status_Closure_timer
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' The registration string for this port must equal the field name
  ''' d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter exactly, or the lookup by name
  ''' finds nothing.
  ''' </summary>
  Public Class OutputPort_d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' d71out and d72out split one failure report into its non-critical and critical fields. t7out
  ''' carries both in a single telegram.
  ''' </summary>
  Public Class OutputPort_d71out_Msg_LC_Failure_Status_Non_Critical
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d72out_Msg_LC_Failure_Status_Critical
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d8out_Msg_Local_Request
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d91out_Msg_Obstacle_Detection_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d9out_Msg_Local_Operation_Handover
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' Typed SCI_LC_Report to match Block3's OutputPort_P2out, the port Block3's Bind connects here.
  ''' The type carries no data; the reports themselves reach the receiver's queue as messages.
  ''' </summary>
  Public Class InputPort_P2in
        Inherits OInputPort(Of SCI_LC_Report)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' Each t port carries the whole telegram as text, the message name followed by its fields in
  ''' parentheses. There is one t port per message kind, seven in all, against nine d ports.
  ''' </summary>
  Public Class OutputPort_t18out_Msg_Detection_Element_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_t5out_Msg_LC_Functional_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_t6out_Msg_LC_Monitoring_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_t7out_Msg_LC_Failure_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_t8out_Msg_Local_Request
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_t91out_Msg_Obstacle_Detection_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' As for every port here, the name string given to this constructor must match the one
  ''' Block5.GetSimCore looks the port up by, and the value type must match the receiver field's
  ''' type.
  ''' </summary>
  Public Class OutputPort_t9out_Msg_Local_Operation_Handover
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block5)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

End Class
End Namespace

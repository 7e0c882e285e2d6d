' Makes the F_Control_LC_Timer behaviour a simulator device and connects it to sibling blocks.
' Block6_F_Control_LC_Timer_In_SubS_LC_SR is the device core: its constructor registers eleven
' named ports on itself, and Bind links its three output ports to input ports of the cores named
' "SubS_LC_SR.Block2" and "SubS_LC_SR.Block3". Block6 creates that core on its first GetSimCore
' call, copies the core's ports into its inherited port fields by the same names, and relays the
' core's start, advance and end events to the state machine. Port names are plain strings repeated
' in the constructor, Bind and GetSimCore, so a rename must be made in all three places.
Imports SySimFWK
Imports EULYNX_Profile.Data_Types
Imports SMSupport
Imports Simulation_Package
Namespace Simulator_LC.SubS_LC_SRPackage
''' <summary>
''' Device core whose ports are created in its constructor and connected to other cores in Bind.
''' </summary>
Public Class Block6_F_Control_LC_Timer_In_SubS_LC_SR
        Inherits OSimDeviceCore

  ''' <summary>
  ''' UnBind runs before any BindPort call, so each Bind connects against the cores the sim master
  ''' lists at that moment. ErrList is handed to every BindPort call for reporting.
  ''' </summary>
  Public Overrides Sub Bind(ErrList As OErrorList)
    Dim Other As OSimDeviceCore = Nothing
    MyBase.UnBind()
    ' Every core registered under "SubS_LC_SR.Block2" gets this core's d53out_Timer_Expired joined
    ' to its d53in_Timer_Expired. If none is registered, the loop body never runs and no binding
    ' is made for that output.
    For Each Other In MyBase.GetSimMaster().GetAllSimCoreNamed("SubS_LC_SR.Block2")
      MyBase.BindPort(Other, "d53out_Timer_Expired", "d53in_Timer_Expired", ErrList)
    Next
    ' Block3 cores are fetched twice, once per port pair: d6out to d6in here, then d75out to d75in
    ' in the next loop.
    For Each Other In MyBase.GetSimMaster().GetAllSimCoreNamed("SubS_LC_SR.Block3")
      MyBase.BindPort(Other, "d6out_LC_Monitoring_Status", "d6in_LC_Monitoring_Status", ErrList)
    Next
    For Each Other In MyBase.GetSimMaster().GetAllSimCoreNamed("SubS_LC_SR.Block3")
      MyBase.BindPort(Other, "d75out_LC_Failure_Status", "d75in_LC_Failure_Status", ErrList)
    Next
  End Sub

  ''' <summary>
  ''' The base constructor takes the device and the name in the reverse order of this constructor's
  ''' parameters. D is passed where every port class expects a Block6, so D must be a Block6 at run
  ''' time or the implicit conversion throws InvalidCastException; Block6.GetSimCore passes Me,
  ''' which meets this.
  ''' </summary>
  Public Sub New(N As String, D As F_Control_LC_Timer)
    MyBase.New(D, N)
    MyBase.SetStudioId("cc40b929-c932-4e38-84fd-54f261a7da62")
    ' Port is declared As Object, so SetStudioId is resolved by late binding at run time. The
    ' variable is reused for each port because the ports are later found by name through
    ' GetInPorts and GetOutPorts, not through this reference.
    Dim Port As Object = New InputPort_d1in_Receive_LC_State("d1in_Receive_LC_State", Me, D)
    Port.SetStudioId("df07eabb-e042-4b7c-8c79-46bdb9dfbce3")
    Port = New InputPort_d3in_LCPF_Protection_State("d3in_LCPF_Protection_State", Me, D)
    Port.SetStudioId("5fd2ccca-283d-4f10-9754-f33ecab74d01")
    Port = New InputPort_d51in_EST_EfeS_State("d51in_EST_EfeS_State", Me, D)
    Port.SetStudioId("717a813c-c7fd-43e0-90b9-cb170d635518")
    Port = New OutputPort_d53out_Timer_Expired("d53out_Timer_Expired", Me, D)
    Port.SetStudioId("2daf77cc-5cf3-42af-96aa-dcff8de19219")
    ' The D54 and D56 ports carry Integer values, D63 and D64 carry Boolean values, and the
    ' remaining ports carry strings.
    Port = New InputPort_D54in_Con_tmax_Closure_Timer("D54in_Con_tmax_Closure_Timer", Me, D)
    Port.SetStudioId("15724f3c-cc67-4411-b54a-c5a8c24733b3")
    Port = New InputPort_D56in_Con_t_PDI_Con_Loss_Deactivation_Timer("D56in_Con_t_PDI_Con_Loss_Deactivation_Timer", Me, D)
    Port.SetStudioId("34172623-8496-4853-b3a1-6609a5f829d8")
    Port = New InputPort_D63in_Con_Use_Closure_Timer("D63in_Con_Use_Closure_Timer", Me, D)
    Port.SetStudioId("ee1485e6-9054-4ee2-aa6e-76095363b28f")
    Port = New InputPort_D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer("D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer", Me, D)
    Port.SetStudioId("2c307810-dac4-4182-8044-54d668466035")
    Port = New InputPort_D68in_Failure_Status_After_Closure_Timer_Overrun("D68in_Failure_Status_After_Closure_Timer_Overrun", Me, D)
    Port.SetStudioId("357c872e-e49e-4642-804e-7316351b9e4d")
    Port = New OutputPort_d6out_LC_Monitoring_Status("d6out_LC_Monitoring_Status", Me, D)
    Port.SetStudioId("0b5c7f10-1fb9-4560-8d07-0d992f1f8e7f")
    Port = New OutputPort_d75out_LC_Failure_Status("d75out_LC_Failure_Status", Me, D)
    Port.SetStudioId("d7627dc8-217b-46d0-b945-6e82aaef31ad")
  End Sub

  ''' <summary>
  ''' Each nested port class only fixes the carried value type and an owner parameter typed as
  ''' Block6; all behaviour comes from OInputPort or OOutputPort.
  ''' </summary>
  Public Class InputPort_d1in_Receive_LC_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d3in_LCPF_Protection_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d51in_EST_EfeS_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d53out_Timer_Expired
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D54in_Con_tmax_Closure_Timer
        Inherits OInputPort(Of Integer)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D56in_Con_t_PDI_Con_Loss_Deactivation_Timer
        Inherits OInputPort(Of Integer)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D63in_Con_Use_Closure_Timer
        Inherits OInputPort(Of Boolean)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer
        Inherits OInputPort(Of Boolean)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D68in_Failure_Status_After_Closure_Timer_Overrun
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d6out_LC_Monitoring_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d75out_LC_Failure_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block6)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

End Class

<System.ComponentModel.ToolboxItem(True)>
Public Class Block6
        Inherits F_Control_LC_Timer
        Implements OISimDevice

  Public Sub New()
    SySimTooltip = "Block6:F_Control_LC_Timer"
  End Sub

  ''' <summary>
  ''' Assigning this WithEvents field attaches the three handlers at the end of the class; until
  ''' then no core event reaches Block6.
  ''' </summary>
  Protected WithEvents SimCore As OSimDeviceCore

  ''' <summary>
  ''' The first call builds the core under the name "SubS_LC_SR.Block6" and wires it, and later
  ''' calls return that same core.
  ''' </summary>
  Public Overridable Function GetSimCore() As OSimDeviceCore Implements OISimDevice.GetSimCore
      If SimCore Is Nothing Then
          SimCore = New Block6_F_Control_LC_Timer_In_SubS_LC_SR("SubS_LC_SR.Block6", Me)
          ' Connects Base component ports to their counterpart in the SimCore
          Dim TBase As Type = Me.GetType
          ' Starting from the runtime type's base, every ancestor that has a SimCore property, of
          ' any visibility and letter case, gets it set to this core.
          Do While Not TBase.BaseType Is Nothing
              Dim TProp As System.Reflection.PropertyInfo = TBase.BaseType.GetProperty("SimCore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
              If Not TProp Is Nothing Then
                  TProp.SetValue(Me, SimCore, Nothing)
              End If
              TBase = TBase.BaseType
          Loop
          ' Each name must equal one passed to a port constructor in the core, and the looked-up
          ' port replaces the inherited field.
          Me.d1in_Receive_LC_State = Me.SimCore.GetInPorts("d1in_Receive_LC_State")
          Me.d3in_LCPF_Protection_State = Me.SimCore.GetInPorts("d3in_LCPF_Protection_State")
          Me.d51in_EST_EfeS_State = Me.SimCore.GetInPorts("d51in_EST_EfeS_State")
          Me.d53out_Timer_Expired = Me.SimCore.GetOutPorts("d53out_Timer_Expired")
          Me.D54in_Con_tmax_Closure_Timer = Me.SimCore.GetInPorts("D54in_Con_tmax_Closure_Timer")
          Me.D56in_Con_t_PDI_Con_Loss_Deactivation_Timer = Me.SimCore.GetInPorts("D56in_Con_t_PDI_Con_Loss_Deactivation_Timer")
          Me.D63in_Con_Use_Closure_Timer = Me.SimCore.GetInPorts("D63in_Con_Use_Closure_Timer")
          Me.D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer = Me.SimCore.GetInPorts("D64in_Con_Use_PDI_Con_Loss_Deactivation_Timer")
          Me.D68in_Failure_Status_After_Closure_Timer_Overrun = Me.SimCore.GetInPorts("D68in_Failure_Status_After_Closure_Timer_Overrun")
          Me.d6out_LC_Monitoring_Status = Me.SimCore.GetOutPorts("d6out_LC_Monitoring_Status")
          Me.d75out_LC_Failure_Status = Me.SimCore.GetOutPorts("d75out_LC_Failure_Status")
      End If

      Return SimCore
    End Function

    <System.ComponentModel.Category("SySim")>
  <System.ComponentModel.Description("Control Tooltip")>
  Public Property SySimTooltip As String

  Private LastScanTime As TimeSpan
  Public Sub OnAdvanceTo(Tm As TimeSpan) Handles SimCore.OnAdvanceTo
    ' Each time advance queues one state-machine step at the given time, with a new Duration
    ' value.
    SMQueueStep(Tm, New Duration())
  End Sub
  Public Sub OnSimulationStart() Handles SimCore.OnSimulationStart
    ' SMGInitialize is called with False at simulation start, and SMGTerminate is called at
    ' simulation end.
    SMGInitialize(False)
  End Sub
  Public Sub OnSimulationEnd() Handles SimCore.OnSimulationEnd
    SMGTerminate()
  End Sub

End Class
End Namespace

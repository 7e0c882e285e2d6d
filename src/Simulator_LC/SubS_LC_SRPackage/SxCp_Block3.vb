' Builds the simulation core for Block3 and the Block3 device, which wraps F_SCI_LC_Report.
' OSimMaster.Start finds the Block3 field on the form and calls GetSimCore. GetSimCore creates the
' core, and the core's constructor registers the ports by name. GetSimCore then hands the core to
' the base class and points the base port fields at those registered ports. Bind, called after
' every core exists, connects P2out to Block5. During a run the core's events drive the machine:
' start initializes it, each 100 ms step runs SMQueueStep once, and stop terminates it.
Imports SySimFWK
Imports SMSupport
Imports Simulation_Package
Namespace Simulator_LC.SubS_LC_SRPackage
''' <summary>
''' Simulation core for Block3. It registers one port per port field of F_SCI_LC_Report and binds
''' the reports on P2out to the receiver, Block5.
''' </summary>
Public Class Block3_F_SCI_LC_Report_In_SubS_LC_SR
        Inherits OSimDeviceCore

  ''' <summary>
  ''' UnBind runs first. P2out is then bound to the P2in input of every core named
  ''' SubS_LC_SR.Block5. If none is found, no binding is made.
  ''' </summary>
  Public Overrides Sub Bind(ErrList As OErrorList)
    Dim Other As OSimDeviceCore = Nothing
    ' GetSimCore caches the core, so a Start after Stop calls Bind again on the same ports;
    ' clearing their Targets first keeps P2out from being bound to Block5 twice.
    MyBase.UnBind()
    ' Start fills Master.Cores and sets Master before calling any Bind, so Block5 is found
    ' whatever the order of the form's fields.
    For Each Other In MyBase.GetSimMaster().GetAllSimCoreNamed("SubS_LC_SR.Block5")
      ' A missing P2out or P2in adds an entry to ErrList, which Start traces as a bind error, and
      ' nothing is bound.
      MyBase.BindPort(Other, "P2out", "P2in", ErrList)
    Next
  End Sub

  ''' <summary>
  ''' D is passed to port constructors typed for Block3, so it must be a Block3 at run time.
  ''' Block3.GetSimCore always passes itself.
  ''' </summary>
  Public Sub New(N As String, D As F_SCI_LC_Report)
    ' The base constructor takes the device first and the name second, the reverse of this
    ' constructor's parameters.
    MyBase.New(D, N)
    ' Each port constructor registers the port with this core under the name given here. The
    ' names must equal the strings that Block3.GetSimCore and the peer Bind calls look up.
    Dim Port As Object = New InputPort_d1in_Receive_LC_State("d1in_Receive_LC_State", Me, D)
    ' Registration order is the order of Ports, and so the order in which the host latches these
    ' inputs and the watch lists them.
    Port = New InputPort_d3in_LCPF_Protection_State("d3in_LCPF_Protection_State", Me, D)
    Port = New InputPort_d4in_Obstacle_Detection_Status("d4in_Obstacle_Detection_Status", Me, D)
    Port = New InputPort_d7in_Detection_Element_Status("d7in_Detection_Element_Status", Me, D)
    Port = New InputPort_d81in_Local_Operation_Handover("d81in_Local_Operation_Handover", Me, D)
    Port = New InputPort_d6in_LC_Monitoring_Status("d6in_LC_Monitoring_Status", Me, D)
    Port = New InputPort_d61in_LC_Failure_Status("d61in_LC_Failure_Status", Me, D)
    Port = New InputPort_d62in_LCPF_Failure_Status("d62in_LCPF_Failure_Status", Me, D)
    Port = New OutputPort_P2out("P2out", Me, D)
    Port = New InputPort_d9in_Changed_Monitoring_State("d9in_Changed_Monitoring_State", Me, D)
    Port = New InputPort_d75in_LC_Failure_Status("d75in_LC_Failure_Status", Me, D)
    Port = New InputPort_d82in_Local_Operation_Handover("d82in_Local_Operation_Handover", Me, D)
    Port = New InputPort_d50in_PDI_Connection_State("d50in_PDI_Connection_State", Me, D)
    Port = New InputOutputPort_p3inout("p3inout", Me, D)
  End Sub

  ''' <summary>
  ''' Every String port here is IConvertible, so it queues arriving values and latches the first one
  ''' at each step.
  ''' </summary>
  Public Class InputPort_d1in_Receive_LC_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d3in_LCPF_Protection_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d4in_Obstacle_Detection_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d7in_Detection_Element_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d81in_Local_Operation_Handover
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d6in_LC_Monitoring_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d61in_LC_Failure_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d62in_LCPF_Failure_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' SetValue and SendEvent hand the value straight to every bound input during the same step; the
  ''' receiver latches it on the next step.
  ''' </summary>
  Public Class OutputPort_P2out
        Inherits OOutputPort(Of SCI_LC_Report)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d9in_Changed_Monitoring_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d75in_LC_Failure_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d82in_Local_Operation_Handover
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_d50in_PDI_Connection_State
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  ''' <summary>
  ''' F_SCI_Specific is not IConvertible, so as an input this port carries events: a message passing
  ''' the StudioId filter is posted to Block3's queue.
  ''' </summary>
  Public Class InputOutputPort_p3inout
        Inherits OInputOutputPort(Of F_SCI_Specific)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block3)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

End Class

<System.ComponentModel.ToolboxItem(True)>
Public Class Block3
        Inherits F_SCI_LC_Report
        Implements OISimDevice

  Public Sub New()
    SySimTooltip = "Block3:F_SCI_LC_Report"
  End Sub

  ''' <summary>
  ''' WithEvents makes the Handles clauses below follow whichever core is assigned here.
  ''' </summary>
  Protected WithEvents SimCore As OSimDeviceCore

  Public Overridable Function GetSimCore() As OSimDeviceCore Implements OISimDevice.GetSimCore
      ' Only the first call creates the core; later calls return the same core with its ports and
      ' latched values.
      If SimCore Is Nothing Then
          SimCore = New Block3_F_SCI_LC_Report_In_SubS_LC_SR("SubS_LC_SR.Block3", Me)
          ' Connects Base component ports to their counterpart in the SimCore
          Dim TBase As Type = Me.GetType
          ' Climbs the inheritance chain and sets any property matching "SimCore", public or not,
          ' ignoring case, to this core. Base types without such a property are skipped.
          Do While Not TBase.BaseType Is Nothing
              Dim TProp As System.Reflection.PropertyInfo = TBase.BaseType.GetProperty("SimCore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
              If Not TProp Is Nothing Then
                  TProp.SetValue(Me, SimCore, Nothing)
              End If
              TBase = TBase.BaseType
          Loop
          ' GetInPorts returns an OPort, so each assignment narrows to the field's port type. A
          ' name that differs from the one registered in the constructor leaves the field Nothing.
          Me.d1in_Receive_LC_State = Me.SimCore.GetInPorts("d1in_Receive_LC_State")
          Me.d3in_LCPF_Protection_State = Me.SimCore.GetInPorts("d3in_LCPF_Protection_State")
          Me.d4in_Obstacle_Detection_Status = Me.SimCore.GetInPorts("d4in_Obstacle_Detection_Status")
          Me.d7in_Detection_Element_Status = Me.SimCore.GetInPorts("d7in_Detection_Element_Status")
          Me.d81in_Local_Operation_Handover = Me.SimCore.GetInPorts("d81in_Local_Operation_Handover")
          Me.d6in_LC_Monitoring_Status = Me.SimCore.GetInPorts("d6in_LC_Monitoring_Status")
          Me.d61in_LC_Failure_Status = Me.SimCore.GetInPorts("d61in_LC_Failure_Status")
          Me.d62in_LCPF_Failure_Status = Me.SimCore.GetInPorts("d62in_LCPF_Failure_Status")
          Me.P2out = Me.SimCore.GetOutPorts("P2out")
          Me.d9in_Changed_Monitoring_State = Me.SimCore.GetInPorts("d9in_Changed_Monitoring_State")
          Me.d75in_LC_Failure_Status = Me.SimCore.GetInPorts("d75in_LC_Failure_Status")
          Me.d82in_Local_Operation_Handover = Me.SimCore.GetInPorts("d82in_Local_Operation_Handover")
          Me.d50in_PDI_Connection_State = Me.SimCore.GetInPorts("d50in_PDI_Connection_State")
          ' GetInPorts and GetOutPorts search the same list, so this lookup also finds the
          ' input-output port. A message whose StudioId was not added below is traced as refused
          ' and never queued.
          Me.p3inout = Me.SimCore.GetInPorts("p3inout")
          ' p3inout accepts only the status request that F_SCI_LC_Report's queue dispatches.
          Me.p3inout.AddAllowedInputSignal("48196696-cc52-49d9-ba0f-aca10fa13d1d")
      End If

      Return SimCore
    End Function

    <System.ComponentModel.Category("SySim")>
  <System.ComponentModel.Description("Control Tooltip")>
  Public Property SySimTooltip As String

  Public Sub OnAdvanceTo(Tm As TimeSpan) Handles SimCore.OnAdvanceTo
    ' The TimeSpan widens to SMSupport.Time in milliseconds, for example 300 ms after three steps.
    ' The fresh Duration passed for TTL is not read back, and the host steps every 100 ms
    ' regardless.
    SMQueueStep(Tm, New Duration())
  End Sub
  Public Sub OnSimulationStart() Handles SimCore.OnSimulationStart
    ' Start raises this only after all cores are bound, so anything the machine sends on P2out
    ' while initializing reaches Block5.
    SMGInitialize(False)
  End Sub
  Public Sub OnSimulationEnd() Handles SimCore.OnSimulationEnd
    ' Raised by the host's Stop; the core and its ports stay cached for the next Start.
    SMGTerminate()
  End Sub

End Class
End Namespace

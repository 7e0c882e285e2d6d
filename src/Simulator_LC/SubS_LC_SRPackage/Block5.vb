' Wraps the S_SCI_LC_Receive behaviour as a simulator device. GetSimCore lazily builds one device
' core named "SubS_LC_SR.Block5", hands it to every ancestor's SimCore property, and then points
' the inherited port fields at the core's ports, looked up by name. After that the core drives the
' object through three events: simulation start initialises the state machine, each time advance
' queues a step, and simulation end terminates it. GetSimCore must run before any of those events
' can reach this object, because the handlers are attached only when the WithEvents field is
' assigned.
Imports SySimFWK
Imports EULYNX_Profile.Data_Types
Imports SMSupport
Imports Simulation_Package
Namespace Simulator_LC.SubS_LC_SRPackage
''' <summary>
''' ToolboxItem(True) lets designers offer Block5 in their toolbox.
''' </summary>
<System.ComponentModel.ToolboxItem(True)>
Public Class Block5
        Inherits S_SCI_LC_Receive
        Implements OISimDevice

  Public Sub New()
    SySimTooltip = "Block5:S_SCI_LC_Receive"
  End Sub

  ''' <summary>
  ''' Assigning this WithEvents field attaches the Handles methods below; while it is Nothing, no
  ''' core event reaches this object.
  ''' </summary>
  Protected WithEvents SimCore As OSimDeviceCore

  ''' <summary>
  ''' Repeat calls return the same core; only the first call creates it and wires the ports.
  ''' </summary>
  Public Overridable Function GetSimCore() As OSimDeviceCore Implements OISimDevice.GetSimCore
      If SimCore Is Nothing Then
          SimCore = New Block5_S_SCI_LC_Receive_In_SubS_LC_SR("SubS_LC_SR.Block5", Me)
          ' Connects Base component ports to their counterpart in the SimCore
          Dim TBase As Type = Me.GetType
          ' The loop inspects the base type of TBase, so it checks every ancestor of the runtime
          ' type up to Object but not the runtime type itself. It sets each SimCore property it
          ' finds, whatever its visibility or letter case.
          Do While Not TBase.BaseType Is Nothing
              Dim TProp As System.Reflection.PropertyInfo = TBase.BaseType.GetProperty("SimCore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
              If Not TProp Is Nothing Then
                  TProp.SetValue(Me, SimCore, Nothing)
              End If
              TBase = TBase.BaseType
          Loop
          ' Each lookup string has to match a port name the core registered, and the result
          ' replaces the inherited port field.
          Me.d18out_Msg_Detection_Element_Status = Me.SimCore.GetOutPorts("d18out_Msg_Detection_Element_Status")
          Me.d50in_PDI_Connection_State = Me.SimCore.GetInPorts("d50in_PDI_Connection_State")
          Me.d5out_Msg_LC_Functional_Status = Me.SimCore.GetOutPorts("d5out_Msg_LC_Functional_Status")
          Me.d61out_Msg_LC_Monitoring_Status_Closure_timer = Me.SimCore.GetOutPorts("d61out_Msg_LC_Monitoring_Status_Closure_timer")
          Me.d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter = Me.SimCore.GetOutPorts("d62out_Msg_LC_Monitoring_Status_Changed_Monitoring_Parameter")
          Me.d71out_Msg_LC_Failure_Status_Non_Critical = Me.SimCore.GetOutPorts("d71out_Msg_LC_Failure_Status_Non_Critical")
          Me.d72out_Msg_LC_Failure_Status_Critical = Me.SimCore.GetOutPorts("d72out_Msg_LC_Failure_Status_Critical")
          Me.d8out_Msg_Local_Request = Me.SimCore.GetOutPorts("d8out_Msg_Local_Request")
          Me.d91out_Msg_Obstacle_Detection_Status = Me.SimCore.GetOutPorts("d91out_Msg_Obstacle_Detection_Status")
          Me.d9out_Msg_Local_Operation_Handover = Me.SimCore.GetOutPorts("d9out_Msg_Local_Operation_Handover")
          Me.P2in = Me.SimCore.GetInPorts("P2in")
          ' P2in is the only port given a list of allowed input signals, and these seven
          ' identifiers are registered on it.
          Me.P2in.AddAllowedInputSignal("aa8ba199-589b-4c57-a30e-23f84fd3f859")
          Me.P2in.AddAllowedInputSignal("5440725f-5f89-463d-88c2-cff91d260e45")
          Me.P2in.AddAllowedInputSignal("ab8c67b9-e9c9-4549-9ac7-0627bddca4af")
          Me.P2in.AddAllowedInputSignal("1d451154-23ca-4ba2-a275-dd977451df8f")
          Me.P2in.AddAllowedInputSignal("0594e445-4f73-4600-b6fa-6ea8eb085fe1")
          Me.P2in.AddAllowedInputSignal("daeb7b23-f630-4410-94e2-51148cbe0e46")
          Me.P2in.AddAllowedInputSignal("734db8d7-5cda-478b-8ce9-8b51929db8a0")
          Me.t18out_Msg_Detection_Element_Status = Me.SimCore.GetOutPorts("t18out_Msg_Detection_Element_Status")
          Me.t5out_Msg_LC_Functional_Status = Me.SimCore.GetOutPorts("t5out_Msg_LC_Functional_Status")
          Me.t6out_Msg_LC_Monitoring_Status = Me.SimCore.GetOutPorts("t6out_Msg_LC_Monitoring_Status")
          Me.t7out_Msg_LC_Failure_Status = Me.SimCore.GetOutPorts("t7out_Msg_LC_Failure_Status")
          Me.t8out_Msg_Local_Request = Me.SimCore.GetOutPorts("t8out_Msg_Local_Request")
          Me.t91out_Msg_Obstacle_Detection_Status = Me.SimCore.GetOutPorts("t91out_Msg_Obstacle_Detection_Status")
          Me.t9out_Msg_Local_Operation_Handover = Me.SimCore.GetOutPorts("t9out_Msg_Local_Operation_Handover")
      End If

      Return SimCore
    End Function

    <System.ComponentModel.Category("SySim")>
  <System.ComponentModel.Description("Control Tooltip")>
  Public Property SySimTooltip As String

  Private LastScanTime As TimeSpan
  Public Sub OnAdvanceTo(Tm As TimeSpan) Handles SimCore.OnAdvanceTo
    ' Every time advance queues one state-machine step at the new time, with a fresh Duration
    ' value.
    SMQueueStep(Tm, New Duration())
  End Sub
  Public Sub OnSimulationStart() Handles SimCore.OnSimulationStart
    SMGInitialize(False)
  End Sub
  Public Sub OnSimulationEnd() Handles SimCore.OnSimulationEnd
    SMGTerminate()
  End Sub

End Class
End Namespace

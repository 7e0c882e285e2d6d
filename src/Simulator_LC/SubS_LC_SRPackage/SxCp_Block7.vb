' Makes the F_Observe_Detection_Element behaviour a simulator device. Its core registers three
' ports: two inputs, carrying a string status and a Boolean, and one string output. Bind joins
' that output to the d7in_Detection_Element_Status input of every core named "SubS_LC_SR.Block3".
' Block7 creates the core lazily in GetSimCore, shares it with its ancestors' SimCore properties,
' copies the ports into its inherited fields by name, and forwards the core's start, advance and
' end events to the state machine.
Imports SySimFWK
Imports EULYNX_Profile.Data_Types
Imports SMSupport
Imports Simulation_Package
Namespace Simulator_LC.SubS_LC_SRPackage
Public Class Block7_F_Observe_Detection_Element_In_SubS_LC_SR
        Inherits OSimDeviceCore

  ''' <summary>
  ''' UnBind runs before the loop; with no Block3 core registered, no binding is made for
  ''' d7out_Detection_Element_Status.
  ''' </summary>
  Public Overrides Sub Bind(ErrList As OErrorList)
    Dim Other As OSimDeviceCore = Nothing
    MyBase.UnBind()
    For Each Other In MyBase.GetSimMaster().GetAllSimCoreNamed("SubS_LC_SR.Block3")
      MyBase.BindPort(Other, "d7out_Detection_Element_Status", "d7in_Detection_Element_Status", ErrList)
    Next
  End Sub

  ''' <summary>
  ''' D must be a Block7 at run time, because each port constructor takes its owner as Block7 and
  ''' the conversion from F_Observe_Detection_Element happens implicitly; Block7.GetSimCore passes
  ''' Me, which meets this.
  ''' </summary>
  Public Sub New(N As String, D As F_Observe_Detection_Element)
    MyBase.New(D, N)
    MyBase.SetStudioId("54b6bf9a-82c8-46a4-824b-d7962f036033")
    ' Port is typed Object, so SetStudioId is late-bound, and the port is later fetched by name
    ' rather than through this variable.
    Dim Port As Object = New InputPort_D108in_Detection_Element_Status("D108in_Detection_Element_Status", Me, D)
    Port.SetStudioId("e2b1b0bf-eda3-40e1-b12d-84b1b4a130b4")
    Port = New InputPort_D118in_Con_Use_Detection_Element("D118in_Con_Use_Detection_Element", Me, D)
    Port.SetStudioId("e09fecae-1cc6-4efc-be00-9c39ed577b97")
    Port = New OutputPort_d7out_Detection_Element_Status("d7out_Detection_Element_Status", Me, D)
    Port.SetStudioId("c38b40ea-ef6e-425d-af09-aba6b1c26cd7")
  End Sub

  Public Class InputPort_D108in_Detection_Element_Status
        Inherits OInputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block7)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class InputPort_D118in_Con_Use_Detection_Element
        Inherits OInputPort(Of Boolean)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block7)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

  Public Class OutputPort_d7out_Detection_Element_Status
        Inherits OOutputPort(Of String)
    Public Sub New(N As String, Core As OSimDeviceCore, PortOwner As Block7)
      MyBase.New(N, Core, PortOwner)
    End Sub
  End Class

End Class

<System.ComponentModel.ToolboxItem(True)>
Public Class Block7
        Inherits F_Observe_Detection_Element
        Implements OISimDevice

  Public Sub New()
    SySimTooltip = "Block7:F_Observe_Detection_Element"
  End Sub

  Protected WithEvents SimCore As OSimDeviceCore

  ''' <summary>
  ''' Only the first call creates the core and wires it, and the names looked up below must match
  ''' those registered in the core's constructor.
  ''' </summary>
  Public Overridable Function GetSimCore() As OSimDeviceCore Implements OISimDevice.GetSimCore
      If SimCore Is Nothing Then
          SimCore = New Block7_F_Observe_Detection_Element_In_SubS_LC_SR("SubS_LC_SR.Block7", Me)
          ' Connects Base component ports to their counterpart in the SimCore
          Dim TBase As Type = Me.GetType
          ' Ancestors from the runtime type's base up to Object are searched for a SimCore
          ' property of any visibility, and each one found receives the core.
          Do While Not TBase.BaseType Is Nothing
              Dim TProp As System.Reflection.PropertyInfo = TBase.BaseType.GetProperty("SimCore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
              If Not TProp Is Nothing Then
                  TProp.SetValue(Me, SimCore, Nothing)
              End If
              TBase = TBase.BaseType
          Loop
          Me.D108in_Detection_Element_Status = Me.SimCore.GetInPorts("D108in_Detection_Element_Status")
          Me.D118in_Con_Use_Detection_Element = Me.SimCore.GetInPorts("D118in_Con_Use_Detection_Element")
          Me.d7out_Detection_Element_Status = Me.SimCore.GetOutPorts("d7out_Detection_Element_Status")
      End If

      Return SimCore
    End Function

    <System.ComponentModel.Category("SySim")>
  <System.ComponentModel.Description("Control Tooltip")>
  Public Property SySimTooltip As String

  Private LastScanTime As TimeSpan
  ''' <summary>
  ''' Each time advance queues one state-machine step at that time, with a new Duration value.
  ''' </summary>
  Public Sub OnAdvanceTo(Tm As TimeSpan) Handles SimCore.OnAdvanceTo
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

' Stand-in for the simulation framework (device cores, ports, bindings and the host that runs
' them), written from this project's calls.
Namespace SySimFWK

    Public Interface ICopyable
        Function Copy(POrigin As ICopyable) As Boolean
    End Interface

    Public Interface ITextable
        Sub ToText(ByRef Txt As String, ShowContainment As Boolean)
    End Interface

    Public Class ODataUtils
        ''' <summary>
        ''' An ITextable writes itself; anything else appends its name or text.
        ''' </summary>
        Public Shared Sub ToText(Value As Object, ByRef Txt As String, ShowContainment As Boolean)
            If TypeOf Value Is ITextable Then
                CType(Value, ITextable).ToText(Txt, ShowContainment)
            ElseIf Value IsNot Nothing Then
                Txt &= Value.ToString()
            End If
        End Sub

        ''' <summary>
        ''' A value as its text; a message as its name followed by its fields in brackets.
        ''' </summary>
        Friend Shared Function Text(Value As Object) As String
            Dim Msg As SMSupport.SMEventMessage = TryCast(Value, SMSupport.SMEventMessage)
            Dim Txt As String = If(Msg Is Nothing, "", Msg.GetMessageName())
            ToText(Value, Txt, Msg IsNot Nothing)
            Return Txt
        End Function
    End Class

    Public Class OErrorList
        Inherits List(Of String)
    End Class

    Public Interface OISimDevice
        Function GetSimCore() As OSimDeviceCore
    End Interface

    ''' <summary>
    ''' A named block of the simulation: it owns the ports its constructor registers and binds its
    ''' outputs to other cores' inputs.
    ''' </summary>
    Public MustInherit Class OSimDeviceCore
        Public Event OnAdvanceTo(Tm As TimeSpan)
        Public Event OnSimulationStart()
        Public Event OnSimulationEnd()

        Friend ReadOnly Name As String
        Friend ReadOnly Device As Object
        Friend ReadOnly Ports As New List(Of OPort)
        Friend Master As OSimMaster

        Public Sub New(Device As Object, Name As String)
            Me.Device = Device
            Me.Name = Name
        End Sub

        ''' <summary>
        ''' Nothing in this stand-in reads StudioIds of cores or ports; events are told apart by
        ''' their own.
        ''' </summary>
        Public Sub SetStudioId(Id As String)
        End Sub

        Public Function GetSimMaster() As OSimMaster
            Return Master
        End Function

        Public MustOverride Sub Bind(ErrList As OErrorList)

        Public Sub UnBind()
            For Each Port As OPort In Ports
                Port.Targets.Clear()
            Next
        End Sub

        ''' <summary>
        ''' Binds this core's output OutName to the input InName of Other; a missing port goes to
        ''' ErrList and binds nothing.
        ''' </summary>
        Public Sub BindPort(Other As OSimDeviceCore, OutName As String, InName As String, ErrList As OErrorList)
            Dim Source As OPort = GetOutPorts(OutName)
            Dim Target As OPort = Other.GetInPorts(InName)
            If Source Is Nothing Then
                ErrList.Add(Name & " has no port " & OutName)
            ElseIf Target Is Nothing Then
                ErrList.Add(Other.Name & " has no port " & InName)
            Else
                Source.Targets.Add(Target)
            End If
        End Sub

        ' Port names are unique within a core, so both lookups search the one list.
        Public Function GetInPorts(PortName As String) As OPort
            Return Ports.Find(Function(P) P.Name = PortName)
        End Function

        Public Function GetOutPorts(PortName As String) As OPort
            Return Ports.Find(Function(P) P.Name = PortName)
        End Function

        Public Sub EnterState(Id As String, StateName As String)
            Master.Trace(Name & " enters " & StateName)
        End Sub

        Friend Sub AdvanceTo(Tm As TimeSpan)
            RaiseEvent OnAdvanceTo(Tm)
        End Sub

        Friend Sub StartSimulation()
            RaiseEvent OnSimulationStart()
        End Sub

        Friend Sub EndSimulation()
            RaiseEvent OnSimulationEnd()
        End Sub
    End Class

    ''' <summary>
    ''' What every port shares: its name, its core and owner, and the inputs an output is bound to.
    ''' </summary>
    Public MustInherit Class OPort
        Friend ReadOnly Name As String
        Friend ReadOnly Core As OSimDeviceCore
        Friend ReadOnly Owner As Object
        Friend ReadOnly Targets As New List(Of OPort)
        ' The last value or event this port sent or accepted, as the watch shows it.
        Friend Shown As String = ""

        Protected Sub New(Name As String, Core As OSimDeviceCore, Owner As Object)
            Me.Name = Name
            Me.Core = Core
            Me.Owner = Owner
            Core.Ports.Add(Me)
        End Sub

        Public Sub SetStudioId(Id As String)
        End Sub

        Friend Overridable Sub Latch()
        End Sub

        Friend Overridable Sub Receive(Value As Object)
        End Sub

        ''' <summary>
        ''' Sets this input from the command box; False when the text does not fit the port.
        ''' </summary>
        Friend Overridable Function SetText(Text As String) As Boolean
            Return False
        End Function

        Friend Overridable Function ValueText() As String
            Return Shown
        End Function

        ''' <summary>
        ''' Sends a value or an event to every input this output is bound to.
        ''' </summary>
        Protected Sub Deliver(Value As Object)
            Shown = ODataUtils.Text(Value)
            Core.Master.Trace(Core.Name & "." & Name & " = " & Shown)
            For Each Target As OPort In Targets
                Target.Receive(Value)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Values arriving within a step wait in order; each step latches the first of them. A port
    ''' whose type is not a plain value carries events instead, filtered by their StudioIds and
    ''' posted to the owning machine's queue.
    ''' </summary>
    Public Class OInputPort(Of T)
        Inherits OPort

        Private ReadOnly Pending As New Queue(Of T)
        Private ReadOnly Allowed As New List(Of String)
        Private Latched As T
        Private Previous As T
        Private Masked As Boolean

        Public Sub New(Name As String, Core As OSimDeviceCore, Owner As Object)
            MyBase.New(Name, Core, Owner)
        End Sub

        Private ReadOnly Property CarriesEvents As Boolean
            Get
                Return Not GetType(IConvertible).IsAssignableFrom(GetType(T))
            End Get
        End Property

        Public Function GetLatchedValue() As T
            Return If(Masked, Previous, Latched)
        End Function

        ''' <summary>
        ''' Latches the next waiting value and says whether there was one. Until the next call,
        ''' Mask(True) shows the value latched before.
        ''' </summary>
        Public Function Decrement() As Boolean
            Previous = Latched
            If Pending.Count = 0 Then Return False
            Latched = Pending.Dequeue()
            Return True
        End Function

        Public Sub Mask(What As Boolean)
            Masked = What
        End Sub

        Public Sub AddAllowedInputSignal(StudioId As String)
            Allowed.Add(StudioId)
        End Sub

        Friend Overrides Sub Latch()
            Decrement()
        End Sub

        Friend Overrides Sub Receive(Value As Object)
            If Not CarriesEvents Then
                Pending.Enqueue(Value)
            ElseIf Allowed.Contains(CType(Value, SMSupport.SMEventMessage).GetStudioId()) Then
                Shown = ODataUtils.Text(Value)
                CObj(Owner).GetQueue().Post(Value)
            Else
                Core.Master.Trace(Core.Name & "." & Name & " refuses " & ODataUtils.Text(Value))
            End If
        End Sub

        ''' <summary>
        ''' A value port converts the text to its type; an event port takes the name of a message
        ''' class and receives a new message of it, sent by the host.
        ''' </summary>
        Friend Overrides Function SetText(Text As String) As Boolean
            If Not CarriesEvents Then
                Try
                    Receive(Convert.ChangeType(Text, GetType(T), Globalization.CultureInfo.InvariantCulture))
                    Return True
                Catch Ex As Exception When TypeOf Ex Is FormatException OrElse TypeOf Ex Is OverflowException
                    Return False
                End Try
            End If
            Dim MsgType As Type = AppDomain.CurrentDomain.GetAssemblies().Select(Function(A) A.GetType(Text)).FirstOrDefault(Function(Found) Found IsNot Nothing)
            If MsgType Is Nothing OrElse Not GetType(SMSupport.SMEventMessage).IsAssignableFrom(MsgType) Then Return False
            Receive(Activator.CreateInstance(MsgType, Core.Master))
            Return True
        End Function

        Friend Overrides Function ValueText() As String
            Return If(CarriesEvents, Shown, ODataUtils.Text(Latched))
        End Function
    End Class

    Public Class OOutputPort(Of T)
        Inherits OPort

        Public Sub New(Name As String, Core As OSimDeviceCore, Owner As Object)
            MyBase.New(Name, Core, Owner)
        End Sub

        Public Sub SetValue(Value As T)
            Deliver(Value)
        End Sub

        Public Sub SendEvent(Msg As SMSupport.SMEventMessage)
            Deliver(Msg)
        End Sub
    End Class

    Public Class OInputOutputPort(Of T)
        Inherits OInputPort(Of T)

        Public Sub New(Name As String, Core As OSimDeviceCore, Owner As Object)
            MyBase.New(Name, Core, Owner)
        End Sub

        Public Sub SendEvent(Msg As SMSupport.SMEventMessage)
            Deliver(Msg)
        End Sub
    End Class

    ''' <summary>
    ''' The host: it runs the blocks it finds on a form in steps of 100 ms of simulated time and
    ''' writes one trace line to standard output for every value, event and state change.
    ''' </summary>
    Public Class OSimMaster
        Friend Const StepMs As Integer = 100
        Friend ReadOnly Cores As New List(Of OSimDeviceCore)
        Friend Time As Long
        Friend Running As Boolean

        ''' <summary>
        ''' Takes every OISimDevice field of the form, creates and binds its core, then starts
        ''' each core's machine.
        ''' </summary>
        Friend Sub Start(Form As Object)
            Cores.Clear()
            For Each Field As Reflection.FieldInfo In Form.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
                Dim Device As OISimDevice = TryCast(Field.GetValue(Form), OISimDevice)
                If Device IsNot Nothing Then
                    Dim Core As OSimDeviceCore = Device.GetSimCore()
                    Core.Master = Me
                    Cores.Add(Core)
                End If
            Next
            Dim Errors As New OErrorList
            For Each Core As OSimDeviceCore In Cores
                Core.Bind(Errors)
            Next
            For Each E As String In Errors
                Trace("bind error: " & E)
            Next
            Running = True
            For Each Core As OSimDeviceCore In Cores
                Core.StartSimulation()
            Next
        End Sub

        ''' <summary>
        ''' One step: the time advances, every input latches its next value, then every core
        ''' runs.
        ''' </summary>
        Friend Sub DoStep()
            Time += StepMs
            For Each Port As OPort In Cores.SelectMany(Function(C) C.Ports)
                Port.Latch()
            Next
            For Each Core As OSimDeviceCore In Cores
                Core.AdvanceTo(TimeSpan.FromMilliseconds(Time))
            Next
        End Sub

        Friend Sub [Stop]()
            Running = False
            For Each Core As OSimDeviceCore In Cores
                Core.EndSimulation()
            Next
        End Sub

        Public Function GetAllSimCoreNamed(Name As String) As List(Of OSimDeviceCore)
            Return Cores.FindAll(Function(C) C.Name = Name)
        End Function

        Friend Sub Trace(Text As String)
            Console.WriteLine("[" & Time & " ms] " & Text)
        End Sub

        ''' <summary>
        ''' Runs one command of the control bar: "Core.port=value" sets an input or posts a message
        ''' to an event port, "Core:Attribute=value" sets a machine's attribute. An unknown name or
        ''' a value that does not fit is traced and changes nothing.
        ''' </summary>
        Friend Sub Execute(Command As String)
            Dim Eq As Integer = Command.IndexOf("="c)
            Dim Name As String = If(Eq < 0, Command, Command.Substring(0, Eq)).Trim()
            Dim Value As String = If(Eq < 0, "", Command.Substring(Eq + 1).Trim())
            Dim Split As Integer = Name.IndexOf(":"c)
            Dim IsAttribute As Boolean = Split >= 0
            If Not IsAttribute Then Split = Name.LastIndexOf("."c)
            Dim Core As OSimDeviceCore = If(Split < 0, Nothing, Cores.Find(Function(C) C.Name = Name.Substring(0, Split)))
            Dim Member As String = Name.Substring(Split + 1)
            Dim Port As OPort = If(Core Is Nothing OrElse IsAttribute, Nothing, Core.GetInPorts(Member))
            If Eq < 0 OrElse Core Is Nothing Then
                Trace("unknown name: " & Name)
            ElseIf IsAttribute Then
                If Not SimSupport.SimPrimitives.AttributeNames(Core.Device).Contains(Member) Then
                    Trace("unknown name: " & Name)
                ElseIf SimSupport.SimPrimitives.SetAttribute(Core.Device, Member, Value) = 0 Then
                    Trace("wrong value for " & Name & ": " & Value)
                End If
            ElseIf Port Is Nothing Then
                Trace("unknown name: " & Name)
            ElseIf Not Port.SetText(Value) Then
                Trace("wrong value for " & Name & ": " & Value)
            End If
        End Sub

        ''' <summary>
        ''' Every port of every core with its value, then every attribute of each running machine.
        ''' </summary>
        Friend Function Watch() As List(Of String())
            Dim Rows As New List(Of String())
            For Each Core As OSimDeviceCore In Cores
                For Each Port As OPort In Core.Ports
                    Rows.Add({Core.Name & "." & Port.Name, Port.ValueText()})
                Next
                For Each Attribute As String In SimSupport.SimPrimitives.AttributeNames(Core.Device)
                    Rows.Add({Core.Name & ":" & Attribute, SimSupport.SimPrimitives.GetAttribute(Core.Device, Attribute)})
                Next
            Next
            Return Rows
        End Function
    End Class

End Namespace

' Stand-in for the simulation framework (notification and attribute hooks), written from this
' project's calls. Notifications have no effect; the attribute hooks serve the control bar's watch.
Namespace SimSupport

    Public Class SimStringArray
    End Class

    Public Class SimPrimitives
        Public Enum NotifyEnum
            ClassAdded
            TransitionTaken
            StateEntered
            OperationStarted
            OperationEnded
            ReactionStarted
            ThreadStarted
            ThreadCompleted
        End Enum

        Public Const NullString As String = ""

        Public Delegate Sub DInjectEvent(ByRef RetValue As Integer, ByRef TheEvent As String, ByRef Params As SimStringArray, ByRef pInstance As Object)
        Public Delegate Sub DGetAttribute(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByVal buflen As Integer, ByRef pInstance As Object)
        Public Delegate Sub DSetAttribute(ByRef RetValue As Integer, ByRef Name As String, ByRef Value As String, ByRef pInstance As Object)

        Private Shared ReadOnly Registered As New Dictionary(Of Object, Tuple(Of DInjectEvent, DGetAttribute, DSetAttribute))

        Public Shared Sub SimSetModelId(Id As String)
        End Sub

        ''' <summary>
        ''' Every machine calls this on start, so it must not drop the hooks the others registered.
        ''' </summary>
        Public Shared Sub SimInitialize()
        End Sub

        Public Shared Sub RtsNotify(Instance As Object, Kind As NotifyEnum, Id As String, Count As Integer, Text As String)
        End Sub

        Public Shared Sub RtsNotifySynchronous(Instance As Object, Kind As NotifyEnum, Id As String, Count As Integer, Text As String, Inject As DInjectEvent, GetAttribute As DGetAttribute, SetAttribute As DSetAttribute)
            Registered(Instance) = Tuple.Create(Inject, GetAttribute, SetAttribute)
        End Sub

        Public Shared Sub RtsUnregister(Instance As Object)
            Registered.Remove(Instance)
        End Sub

        Friend Shared Function GetAttribute(Instance As Object, Name As String) As String
            Dim RetValue As Integer
            Dim Value As String = ""
            Registered(Instance).Item2.Invoke(RetValue, Name, Value, 256, Instance)
            Return Value
        End Function

        Friend Shared Function SetAttribute(Instance As Object, Name As String, Value As String) As Integer
            Dim RetValue As Integer
            Registered(Instance).Item3.Invoke(RetValue, Name, Value, Instance)
            Return RetValue
        End Function

        ''' <summary>
        ''' The names a registered machine lists under "$AttributeNames", each once; none for an
        ''' instance that is not registered.
        ''' </summary>
        Friend Shared Function AttributeNames(Instance As Object) As List(Of String)
            If Not Registered.ContainsKey(Instance) Then Return New List(Of String)
            Return GetAttribute(Instance, "$AttributeNames").Split("|"c).Skip(1).Distinct().ToList()
        End Function
    End Class

End Namespace

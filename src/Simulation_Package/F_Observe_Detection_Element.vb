Namespace Simulation_Package

''' <summary>
''' While D118in is True, reports the detection element on d7out as "Vacant", "Occupied" or, for
''' any other reading of D108in, "Failed": the three texts F_SCI_LC_Report reacts to. A report is
''' written only when it changes; while D118in is False nothing is written.
''' </summary>
<System.ComponentModel.ToolboxItem(False)>
Public Class F_Observe_Detection_Element
    Inherits SMSupport.SMQueued

    Private LastStatus As String
    Protected D108in_Detection_Element_Status As SySimFWK.OInputPort(Of String)
    Protected D118in_Con_Use_Detection_Element As SySimFWK.OInputPort(Of Boolean)
    Protected d7out_Detection_Element_Status As SySimFWK.OOutputPort(Of String)

    Public Sub SMGInitialize(Optional SingleStep As Boolean = False)
        LastStatus = Nothing
    End Sub

    Public Sub SMGTerminate()
    End Sub

    Public Sub SMQueueStep(ByVal CurrentTime As SMSupport.Time, ByRef TTL As SMSupport.Duration)
        If Not D118in_Con_Use_Detection_Element.GetLatchedValue Then
            Exit Sub
        End If
        Dim Status As String = D108in_Detection_Element_Status.GetLatchedValue
        If Status <> "Vacant" And Status <> "Occupied" Then
            Status = "Failed"
        End If
        If Status <> LastStatus Then
            LastStatus = Status
            d7out_Detection_Element_Status.SetValue(Status)
        End If
    End Sub

End Class

End Namespace

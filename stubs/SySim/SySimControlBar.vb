' Stand-in for the simulation framework's control bar, written from this project's calls.
Namespace SySim.PredefinedControls

    ''' <summary>
    ''' Start runs a step every 100 ms of real time until Stop; Step runs one (starting the run
    ''' first when needed). The watch lists every port and attribute; the command box takes
    ''' "Core.port=value", "Core.eventport=Namespace.MessageClass" and "Core:Attribute=value".
    ''' </summary>
    Public Class SySimControlBar
        Inherits UserControl

        Private ReadOnly Master As New SySimFWK.OSimMaster
        Public ReadOnly Watch As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Private WithEvents StartButton As New Button With {.Text = "Start"}
        Private WithEvents StepButton As New Button With {.Text = "Step"}
        Private WithEvents StopButton As New Button With {.Text = "Stop"}
        Private WithEvents CommandBox As New TextBox With {.Width = 560}
        Private WithEvents Clock As New Timer With {.Interval = SySimFWK.OSimMaster.StepMs}
        Private ReadOnly TimeLabel As New Label With {.Text = "0 ms", .AutoSize = True, .Anchor = AnchorStyles.Left}

        Public Sub New()
            Dim Bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .WrapContents = False}
            Bar.Controls.AddRange({StartButton, StepButton, StopButton, TimeLabel, CommandBox})
            Watch.Columns.Add("Name", "Name")
            Watch.Columns.Add("Value", "Value")
            Controls.Add(Watch)
            Controls.Add(Bar)
        End Sub

        Public Sub StartRun() Handles StartButton.Click
            BeginRun()
            Clock.Start()
        End Sub

        Public Sub StepRun() Handles StepButton.Click, Clock.Tick
            BeginRun()
            Master.DoStep()
            ShowWatch()
        End Sub

        Public Sub StopRun() Handles StopButton.Click
            Clock.Stop()
            If Master.Running Then Master.Stop()
            ShowWatch()
        End Sub

        Public Sub Execute(Command As String)
            Master.Execute(Command)
            ShowWatch()
        End Sub

        Private Sub CommandBox_KeyDown(sender As Object, e As KeyEventArgs) Handles CommandBox.KeyDown
            If e.KeyCode <> Keys.Enter Then Return
            Execute(CommandBox.Text)
            CommandBox.Clear()
            e.SuppressKeyPress = True
        End Sub

        Private Sub BeginRun()
            If Not Master.Running Then Master.Start(FindForm())
        End Sub

        Private Sub ShowWatch()
            TimeLabel.Text = Master.Time & " ms"
            Dim Rows As List(Of String()) = Master.Watch()
            ' Rows are rewritten in place while their list stays the same, so the view keeps its
            ' scroll position as the run goes on.
            If Watch.Rows.Count <> Rows.Count Then Watch.Rows.Clear()
            For N As Integer = 0 To Rows.Count - 1
                If N < Watch.Rows.Count Then Watch.Rows(N).SetValues(Rows(N)) Else Watch.Rows.Add(Rows(N))
            Next
        End Sub
    End Class

End Namespace

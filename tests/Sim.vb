''' <summary>
''' A new simulator window as the program builds it, driven through its control bar as a user
''' would: commands typed in the command box, Step, Stop, and the watch and trace read back.
''' </summary>
Friend Class Sim
    Implements IDisposable

    Public ReadOnly Form As New SubS_LC_SR
    Public ReadOnly Bar As SySimControlBar = Form.Controls.OfType(Of SySimControlBar)().Single()
    Private ReadOnly Output As New IO.StringWriter
    Private ReadOnly Saved As IO.TextWriter = Console.Out

    Public Sub New()
        Console.SetOut(Output)
    End Sub

    ''' <summary>
    ''' Types each command, names relative to SubS_LC_SR (e.g. "Block3.p3inout=...").
    ''' </summary>
    Public Sub Type(ParamArray Commands() As String)
        For Each Command As String In Commands
            Bar.Execute("SubS_LC_SR." & Command)
        Next
    End Sub

    Public Sub Steps(Count As Integer)
        For N As Integer = 1 To Count
            Bar.StepRun()
        Next
    End Sub

    ''' <summary>
    ''' The watch's value for a port ("Block5.d5out_...") or attribute ("Block3:RtsCurrent_..."),
    ''' Nothing when the watch has no such row.
    ''' </summary>
    Public Function Watch(Name As String) As String
        For Each Row As DataGridViewRow In Bar.Watch.Rows
            If CStr(Row.Cells(0).Value) = "SubS_LC_SR." & Name Then Return CStr(Row.Cells(1).Value)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The trace lines so far that contain Text, without their time stamps.
    ''' </summary>
    Public Function Trace(Text As String) As List(Of String)
        Return Output.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries).Where(Function(L) L.Contains(Text)).Select(Function(L) L.Substring(L.IndexOf("] ") + 2)).ToList()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(Saved)
        Form.Dispose()
    End Sub
End Class

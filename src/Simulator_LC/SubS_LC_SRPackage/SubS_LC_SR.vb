Namespace Simulator_LC.SubS_LC_SRPackage

''' <summary>
''' The simulator window: the four blocks of SubS_LC_SR and the control bar that runs them. The
''' bar's Start finds the blocks among this form's fields.
''' </summary>
Public Class SubS_LC_SR
    Inherits System.Windows.Forms.Form

    Friend Block3 As New Block3
    Friend Block5 As New Block5
    Friend Block6 As New Block6
    Friend Block7 As New Block7
    Friend ControlBar As New SySimControlBar_SubS_LC_SR

    Public Sub New()
        Text = "SubS_LC_SR"
        Width = 900
        Height = 700
        ControlBar.Dock = System.Windows.Forms.DockStyle.Fill
        Controls.Add(ControlBar)
    End Sub

    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New SubS_LC_SR)
    End Sub

End Class
End Namespace

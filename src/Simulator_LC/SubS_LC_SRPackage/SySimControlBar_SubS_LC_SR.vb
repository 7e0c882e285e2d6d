' A control bar for the SubS_LC_SR simulator that takes all its behaviour from SySimControlBar.
Imports SySim

Namespace Simulator_LC.SubS_LC_SRPackage
    Public Class SySimControlBar_SubS_LC_SR
        Inherits PredefinedControls.SySimControlBar

        Public Sub New()
        End Sub

    End Class
End Namespace

Namespace Simulation_Package

    ''' <summary>
    ''' Type of the ports that carry the SCI-LC reports (F_SCI_LC_Report's P2out, S_SCI_LC_Receive's
    ''' P2in). The reports themselves travel as events, so the type holds nothing.
    ''' </summary>
    Public Class SCI_LC_Report
    End Class

    ''' <summary>
    ''' Type of F_SCI_LC_Report's p3inout, which carries Start_Status_Report in and
    ''' Status_Report_Completed out.
    ''' </summary>
    Public Class F_SCI_Specific
    End Class

End Namespace

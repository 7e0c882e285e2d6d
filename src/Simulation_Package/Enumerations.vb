' Integer-backed enumerations naming the states, requests and close or reset reasons used across
' the simulation package. Every member has an explicit value, so each name keeps its integer even
' if members are reordered or added.
Namespace Simulation_Package

    Public Enum ActivationControlableState As Integer
        Activation = 0
        Pre_activation = 1
    End Enum

    Public Enum ChangendMonitoringStatus As Integer
        MonitoringParameterSet1 = 0
        MonitoringParameterSet2 = 1
    End Enum

    ''' <summary>
    ''' ProtocolError, FormalTelegramError and ContentTelegramError are 3, 4 and 5 here, while
    ''' ResetReason gives the same names 0, 1 and 2. Converting between the two enums by integer
    ''' value therefore picks different members: CloseReason 0 is NormalClose, but ResetReason 0 is
    ''' ProtocolError.
    ''' </summary>
    Public Enum CloseReason As Integer
        NormalClose = 0
        OtherVersionRequired = 1
        Timeout = 2
        ProtocolError = 3
        FormalTelegramError = 4
        ContentTelegramError = 5
        ChecksumMismatch = 6
    End Enum

    ''' <summary>
    ''' Zero means a failure is present and one means none, the same order as
    ''' NonCriticalFailureStatusState. ObstacleDetectionStatusState uses the opposite order, where
    ''' zero is the absent case.
    ''' </summary>
    Public Enum CriticalFailureStatusState As Integer
        ACriticalFailureIsPresent = 0
        NoCriticalFailureIsPresent = 1
    End Enum

    Public Enum DeactivationControlableState As Integer
        ''' <summary>
        ''' There is only one member, with value zero.
        ''' </summary>
        Deactivation = 0
    End Enum

    Public Enum DetectionElementStatusState As Integer
        DetectionElementIsVacant = 0
        DetectionElementIsOccupied = 1
        DetectionElementIsFailed = 2
    End Enum

    Public Enum FunctionalStatusState As Integer
        DeactivatedAndUnprotected = 0
        ActivatedAndUnprotected = 1
        ActivatedAndProtected = 2
        PreActivated = 3
        IsolatedLC = 4
    End Enum

    Public Enum IsolateLevelCrossingControlableState As Integer
        EnableIsolationOfTheLevelCrossing = 0
        DisableIsolationOfTheLevelCrossing = 1
    End Enum

    Public Enum LocalOperationHandoverControlableState As Integer
        NoHandOverToLocalOperator = 0
        HandoverToLocalOperatorInitiated = 1
        HandoverToLocalOperatorEstablished = 2
    End Enum

    Public Enum LocalOperationHandoverState As Integer
        AllowHandovertoLocalOperator = 0
        ReturnHandoverFromLocalOperator = 1
    End Enum

    Public Enum LocalRequestState As Integer
        LocalRequestToActivateTheLevelCrossing = 0
        LocalRequestToDeactivateTheLevelCrossing = 1
    End Enum

    Public Enum NonCriticalFailureStatusState As Integer
        ANonCriticalFailureIsPresent = 0
        NoNonCriticalFailureIsPresent = 1
    End Enum

    Public Enum ObstacleDetectionStatusState As Integer
        NoObstacleInTheConflictArea = 0
        ObstacleInTheConflictArea = 1
    End Enum

    Public Enum ResetReason As Integer
        ProtocolError = 0
        FormalTelegramError = 1
        ContentTelegramError = 2
    End Enum

    Public Enum TimerOverrunState As Integer
        NoClosureTimerOverrun = 0
        ClosureTimerOverrunOccured = 1
        TimerOverrunIsNotApplicable = 2
    End Enum

End Namespace

''' <summary>
''' Values are implicit and follow declaration order from zero, so inserting a member renumbers
''' those after it.
''' </summary>
Public Enum ChangeValues As Short
    Channel
    Timing
    Trigger
    Mode
    Measurement
End Enum

Public Enum DataInputSource As Short
    Hardware
    Recording
    Simulated
End Enum

Public Enum FormattedResults As Short
    VoltsVsTime
    PowerVsTime
    PowerVsTimeAveraged
    FrequencyVsTime
    FrequencyVsTimeAveraged
    PhaseVsTime
    PhaseVsTimeAveraged
    DifferentialFrequency
    DifferentialFrequencyAveraged
    DifferentialPhase
    DifferentialPhaseAveraged
End Enum

Public Enum AcqStatusValues As Short
    Idle
    Running
End Enum

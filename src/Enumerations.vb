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

Public Enum CWOpCodeDefinitions As Short
    eGT
    eLT
    eGTE
    eLTE
    eBETWEEN
    eALL
End Enum

''' <summary>
''' Numbered as the CW result columns are: 0 is the record number, so StartTime is 1.
''' </summary>
Public Enum Sources As Short
    StartTime = 1
    EndTime
    Duration
    FrequencyStart
    FrequencyStartMargin
    FrequencyEnd
    FrequencyEndMargin
    FrequencyCenter
    FrequencyMean
    FrequencyMin
    FrequencyMax
    FrequencyDeviation
    FrequencyDevMargin
    Modulation
End Enum

Public Enum eRFMode As Short
    RF1 = 1
    RF2
    RF3
    RF4
End Enum

''' <summary>
''' The values of iPointLineMode: 1 points only, 3 points and lines.
''' </summary>
Public Enum eMarkerChoice As Short
    Points = 1
    Both = 3
End Enum

''' <summary>
''' The values of iTimeUnits, as the us / ms menu items set UnitsBox.
''' </summary>
Public Enum eTimeUnits As Short
    Us
    Ms
End Enum

Public Enum ChannelMapping As Short
    ChannelOne = 1
    ChannelTwo
End Enum

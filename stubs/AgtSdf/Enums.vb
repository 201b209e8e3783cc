' Stand-in for the SDF library's enumerations: a small replacement written from the program's callers.
' The three writers in the program spell the members three ways; every spelling they use is here.
' Each member has its own value, so the header text (which writes the member's name) records exactly
' the spelling the caller chose. Only Access_type is read by the stand-in: 2 (access_replace,
' SDF_WRITE_ACCESS) creates or overwrites the file.
Namespace AgtSdf5xLib

    Public Enum Access_type
        access_replace = 2
        SDF_WRITE_ACCESS = 2
    End Enum

    Public Enum Measure_type
        SDF_TIME_MEAS
        meas_timeDom
        SDF_TIME
    End Enum

    Public Enum Data_type
        SDF_TIME
        viHTrace
    End Enum

    Public Enum Unit_type
        SDF_UNIT_SECONDS
        unit_S
        SDF_SECOND
    End Enum

    Public Enum Domain
        SDF_SINGLE_DOMAIN
        td_Time
        SDF_TIME
    End Enum

    Public Enum XResolution_type
        SDF_RES_ARB
        xres_data
        SDF_TIME_SPACING
    End Enum

    Public Enum Number_type
        SDF_SINT16
        viReal
        SDF_INT16
    End Enum

    Public Enum Window_type
        SDF_UNIFORM_WINDOW
        windows_Transparent
        SDF_UNKNOWN_WINDOW
    End Enum

    Public Enum Window_corr_mode
        SDF_UNCORRECTED
        windCorr_norm
        SDF_USE_WINDOW_CORR
    End Enum

End Namespace

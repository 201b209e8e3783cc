Public Class SaveCWMenu

    Public bSegment As Boolean = False 'tells program whether or not to save the CW Segment number as a timing characteristic
    ''' <summary>
    ''' Every flag stays False until the button is pressed.
    ''' </summary>
    Public bStartTime As Boolean = False
    Public bEndTime As Boolean = False
    Public bSegmentDuration As Boolean = False
    Public bFreqStart As Boolean = False
    Public bFreqStartMarg As Boolean = False
    Public bFreqEnd As Boolean = False
    Public bFreqEndMarg As Boolean = False
    Public bFreqCenter As Boolean = False
    Public bFreqMean As Boolean = False
    Public bFreqMin As Boolean = False
    Public bFreqMax As Boolean = False
    Public bFreqDeviation As Boolean = False
    Public bFreqDeviationMarg As Boolean = False
    Public bFreqModulation As Boolean = False

    ''' <summary>
    ''' Flags are only ever set to True here, never back to False, so a box unticked after an
    ''' earlier click keeps its flag True for the life of this instance.
    ''' </summary>
    Private Sub SelectSaveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectSaveBtn.Click
        If CWSegBox.Checked = True Then 'if the CW Segment checkbox is checked, then we will save the CW Segment
            bSegment = True
        End If

        If StartBox.Checked = True Then
            bStartTime = True
        End If

        ' Boxes labelled "Stop" feed flags named "End".
        If StopBox.Checked = True Then
            bEndTime = True
        End If

        If DurationBox.Checked = True Then
            bSegmentDuration = True
        End If

        If FreqStartBox.Checked = True Then
            bFreqStart = True
        End If

        If FreqStartMargBox.Checked = True Then
            bFreqStartMarg = True
        End If

        If FreqStopBox.Checked = True Then
            bFreqEnd = True
        End If

        If FreqStopMargBox.Checked = True Then
            bFreqEndMarg = True
        End If

        If FreqCentBox.Checked = True Then
            bFreqCenter = True
        End If

        If FreqMeanBox.Checked = True Then
            bFreqMean = True
        End If

        If FreqMinBox.Checked = True Then
            bFreqMin = True
        End If

        If FreqMaxBox.Checked = True Then
            bFreqMax = True
        End If

        If FreqDevBox.Checked = True Then
            bFreqDeviation = True
        End If

        If FreqDevMargBox.Checked = True Then
            bFreqDeviationMarg = True
        End If

        If FreqModBox.Checked = True Then
            bFreqModulation = True
        End If

        ' Ending the dialog with a result, rather than Close, keeps this instance and its ticked boxes
        ' alive, so the caller can read the flags and show the dialog again. (Hide would leave the
        ' other windows disabled under Mono.)
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class

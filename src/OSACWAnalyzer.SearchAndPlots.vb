' Connects the CW analyzer form's menus to three jobs: saving one measured column of the CW record
' list, filtering that list by up to three chained criteria, and building plots of one parameter,
' either against time or as a histogram. Each single-column save and plot handler maps its menu
' item to a fixed data-source index and passes it, with the channel text from iChannel, to
' FormattedSave or PlotProcessedResults, and does nothing unless CWList holds at least two
' records. The search path reads criteria from the SearchControlsCW form, narrows CWList into
' CWSubList through ProcessCWList and TestCriteria, and hands the matches to PlotTabularData.
' Finished plots go into numbered slots through AssignGlobalPlotData or AssignGlobalPlot, and both
' methods advance the same rotating counter, oPlotCurrent.
Imports System.Collections
Imports Ivi.Visa.Interop
Imports CenterSpace.NMath
Imports CenterSpace.NMath.Core
Partial Public Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

#Region "Shared Menu Routines"

    ''' <summary>
    ''' Hands the tabular save to FileStoreTabData. No record-count check is made here, unlike the
    ''' single-column saves below.
    ''' </summary>
    Private Sub TableDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableDataToolStripMenuItem.Click
        FileStoreTabData()
    End Sub

    ''' <summary>
    ''' Hands the screen capture to SaveScreen with no precondition on the loaded data.
    ''' </summary>
    Private Sub ScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScreenToolStripMenuItem.Click
        SaveScreen()
    End Sub
#End Region
#Region "Tabular Data Output and Plot Menu Events"

    ''' <summary>
    ''' Saves the multiple-parameter table. Unlike the single-column handlers, it does not test
    ''' CWList.Count first.
    ''' </summary>
    Private Sub MultiplePulseParametersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiplePulseParametersToolStripMenuItem.Click
        FileStoreMultData()
    End Sub

    ''' <summary>
    ''' Saves data source 1 under the heading "Start Time(S)" for the current channel. The save
    ''' headings follow the same index numbering as the ProcessCWList parameter table, where 1
    ''' selects dStartTime.
    ''' </summary>
    Private Sub PRIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 1
        ' Requires at least two CW records. With zero or one, the click does nothing and shows no
        ' message.
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Start Time(S)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 2, headed "Stop Time(S)"; in the ProcessCWList numbering this is dEndTime.
    ''' </summary>
    Private Sub PWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 2
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Stop Time(S)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 3, the CW segment duration, which is dDurationCW in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 3
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "CW Segment Duration (S)")
        End If
    End Sub


    ''' <summary>
    ''' Saves data source 4, the start frequency in Hz, which is dFreqStart in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub PeakAmplitudeRFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeakAmplitudeRFToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 4
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Start Frequency (Hz)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 5, the start frequency margin in Hz, which is dFreqStartMargin in the
    ''' ProcessCWList numbering.
    ''' </summary>
    Private Sub PeakAmplitudeDetectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeakAmplitudeDetectedToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 5
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Start Frequency Margin (Hz)")
        End If

    End Sub
    ''' <summary>
    ''' Saves data source 6, the stop frequency in Hz, which is dFreqEnd in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub AvergeFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AvergeFrequencyToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 6
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Stop Frequency (Hz)")
        End If

    End Sub


    ''' <summary>
    ''' Saves data source 7, the stop frequency margin in Hz, which is dFreqEndMargin in the
    ''' ProcessCWList numbering.
    ''' </summary>
    Private Sub StartFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartFrequencyToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 7
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Stop Frequency Margin (Hz)")
        End If

    End Sub

    ''' <summary>
    ''' Saves data source 8, the center frequency in Hz, which is dFreqCenter in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub EndFrequencyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndFrequencyToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 8
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Center Frequency (Hz)")
        End If
    End Sub
    ''' <summary>
    ''' Saves data source 9, the mean frequency in Hz, which is dFreqMean in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub FrequencyDeviationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 9
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Mean Frequency (Hz)")
        End If
    End Sub


    ''' <summary>
    ''' Saves data source 10, the minimum frequency in Hz, which is dFreqMin in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub AmplitudeDroopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeDroopToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 10
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Min Frequency (Hz)")
        End If
    End Sub
    ''' <summary>
    ''' Saves data source 11, the maximum frequency in Hz, which is dFreqMax in the ProcessCWList
    ''' numbering.
    ''' </summary>
    Private Sub FrequencyExcursionMHzuSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionMHzuSToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 11
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Max Frequency (Hz)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 12, the frequency deviation in Hz, which is dFreqDeviation in the
    ''' ProcessCWList numbering.
    ''' </summary>
    Private Sub RiseTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 12
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Frequency Deviation (Hz)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 13, the frequency deviation margin in Hz, which is dFreqDeviationMargin in
    ''' the ProcessCWList numbering.
    ''' </summary>
    Private Sub FallTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 13
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Frequency Deviation Margin (Hz)")
        End If
    End Sub

    ''' <summary>
    ''' Saves data source 14, "Frequency Modulation". ProcessCWList has no case for index 14, so
    ''' this column exists only as a save and cannot be used as a search parameter.
    ''' </summary>
    Private Sub FrequencyModulationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyModulationToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        sChan = iChannel.ToString
        iDataSource = 14
        If CWList.Count > 1 Then
            FormattedSave(iDataSource, sChan, "Frequency Modulation")
        End If
    End Sub

#End Region

#Region "CW Parameter Settings Handing"

    ''' <summary>
    ''' Copies the current CW settings from IMain into the adjust controls and then reveals
    ''' ParameterBox. The margin factor is held in IMain as a fraction and shown as a percentage:
    ''' 0.05 becomes 5 in MarginAdjust, and AcceptParamSettings reverses this. CWThresholdSet is not
    ''' loaded by this handler.
    ''' </summary>
    Private Sub ConfirmYToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmYToolStripMenuItem.Click
        Dim iCWSmothing As Integer
        Dim fCWMargin As Double
        Dim fCWModulation As Double

        iCWSmothing = IMain.CWSmoothingFactor
        fCWMargin = IMain.CWMarginFactor
        fCWModulation = IMain.CWModulationThreshold
        SmoothAdjust.Value = iCWSmothing
        ' Scales the fraction by 100 for display. If the stored factor times 100 falls outside the
        ' control's range, the assignment throws before the panel is shown.
        MarginAdjust.Value = fCWMargin * 100.0
        ModThreshAdj.Value = fCWModulation
        ' Repaints the form first, so the controls show the freshly loaded values when the panel
        ' becomes visible.
        Me.Update()
        ParameterBox.Visible = True
    End Sub

    ''' <summary>
    ''' Writes the control values back into IMain as the inverse of the load above. MarginAdjust is
    ''' divided by 100, so a displayed 5 is stored as 0.05. The threshold is also written here,
    ''' although the ConfirmY handler does not read it.
    ''' </summary>
    Private Sub AcceptParamSettings()
        IMain.CWSmoothingFactor = SmoothAdjust.Value
        IMain.CWMarginFactor = MarginAdjust.Value / 100
        IMain.CWModulationThreshold = ModThreshAdj.Value
        IMain.iCWThresholdAnalysis = CWThresholdSet.Value
    End Sub

    ''' <summary>
    ''' Performs the same load as the ConfirmY handler and also pulls iCWThresholdAnalysis into
    ''' CWThresholdSet. It then pushes one setting the other way: the CWGraphsShowBox check state is
    ''' copied into IMain.bPlotCWAnalysisData.
    ''' </summary>
    Private Sub UpdateParameterInformation()
        SmoothAdjust.Value = IMain.CWSmoothingFactor
        MarginAdjust.Value = IMain.CWMarginFactor * 100.0
        ModThreshAdj.Value = IMain.CWModulationThreshold
        CWThresholdSet.Value = IMain.iCWThresholdAnalysis
        If CWGraphsShowBox.Checked Then
            IMain.bPlotCWAnalysisData = True
        Else
            IMain.bPlotCWAnalysisData = False
        End If
    End Sub

#End Region
#Region "Analysis and Plot Generation for Graphs"

    ''' <summary>
    ''' Closes this analyzer form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

#Region "Statistical Search Functions"

    ''' <summary>
    ''' Reuses the existing search form while it is alive, so criteria already typed into it are
    ''' kept. A new SearchControlsCW is built only after the old one has been disposed.
    ''' ProcessSearchCriteria is then subscribed, so each SearchCriteriaUpdated event reruns the
    ''' filter.
    ''' </summary>
    Private Sub SearchResultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchResultsToolStripMenuItem.Click
        If oSearchCW.IsDisposed Then
            oSearchCW = New SearchControlsCW
        End If
        oSearchCW.Visible = True
        oSearchCW.Focus()
        oSearchCW.Show()
        ' The handler is attached on every click, including clicks that reuse a form already
        ' subscribed.
        AddHandler oSearchCW.SearchCriteriaUpdated, AddressOf ProcessSearchCriteria
    End Sub

    ''' <summary>
    ''' Runs a search. It reads up to three criteria from oSearchCW, each made of a parameter index
    ''' (see ProcessCWList), an operator index (see TestCriteria) and two bounds. The enabled
    ''' criteria are applied in order as an AND filter. The method then shows the match count and
    ''' plots the matches, or clears the result boxes when nothing matches.
    ''' </summary>
    Private Sub ProcessSearchCriteria()
        Dim bCriteriaUse1 As Boolean
        Dim bCriteriaUse2 As Boolean
        Dim bCriteriaUse3 As Boolean
        Dim iOperand1 As Integer
        Dim iOperand2 As Integer
        Dim iOperand3 As Integer
        Dim iOperator1 As Integer
        Dim iOperator2 As Integer
        Dim iOperator3 As Integer
        Dim dValue1A As Double
        Dim dValue1B As Double
        Dim dValue2A As Double
        Dim dValue2B As Double
        Dim dValue3A As Double
        Dim dValue3B As Double
        Dim bCriteria1 As Boolean

        ' Takes a snapshot of every criterion field from the search form before any filtering
        ' starts, so one run always uses one consistent set of settings.
        bCriteriaUse1 = oSearchCW.bCriteria1
        bCriteriaUse2 = oSearchCW.bCriteria2
        bCriteriaUse3 = oSearchCW.bCriteria3

        iOperand1 = oSearchCW.iParameter1
        iOperand2 = oSearchCW.iParameter2
        iOperand3 = oSearchCW.iParameter3

        iOperator1 = oSearchCW.iOperator1
        iOperator2 = oSearchCW.iOperator2
        iOperator3 = oSearchCW.iOperator3

        dValue1A = oSearchCW.dVal1A
        dValue1B = oSearchCW.dVal1B
        dValue2A = oSearchCW.dVal2A
        dValue2B = oSearchCW.dVal2B
        dValue3A = oSearchCW.dVal3A
        dValue3B = oSearchCW.dVal3B

        ' Switches downstream code to CWSubList instead of CWList. The flag is set even when no
        ' criterion is enabled and the sublist stays empty.
        bUseSubCWList = True

        ' Starts each search from a fresh list, so matches from an earlier search never carry
        ' over. If no criterion is enabled, this empty list is the result and the count shown is
        ' 0.
        CWSubList = New ArrayList
        ' True means no filter has been applied yet. The first enabled criterion reads the full
        ' CWList and each later one reads the narrowed CWSubList. For example, with only criteria
        ' 2 and 3 enabled, criterion 2 still starts from CWList.
        bCriteria1 = True
        If bCriteriaUse1 Then
            ' A record survives only if it passes every enabled criterion. For example, with start
            ' frequency > 1e6 and then duration ≤ 0.01, a record at 2e6 Hz lasting 0.02 s is kept
            ' by the first pass and dropped by the second.
            ProcessCWList(bCriteria1, iOperand1, iOperator1, dValue1A, dValue1B, CWList, CWList, CWSubList)
            bCriteria1 = False
        End If

        If bCriteriaUse2 Then
            ' CWSubList is passed both as the input list and as the ByRef output. ProcessCWList
            ' replaces the output with a new list before its loop, but its ByVal input parameter
            ' still refers to the previous list object, so the records being read are not
            ' disturbed.
            ProcessCWList(bCriteria1, iOperand2, iOperator2, dValue2A, dValue2B, CWList, CWSubList, CWSubList)
            bCriteria1 = False
        End If
        If bCriteriaUse3 Then
            ProcessCWList(bCriteria1, iOperand3, iOperator3, dValue3A, dValue3B, CWList, CWSubList, CWSubList)
            bCriteria1 = False
        End If

        ' The count is shown before the branch, so zero matches display 0 as well.
        ResCntLbl.Text = CWSubList.Count
        ResLbl.Visible = True
        ResCntLbl.Visible = True
        ' Plots only when something matched. dataValid is set only on this path and is left as it
        ' was when the result is empty.
        If CWSubList.Count > 0 Then
            dataValid = True
            PlotTabularData()
        Else
            ' Blanks the six result boxes so figures from an earlier search are not left on
            ' screen.
            ResCntLbl.Text = 0
            ResBox0.Text = ""
            Res1Box.Text = ""
            Res2Box.Text = ""
            Res3Box.Text = ""
            Res4Box.Text = ""
            Res5Box.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Filters one list by one criterion. It reads from the full list or the partial list according
    ''' to bFirst, extracts the chosen parameter from each CW record, tests it through TestCriteria,
    ''' and collects the passing records into a new list that replaces MatchedPls. The original
    ''' record order is kept, and an empty input yields an empty result.
    ''' </summary>
    Private Sub ProcessCWList(ByVal bFirst As Boolean, _
                               ByVal iParam As Integer, _
                               ByVal iOper As Integer, _
                               ByVal dVal1 As Double, _
                               ByVal dVal2 As Double, _
                               ByVal PlsListFullIn As ArrayList, _
                               ByVal PlsListPartIn As ArrayList, _
                               ByRef MatchedPls As ArrayList)

        Dim bMatchingPulse As Boolean
        Dim lListCount As Integer = 0
        Dim oCW As CW
        Dim dValueRet As Double
        Dim iCnt As Integer

        ' Only one input list is used per call: the partial list is ignored when bFirst is True,
        ' and the full list is ignored otherwise.
        If bFirst Then
            lListCount = PlsListFullIn.Count
        Else
            lListCount = PlsListPartIn.Count
        End If

        iCnt = 0
        ' Assigning through the ByRef parameter repoints the caller's variable at this new list.
        ' The ByVal input still holds the old one, which is what lets the caller pass the same
        ' list in both roles.
        MatchedPls = New ArrayList
        dValueRet = 0.0
        bMatchingPulse = False
        For iCnt = 0 To lListCount - 1
            bMatchingPulse = False
            If bFirst Then
                oCW = CType(PlsListFullIn(iCnt), CW)
            Else
                oCW = CType(PlsListPartIn(iCnt), CW)
            End If
            ' Parameter indices 0 to 13 select a CW field, matching the numbering of the save
            ' headings. An index outside that range matches no case, so dValueRet keeps the
            ' previous record's value, or 0.0 before the first record.
            Select Case iParam
                Case 0 'RecNum
                    ' The record number is an integer widened to Double, so it can be compared
                    ' against the same numeric bounds as the measured values.
                    dValueRet = oCW.iCWEntry
                Case 1 'Start Time (S)
                    dValueRet = oCW.dStartTime
                Case 2 'Stop Time (S)
                    dValueRet = oCW.dEndTime
                Case 3 'Duration (S)
                    dValueRet = oCW.dDurationCW
                Case 4 'Start Frequency (Hz)
                    dValueRet = oCW.dFreqStart
                Case 5 'Start Frequncy Margin (Hz)
                    dValueRet = oCW.dFreqStartMargin
                Case 6 'Stop Frequency (Hz)
                    dValueRet = oCW.dFreqEnd
                Case 7 'Stop Frequency Margin (Hz)
                    dValueRet = oCW.dFreqEndMargin
                Case 8 'Center Freq (Hz)
                    dValueRet = oCW.dFreqCenter
                Case 9 'Mean Freq (Hz)
                    dValueRet = oCW.dFreqMean
                Case 10 'Min Freq (Hz)
                    dValueRet = oCW.dFreqMin
                Case 11 'Max Freq (Hz)
                    dValueRet = oCW.dFreqMax
                Case 12 'freq deviation (Hz)
                    dValueRet = oCW.dFreqDeviation
                Case 13 'freq deviation margin (Hz)
                    dValueRet = oCW.dFreqDeviationMargin

            End Select
            ' bMatchingPulse is reset at the top of each pass, and TestCriteria clears it again
            ' before testing, so a match never carries over from the previous record.
            TestCriteria(dValueRet, iOper, dVal1, dVal2, bMatchingPulse)

            If bMatchingPulse Then
                MatchedPls.Add(oCW)
            End If
        Next iCnt
    End Sub

    ''' <summary>
    ''' Compares one value against the bounds using operator index 0 to 4 and returns the outcome
    ''' through bMatch. Only operator 4 reads dVal2. Its range is inclusive at both ends: with dVal1
    ''' = 3 and dVal2 = 5, the values 3 and 5 match but 5.01 does not. If dVal1 exceeds dVal2,
    ''' nothing matches, and an unknown operator index never matches.
    ''' </summary>
    Private Sub TestCriteria(ByVal dValueIn As Double, _
                           ByVal iOper As Integer, _
                           ByVal dVal1 As Double, _
                           ByVal dVal2 As Double, _
                           ByRef bMatch As Boolean)

        bMatch = False
        Select Case iOper
            Case 0 'Greater Than
                If dValueIn > dVal1 Then bMatch = True
            Case 1 'Less Than
                If dValueIn < dVal1 Then bMatch = True
            Case 2 'Greater Than or Equal
                If dValueIn >= dVal1 Then bMatch = True
            Case 3 'Less Than or Equal
                If dValueIn <= dVal1 Then bMatch = True
            Case 4 'Inside Range
                ' VB And evaluates both comparisons, which has no side effect here because both
                ' are plain Double tests.
                If dValueIn >= dVal1 And dValueIn <= dVal2 Then bMatch = True
        End Select
    End Sub

#End Region


#Region "Plot Programs for Results"


    ''' <summary>
    ''' Requests a histogram of data source 10, the minimum frequency, for the current channel.
    ''' </summary>
    Private Sub FrequencyStopHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyStopHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 10
        sChan = iChannel.ToString
        ' The same rule applies to all plot handlers: fewer than two CW records and nothing is
        ' plotted or reported.
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Min Frequency Histogram")
    End Sub

    ''' <summary>
    ''' Requests a trace of data source 3, the duration, against time.
    ''' </summary>
    Private Sub PWVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 3
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Duration vs Time")
    End Sub

    ''' <summary>
    ''' Requests a trace of data source 4, the start frequency, against time.
    ''' </summary>
    Private Sub PRIVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 4
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Start Frequency vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 5, the start frequency margin, against time.
    ''' </summary>
    Private Sub RiseTimeVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 5
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Start Frequency Margin vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 6, the stop frequency, against time.
    ''' </summary>
    Private Sub FallTimeVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 6
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Stop Frequency vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 7, the stop frequency margin, against time.
    ''' </summary>
    Private Sub PRFVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRFVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 7
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Stop Frequency Margin vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 8, the center frequency, against time.
    ''' </summary>
    Private Sub FrequencyAverageVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyAverageVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 8
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Center Frequency vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 9, the mean frequency, against time.
    ''' </summary>
    Private Sub FrequencyDeviationVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 9
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Mean Frequency vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 10, the minimum frequency, against time.
    ''' </summary>
    Private Sub FrequencyExcursionVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 10
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Min Frequency vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 11, the maximum frequency, against time.
    ''' </summary>
    Private Sub AmplitudePeakVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudePeakVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 11
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Max Frequency vs Time")
    End Sub

    ''' <summary>
    ''' Requests a trace of data source 12, the frequency deviation, against time.
    ''' </summary>
    Private Sub AmplitudeDroopVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudeDroopVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 12
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Frequency Deviation vs Time")

    End Sub

    ''' <summary>
    ''' Requests a trace of data source 13, the frequency deviation margin, against time.
    ''' </summary>
    Private Sub FrequencyDevMarginVsTimeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDevMarginVsTimeToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = False
        iDataSource = 13
        sChan = iChannel.ToString

        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Frequency Deviation Margin vs Time")

    End Sub
    ''' <summary>
    ''' Requests a histogram of data source 3, the duration. Because 3 falls in the time range 1 to
    ''' 3, PlotProcessedResults converts the values to microseconds before binning.
    ''' </summary>
    Private Sub PWHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PWHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 3
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Duration Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 4, the start frequency.
    ''' </summary>
    Private Sub PRIHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRIHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 4
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Start Frequency Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 5, the start frequency margin.
    ''' </summary>
    Private Sub RiseTimeHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RiseTimeHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 5
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Start Frequency Margin Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 6, the stop frequency.
    ''' </summary>
    Private Sub FallTimeHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FallTimeHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 6
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Stop Frequency Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 7, the stop frequency margin.
    ''' </summary>
    Private Sub PRFHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRFHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 7
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Stop Frequency Margin Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 8, the center frequency.
    ''' </summary>
    Private Sub FrequencyAvgHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyAvgHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 8
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Center Frequency Histogram")
    End Sub


    ''' <summary>
    ''' Requests a histogram of data source 9, the mean frequency.
    ''' </summary>
    Private Sub FrequencyStartHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyStartHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 9
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Mean Frequency Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 11, the maximum frequency.
    ''' </summary>
    Private Sub FrequencyDeviationHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyDeviationHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 11
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Max Frequency Histogram")
    End Sub

    ''' <summary>
    ''' Requests a histogram of data source 12, the frequency deviation.
    ''' </summary>
    Private Sub FrequencyExcursionHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyExcursionHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 12
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Frequency Deviation Histogram")
    End Sub


    ''' <summary>
    ''' Requests a histogram of data source 13, the frequency deviation margin.
    ''' </summary>
    Private Sub AmplitudePeakHistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmplitudePeakHistogramToolStripMenuItem.Click
        Dim sChan As String
        Dim iDataSource As Integer = 0
        Dim bGraphTypeHistogram As Boolean = True
        iDataSource = 13
        sChan = iChannel.ToString
        If CWList.Count > 1 Then PlotProcessedResults(iDataSource, sChan, bGraphTypeHistogram, "Frequency Deviation Margin Histogram")
    End Sub

    ''' <summary>
    ''' Builds a PlotData description without opening a window and stores it in the next plot slot.
    ''' Values come from RetrievePlotData, and X values are scaled by TimeMult. The histogram branch
    ''' bins the Y values and computes padded axis limits, while the trace branch keeps the series
    ''' as it is. Any exception is reported in StatusDisplay rather than propagated. Chan is not
    ''' read in the body.
    ''' </summary>
    Public Sub PlotProcessedResults(ByVal DataSource As Integer, _
                           ByVal Chan As String, _
                           ByVal GraphTypeHistogram As Boolean, _
                           ByVal FName As String)

        Try

            Dim dvYAxis() As Double
            Dim dvYAxisDV As DoubleVector
            Dim dvXAxis() As Double
            Dim dvXAxisSeconds() As Double
            Dim sYAxisTitle As String
            Dim dXScaleMax As Double
            Dim dXScaleMin As Double
            Dim dYScaleMax As Double
            Dim dYScaleMin As Double
            Dim dHistoMax As Double
            Dim dHistoMin As Double
            Dim dYData() As Double
            Dim dXData() As Double
            Dim dTOPLimit As Double
            Dim dTOPLimitY As Double
            Dim dScaleYMargin As Double
            Dim dScaleXMargin As Double
            Dim dvXAxisSecondsDV As DoubleVector
            Dim dvXAxisDV As DoubleVector

            ' A new object on each call means every slot holds its own record rather than sharing
            ' one that later plots would overwrite.
            myoPlotData = New PlotData

            myoPlotData.sTitle = FName
            myoPlotData.bGraphTypeHistogram = GraphTypeHistogram

            ReDim dvYAxis(0)
            ReDim dvXAxis(0)


            Dim sYaxisSource As String = ""
            ' RetrievePlotData fills the value and time arrays for the data source and supplies
            ' the Y-axis name that the trace branch tests below.
            RetrievePlotData(DataSource, dvYAxis, dvXAxis, sYaxisSource)

            ' Multiplies every X value by TimeMult. For example, 0.0025 s with TimeMult = 1000 is
            ' plotted as 2.5 under the "ms" label set below.
            dvXAxisDV = New DoubleVector(dvXAxis)
            dvXAxisDV = DoubleVector.Multiply(dvXAxisDV, TimeMult)
            dvXAxis = dvXAxisDV.ToArray

            ' Only TimeMult values of 1e6, 1e3 and 1 set the X labels. Any other multiplier leaves
            ' them unset at this point.
            Select Case TimeMult
                Case 1000000.0
                    myoPlotData.sXAxisTitle = "Time"
                    myoPlotData.sTimeUnitsX = "us"
                    myoPlotData.sBaseUnitsX = "s"
                Case 1000.0
                    myoPlotData.sXAxisTitle = "Time"
                    myoPlotData.sTimeUnitsX = "ms"
                    myoPlotData.sBaseUnitsX = "s"
                Case 1.0
                    myoPlotData.sXAxisTitle = "Time"
                    myoPlotData.sTimeUnitsX = "s"
                    myoPlotData.sBaseUnitsX = "s"
            End Select

            ' In a histogram the measured value becomes the X axis, so the time labels chosen
            ' above are replaced according to the data source.
            If GraphTypeHistogram Then
                Select Case DataSource
                    ' Time sources are converted from seconds to microseconds before binning, so
                    ' the bin width the user types is in microseconds. For example, 0.0025 s
                    ' becomes 2500 µs.
                    Case 1 To 3 'times
                        myoPlotData.sXAxisTitle = "Time"
                        myoPlotData.sTimeUnitsX = "us"
                        myoPlotData.sBaseUnitsX = "s"
                        dvXAxisSecondsDV = New DoubleVector(dvYAxis)
                        dvXAxisSecondsDV = DoubleVector.Multiply(dvXAxisSecondsDV, 1000000.0)
                        dvYAxis = dvXAxisSecondsDV.ToArray
                    ' Frequency sources are only relabeled here; their values are not rescaled in
                    ' this method.
                    Case 4 To 13 'frequencies
                        myoPlotData.sXAxisTitle = "Frequency (MHz)"
                        myoPlotData.sTimeUnitsX = "MHz"
                        myoPlotData.sBaseUnitsX = "Hz"
                    Case Else

                End Select
                ReDim dYData(0)
                ReDim dXData(0)
                ' 0.1 is the fallback bin width, kept whenever the entered text cannot be
                ' converted.
                Dim dBin As Double = 0.1
                Try
                    ' InputBox returns text, which is implicitly converted to Double. An empty
                    ' entry, a cancel, or non-numeric text throws, the empty Catch swallows it,
                    ' and the 0.1 default stays in place.
                    dBin = InputBox("Enter the histogram bin resolution for:" & Chr(13) & FName & Chr(13) & Chr(13) & "Use entries in microseconds (us) for time and in Megahertz (MHz) for frequency", "Set Bin Resolution", "")
                Catch ex As Exception
                End Try
                ' The binned results come back in dYData and dXData, which become the Y (Count)
                ' and X data of the histogram.
                CalculatePlotHistogram(dvYAxis, dBin, dYData, dXData)
                dHistoMax = Stats.StatsFunctions.MaxValue(dXData)
                dHistoMin = Stats.StatsFunctions.MinValue(dXData)
                dTOPLimitY = Stats.StatsFunctions.MaxValue(dYData)
                dYScaleMin = Stats.StatsFunctions.MinValue(dYData)
                ' Pads each axis by one tenth of its span on both sides. Bin positions 2 to 12
                ' give a margin of 1 and X limits of 1 to 13; counts 0 to 40 give a margin of 4
                ' and Y limits of −4 to 44. If every value is equal, the margin is zero and the
                ' minimum and maximum coincide.
                dScaleXMargin = (dHistoMax - dHistoMin) / 10.0
                dXScaleMin = dHistoMin - dScaleXMargin
                dXScaleMax = dHistoMax + dScaleXMargin
                dScaleYMargin = (dTOPLimitY - dYScaleMin) / 10.0
                dYScaleMin = dYScaleMin - dScaleYMargin
                dYScaleMax = dTOPLimitY + dScaleYMargin
                myoPlotData.sYAxisTitle = "Count"
                myoPlotData.dYData = dYData
                myoPlotData.dXData = dXData
                myoPlotData.dMaxX = dXScaleMax
                myoPlotData.dMinX = dXScaleMin
                myoPlotData.dMaxY = dYScaleMax
                myoPlotData.dMinY = dYScaleMin
                ' A blank Y unit is used because counts have no unit.
                myoPlotData.sBaseUnitsY = " "
                myoPlotData.sBaseUnitsYMkr = " "
                ' Stores the finished histogram record in the next rotating slot.
                AssignGlobalPlotData()
            Else

                ' The Y unit is chosen from the text of the source name. Any name containing
                ' "frequency", in any letter case, keeps its values in Hz. Every other source is
                ' treated as a time and converted to microseconds, so 0.000012 s becomes 12.
                If UCase(sYaxisSource).Contains("FREQUENCY") Then
                    myoPlotData.sBaseUnitsY = "MHz"
                    myoPlotData.sBaseUnitsYMkr = "Hz"
                Else
                    myoPlotData.sBaseUnitsY = "us"
                    myoPlotData.sBaseUnitsYMkr = "s"
                    dvXAxisSecondsDV = New DoubleVector(dvYAxis)
                    dvXAxisSecondsDV = DoubleVector.Multiply(dvXAxisSecondsDV, 1000000.0)
                    dvYAxis = dvXAxisSecondsDV.ToArray
                End If
                ' The trace branch sets no axis limits on the record, unlike the histogram branch.
                myoPlotData.sYAxisTitle = sYaxisSource
                myoPlotData.dYData = dvYAxis
                myoPlotData.dXData = dvXAxis
                AssignGlobalPlotData()


            End If


        Catch ex As Exception
            ' Only the message is shown. If the failure happens before AssignGlobalPlotData, no
            ' record is stored and the slot counter does not advance.
            StatusDisplay.Text = "Data Plot Error: " & ex.Message

        End Try
    End Sub

    ''' <summary>
    ''' Builds and shows a PostProcessPlot window directly instead of a PlotData record. It uses the
    ''' same data retrieval, bin prompt and one-tenth axis padding as PlotProcessedResults. Unlike
    ''' that method, it does not multiply the X values by TimeMult or convert time values to
    ''' microseconds; it only titles the axes. Chan is not read.
    ''' </summary>
    Private Sub LocalProcessedPlot(ByVal DataSource As Integer, _
                           ByVal Chan As String, _
                           ByVal GraphTypeHistogram As Boolean, _
                           ByVal FName As String)

        Dim dvYAxis() As Double
        Dim dvXAxis() As Double
        Dim sYAxisTitle As String
        Dim dXScaleMax As Double
        Dim dXScaleMin As Double
        Dim dYScaleMax As Double
        Dim dYScaleMin As Double
        Dim dHistoMax As Double
        Dim dHistoMin As Double
        Dim dYData() As Double
        Dim dXData() As Double
        Dim dTOPLimit As Double
        Dim dTOPLimitY As Double
        Dim dScaleYMargin As Double
        Dim dScaleXMargin As Double

        Dim dMult As Double


        Try
            oPlot = New PostProcessPlot

            oPlot.Title = FName
            oPlot.GraphTypeHistogram = GraphTypeHistogram

            ReDim dvYAxis(0)
            ReDim dvXAxis(0)

            ' The X title is chosen from TimeMult before the data is fetched. A histogram
            ' overrides it below with the unit of the binned value.
            dMult = TimeMult
            Select Case dMult
                Case 1000000.0
                    oPlot.XAxisTitle = "Time (us)"
                Case 1000.0
                    oPlot.XAxisTitle = "Time (ms)"
                Case 1.0
                    oPlot.XAxisTitle = "Time (s)"
            End Select

            Dim sYaxisSource As String = ""
            RetrievePlotData(DataSource, dvYAxis, dvXAxis, sYaxisSource)

            If GraphTypeHistogram Then
                Select Case DataSource
                    Case 1 To 3 'times
                        oPlot.XAxisTitle = "Time (us)"
                    Case 4 To 13 'frequencies
                        oPlot.XAxisTitle = "Frequency (MHz)"
                    Case Else

                End Select
                ReDim dYData(0)
                ReDim dXData(0)
                Dim dBin As Double = 0.1
                ' This conversion has no inner Try, so a cancel or non-numeric entry jumps to the
                ' outer Catch. The error appears in the status text and no plot is shown or
                ' stored.
                dBin = InputBox("Enter the histogram bin resolution for:" & Chr(13) & FName & Chr(13) & Chr(13) & "Use entries in microseconds (us) for time and in Megahertz (MHz) for frequency", "Set Bin Resolution", "")
                CalculatePlotHistogram(dvYAxis, dBin, dYData, dXData)
                dHistoMax = Stats.StatsFunctions.MaxValue(dXData)
                dHistoMin = Stats.StatsFunctions.MinValue(dXData)
                dTOPLimitY = Stats.StatsFunctions.MaxValue(dYData)
                dYScaleMin = Stats.StatsFunctions.MinValue(dYData)
                dScaleXMargin = (dHistoMax - dHistoMin) / 10.0
                dXScaleMin = dHistoMin - dScaleXMargin
                dXScaleMax = dHistoMax + dScaleXMargin
                dScaleYMargin = (dTOPLimitY - dYScaleMin) / 10.0
                dYScaleMin = dYScaleMin - dScaleYMargin
                dYScaleMax = dTOPLimitY + dScaleYMargin
                ' The plot is switched to histogram mode before the data is set. UpdatePlotGraph
                ' runs first, and the scale limits and axis updates are applied afterwards.
                oPlot.SetPlotToHistogram()
                oPlot.YAxisTitle = "Count"
                oPlot.YData = dYData
                oPlot.XData = dXData
                oPlot.UpdatePlotGraph()
                oPlot.MaxXScale = dXScaleMax
                oPlot.MinXScale = dXScaleMin
                oPlot.MaxYScale = dYScaleMax
                oPlot.MinYScale = dYScaleMin
                oPlot.UpdateXAxisScaling()
                oPlot.UpdateYaxisScaling()
                ' Stores the form in the next slot and brings it to the front.
                AssignGlobalPlot()
            Else
                ' The trace path sets no explicit scale limits, only the title and data.
                oPlot.SetPlotToTrace()
                oPlot.YAxisTitle = sYaxisSource
                oPlot.YData = dvYAxis
                oPlot.XData = dvXAxis
                oPlot.UpdatePlotGraph()
                AssignGlobalPlot()

            End If


        Catch ex As Exception
            StatusDisplay.Text = "Data Plot Error: " & ex.Message

        End Try
    End Sub

#End Region


#Region "Global Plot Data Assignment"
    ''' <summary>
    ''' Stores myoPlotData in one of twenty slot fields chosen by oPlotCurrent, then advances the
    ''' counter, so slots are reused in rotation and the twenty-first plot overwrites slot 1.
    ''' bPlotNew is raised so that other code can tell a new record has arrived.
    ''' </summary>
    Private Sub AssignGlobalPlotData()

        ' Clamps the counter into the valid range: values below 1 or above 20 restart at 1. After
        ' slot 20 is filled the counter becomes 21, and the next call wraps it back to 1.
        If oPlotCurrent < 1 Then oPlotCurrent = 1
        If oPlotCurrent > 20 Then oPlotCurrent = 1
        Select Case oPlotCurrent
            Case 1
                oPlotData1 = myoPlotData
            Case 2
                oPlotData2 = myoPlotData
            Case 3
                oPlotData3 = myoPlotData
            Case 4
                oPlotData4 = myoPlotData
            Case 5
                oPlotData5 = myoPlotData
            Case 6
                oPlotData6 = myoPlotData
            Case 7
                oPlotData7 = myoPlotData
            Case 8
                oPlotData8 = myoPlotData
            Case 9
                oPlotData9 = myoPlotData
            Case 10
                oPlotData10 = myoPlotData
            Case 11
                oPlotData11 = myoPlotData
            Case 12
                oPlotData12 = myoPlotData
            Case 13
                oPlotData13 = myoPlotData
            Case 14
                oPlotData14 = myoPlotData
            Case 15
                oPlotData15 = myoPlotData
            Case 16
                oPlotData16 = myoPlotData
            Case 17
                oPlotData17 = myoPlotData
            Case 18
                oPlotData18 = myoPlotData
            Case 19
                oPlotData19 = myoPlotData
            Case 20
                oPlotData20 = myoPlotData
        End Select
        ' Advancing after the store means oPlotCurrent always names the slot the next plot will
        ' use.
        oPlotCurrent += 1
        bPlotNew = True
    End Sub
    ''' <summary>
    ''' Applies the same rotation to PostProcessPlot forms, showing each stored form and bringing it
    ''' to the front. The wrap limit here is oPlotCount rather than 20, so a counter value from 21
    ''' up to oPlotCount matches no case: the form is neither kept nor shown, yet the counter still
    ''' advances. This method shares oPlotCurrent with AssignGlobalPlotData, so calls to either one
    ''' move both rotations.
    ''' </summary>
    Private Sub AssignGlobalPlot()

        If oPlotCurrent < 1 Then oPlotCurrent = 1
        If oPlotCurrent > oPlotCount Then oPlotCurrent = 1
        Select Case oPlotCurrent
            Case 1
                ' Assigning to the slot replaces the reference held for any earlier form in that
                ' slot; that earlier form is not closed here.
                oPlot1 = oPlot
                oPlot1.Show()
                oPlot1.BringToFront()

            Case 2
                oPlot2 = oPlot
                oPlot2.Show()
                oPlot2.BringToFront()
            Case 3
                oPlot3 = oPlot
                oPlot3.Show()
                oPlot3.BringToFront()
            Case 4
                oPlot4 = oPlot
                oPlot4.Show()
                oPlot4.BringToFront()
            Case 5

                oPlot5 = oPlot
                oPlot5.Show()
                oPlot5.BringToFront()
            Case 6

                oPlot6 = oPlot
                oPlot6.Show()
                oPlot6.BringToFront()
            Case 7

                oPlot7 = oPlot
                oPlot7.Show()
                oPlot7.BringToFront()
            Case 8

                oPlot8 = oPlot
                oPlot8.Show()
                oPlot8.BringToFront()
            Case 9

                oPlot9 = oPlot
                oPlot9.Show()
                oPlot9.BringToFront()
            Case 10

                oPlot10 = oPlot
                oPlot10.Show()
                oPlot10.BringToFront()
            Case 11

                oPlot11 = oPlot
                oPlot11.Show()
                oPlot11.BringToFront()
            Case 12

                oPlot12 = oPlot
                oPlot12.Show()
                oPlot12.BringToFront()
            Case 13

                oPlot13 = oPlot
                oPlot13.Show()
                oPlot13.BringToFront()
            Case 14

                oPlot14 = oPlot
                oPlot14.Show()
                oPlot14.BringToFront()
            Case 15

                oPlot15 = oPlot
                oPlot15.Show()
                oPlot15.BringToFront()
            Case 16

                oPlot16 = oPlot
                oPlot16.Show()
                oPlot16.BringToFront()
            Case 17

                oPlot17 = oPlot
                oPlot17.Show()
                oPlot17.BringToFront()
            Case 18

                oPlot18 = oPlot
                oPlot18.Show()
                oPlot18.BringToFront()
            Case 19

                oPlot19 = oPlot
                oPlot19.Show()
                oPlot19.BringToFront()
            Case 20

                oPlot20 = oPlot
                oPlot20.Show()
                oPlot20.BringToFront()
        End Select
        ' The counter advances even when no case matched, so the next call moves on to the
        ' following slot number.
        oPlotCurrent += 1

    End Sub
#End Region

End Class

' Refreshes a three-trace comparison chart from the form's shared fields: titles, units, per-trace
' line or bar data, axis ranges and grid divisions. UpdatePlotGraph loads each active trace, and
' because every active trace overwrites iActiveTrace, the last active one wins. ActivateTrace then
' shows only that trace's Y axis and, if the marker box is checked, MkrShowWindows places
' constant-line markers at the centre of that axis and of the X axis. Showing and hiding markers
' toggles the cursor controls, which shrink or grow PanelChartC by 35 pixels, so those two calls
' must stay paired. Chart edits are wrapped in BeginUpdate/EndUpdate so each batch redraws once.
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.Views.ViewXY
Imports Arction.LightningChartUltimate.SeriesXY
Imports Arction.LightningChartUltimate.Annotations
Imports Arction.LightningChartUltimate.Titles
Imports CenterSpace.NMath.Core

Partial Public Class ComparePlot
    Inherits System.Windows.Forms.Form

    Public Sub UpdatePlotGraph()
        Cchart.BeginUpdate()
        Cchart.Title.Text = myTitle
        Cchart.Title.Visible = True
        Cchart.ViewXY.XAxis.Title.Text = myXAxisTitle
        Yaxis1.Title.Text = myYAxisTitle1
        Yaxis2.Title.Text = myYAxisTitle2
        Yaxis3.Title.Text = myYAxisTitle3
        Xaxis.Units.Text = s_TimeUnits
        Yaxis1.Units.Text = s_BaseUnitsY1
        Yaxis2.Units.Text = s_BaseUnitsY2
        Yaxis3.Units.Text = s_BaseUnitsY3
        ' With a threshold the marker checkbox is hidden and the chart panel loses 35 pixels of
        ' width, keeping its height.
        If myGraphAddThreshold = True Then
            MkrBox.Visible = False
            Dim mySizePC As New System.Drawing.Size
            mySizePC.Width = PanelChartC.Size.Width - 35
            mySizePC.Height = PanelChartC.Size.Height
            PanelChartC.Size = mySizePC
        Else
            MkrBox.Visible = True
        End If
        Dim i As Integer, j As Integer, k As Integer
        'Plot Trace 1
        If b_Active1 Then
            ' Each later active trace overwrites this, so with traces 1 and 3 active the value
            ' ends as 3.
            iActiveTrace = 1      'set trace plot as active trace for limits
            Trace1Btn.Enabled = True
            Trace1Btn.Checked = True
            Trace1Btn.Text = myYAxisTitle1
            Trace1Btn.BackColor = Color.Black
            ' Line mode clears both the line and bar series before loading, so no bars remain from
            ' an earlier histogram; SetValues pairs the X and Y arrays element by element.
            If (myGraphTypeHist1 = False) Then
                pls1.Clear()
                bs1.Clear()
                pls1.SetValues(myXAxisData1, myYAxisData1)
            Else    'histogram
                For i = 0 To myXAxisData1.Length - 1
                    If i = (myXAxisData1.Length - 1) Then
                        i = i
                    End If
                    ' Each X/Y pair becomes one bar with an empty label, appended without clearing
                    ' bs1 first; the Y array needs at least as many elements as X or indexing
                    ' throws.
                    bs1.AddValue(myXAxisData1(i), myYAxisData1(i), "", False)
                Next
            End If
        Else
            ' An inactive trace hides its axis and puts its button back to the default text and
            ' colour.
            Yaxis1.Visible = False
            Trace1Btn.Enabled = False
            Trace1Btn.Checked = False
            Trace1Btn.Text = "Trace 1"
            Trace1Btn.BackColor = Color.WhiteSmoke
        End If
        'Plot Trace 2
        If b_Active2 Then
            iActiveTrace = 2      'set trace plot as active trace for limits
            Trace2Btn.Enabled = True
            Trace2Btn.Checked = True
            Trace2Btn.Text = myYAxisTitle2
            Trace2Btn.BackColor = Color.Black
            If (myGraphTypeHist2 = False) Then
                pls2.Clear()
                bs2.Clear()
                pls2.SetValues(myXAxisData2, myYAxisData2)
            Else    'histogram
                For j = 0 To myXAxisData2.Length - 1
                    If j = (myXAxisData2.Length - 1) Then
                        j = j
                    End If
                    bs2.AddValue(myXAxisData2(j), myYAxisData2(j), "", False)
                Next
            End If
        Else
            ' An inactive trace hides its axis and puts its button back to the default text and
            ' colour.
            Yaxis2.Visible = False
            Trace2Btn.Enabled = False
            Trace2Btn.Checked = False
            Trace2Btn.Text = "Trace 2"
            Trace2Btn.BackColor = Color.WhiteSmoke
        End If
        'Plot Trace 3
        If b_Active3 Then
            iActiveTrace = 3      'set trace plot as active trace for limits
            Trace3Btn.Enabled = True
            Trace3Btn.Checked = True
            Trace3Btn.Text = myYAxisTitle3
            Trace3Btn.BackColor = Color.Black
            If (myGraphTypeHist3 = False) Then
                pls3.Clear()
                bs3.Clear()
                pls3.SetValues(myXAxisData3, myYAxisData3)
            Else    'histogram
                For k = 0 To myXAxisData3.Length - 1
                    If k = (myXAxisData3.Length - 1) Then
                        k = k
                    End If
                    bs3.AddValue(myXAxisData3(k), myYAxisData3(k), "", False)
                Next
            End If
        Else
            ' An inactive trace hides its axis and puts its button back to the default text and
            ' colour.
            Yaxis3.Visible = False
            Trace3Btn.Enabled = False
            Trace3Btn.Checked = False
            Trace3Btn.Text = "Trace 3"
            Trace3Btn.BackColor = Color.WhiteSmoke
        End If

        ' If no trace is active, iActiveTrace keeps whatever value it held before this call.
        ActivateTrace()

        ' Fixed spacing: each MajorDiv is the span over majorGridCount, e.g. minimum 0, maximum
        ' 10, count 5 gives 2 per division. VB's / is floating division, so a zero count yields
        ' Infinity or NaN, not an exception.
        Yaxis1.AutoDivSpacing = False
        Yaxis1.MajorDivCount = majorGridCount
        Yaxis2.AutoDivSpacing = False
        Yaxis2.MajorDivCount = majorGridCount
        Yaxis3.AutoDivSpacing = False
        Yaxis3.MajorDivCount = majorGridCount
        Yaxis1.Minimum = myMinYScale1
        Yaxis1.Maximum = myMaxYScale1
        Yaxis1.MajorDiv = (myMaxYScale1 - myMinYScale1) / majorGridCount
        Yaxis2.Minimum = myMinYScale2
        Yaxis2.Maximum = myMaxYScale2
        Yaxis2.MajorDiv = (myMaxYScale2 - myMinYScale2) / majorGridCount
        Yaxis3.Minimum = myMinYScale3
        Yaxis3.Maximum = myMaxYScale3
        Yaxis3.MajorDiv = (myMaxYScale3 - myMinYScale3) / majorGridCount

        Xaxis.AutoDivSpacing = False
        Xaxis.MajorDivCount = majorGridCount
        Xaxis.Minimum = myMinXScale
        Xaxis.Maximum = myMaxXScale
        Xaxis.MajorDiv = (myMaxXScale - myMinXScale) / majorGridCount
        Cchart.EndUpdate()
        ' Runs after EndUpdate, once all axis ranges and divisions have been set.
        ReadDisplayScalePerDivision()
    End Sub

    Private Sub ReLoadData()
    End Sub

    Private Sub ReLoadAllData()
    End Sub

    ''' <summary>
    ''' Hides all three Y axes, then shows only the one matching iActiveTrace; a value outside 1 to
    ''' 3 leaves all three hidden. It then re-reads the scale and, if the marker checkbox is
    ''' checked, re-places the markers on the newly active axis.
    ''' </summary>
    Private Sub ActivateTrace()
        Cchart.BeginUpdate()
        Yaxis1.Visible = False
        Yaxis2.Visible = False
        Yaxis3.Visible = False
        Select Case iActiveTrace
            Case 1      'Trace 1 is active
                Yaxis1.Visible = True
                Yaxis2.Visible = False
                Yaxis3.Visible = False
            Case 2      'Trace 2 is active
                Yaxis1.Visible = False
                Yaxis2.Visible = True
                Yaxis3.Visible = False
            Case 3      'Trace 3 is active
                Yaxis1.Visible = False
                Yaxis2.Visible = False
                Yaxis3.Visible = True
        End Select
        Cchart.EndUpdate()
        ReadDisplayScalePerDivision()
        If MkrBox.Checked = True Then       'marker is active for this active trace
            MkrShowWindows()        'show the marker for active trace
        End If
    End Sub

    ''' <summary>
    ''' Multiplies every element by dMult through an NMath DoubleVector, e.g. {1, 2, 3} with 1000
    ''' gives {1000, 2000, 3000}. The ReDim array is replaced by the ToArray result, so the caller's
    ''' array is swapped through ByRef.
    ''' </summary>
    Private Sub ApplyTimeMultToData(ByVal dMult As Double, ByVal dDataIn As Double(), ByRef dDataOut As Double())
        ReDim dDataOut(0 To dDataIn.Length - 1)
        Dim DV As New DoubleVector(dDataIn)
        DV = DoubleVector.Multiply(DV, dMult)
        dDataOut = DV.ToArray()
    End Sub

    Public Sub SetPlotToTrace()

    End Sub
    Public Sub SetPlotToHistogram()

    End Sub

    ''' <summary>
    ''' Shows the X/Y cursor sliders and the advance button, shrinks the panel by 35 pixels each
    ''' way, then centres both sliders. CInt rounds halves to even, so a slider from 0 to 101 starts
    ''' at 50.
    ''' </summary>
    Private Sub EnableCursorControls()
        MkrSelect.SelectedIndex = 0      '0: enable Cursor 0; 1: enable Cursor 1
        MkrSelect.Visible = False
        CursorXSet.Visible = True        ' enable cursor adjust control
        CursorYSet.Visible = True        ' enable cursor adjust control
        MarkerAdvancebtn.Visible = True
        bCursorControlsEnabled = True

        Dim mySizePC As New System.Drawing.Size
        mySizePC.Width = PanelChartC.Size.Width - 35
        mySizePC.Height = PanelChartC.Size.Height - 35
        PanelChartC.Size = mySizePC
        CursorXSet.Value = CInt(CursorXSet.Minimum + (CursorXSet.Maximum - CursorXSet.Minimum) / 2)
        CursorYSet.Value = CInt(CursorYSet.Minimum + (CursorYSet.Maximum - CursorYSet.Minimum) / 2)
    End Sub

    ''' <summary>
    ''' Undoes EnableCursorControls, growing the panel by 35 pixels each way; MkrHideWindows calls
    ''' it only while CursorXSet is visible, so growth and shrinkage stay balanced.
    ''' </summary>
    Private Sub DisableCursorControls()
        MkrSelect.SelectedIndex = 0      '0: enable Cursor 0; 1: enable Cursor 1
        MkrSelect.Visible = False
        CursorXSet.Visible = False        ' disable cursor adjust control
        CursorYSet.Visible = False        ' disable cursor adjust control
        MarkerAdvancebtn.Visible = False

        Dim mySizePC As New System.Drawing.Size
        mySizePC.Width = PanelChartC.Size.Width + 35
        mySizePC.Height = PanelChartC.Size.Height + 35
        PanelChartC.Size = mySizePC
        bCursorControlsEnabled = False
    End Sub

    ''' <summary>
    ''' Does not switch AutoDivSpacing off itself; MajorDivCount and MajorDiv are set with it off
    ''' only when UpdatePlotGraph has already run.
    ''' </summary>
    Public Sub UpdateXAxisScaling()
        Cchart.BeginUpdate()
        Xaxis.Maximum = myMaxXScale
        Xaxis.Minimum = myMinXScale
        Xaxis.MajorDivCount = majorGridCount
        Xaxis.MajorDiv = (myMaxXScale - myMinXScale) / majorGridCount
        Cchart.EndUpdate()
    End Sub

    ''' <summary>
    ''' Repeats the Y-axis block of UpdatePlotGraph for all three axes, visible or not, without
    ''' touching the data, trace buttons or axis visibility.
    ''' </summary>
    Public Sub UpdateYaxisScaling()
        Cchart.BeginUpdate()
        Yaxis1.AutoDivSpacing = False
        Yaxis1.MajorDivCount = majorGridCount
        Yaxis2.AutoDivSpacing = False
        Yaxis2.MajorDivCount = majorGridCount
        Yaxis3.AutoDivSpacing = False
        Yaxis3.MajorDivCount = majorGridCount
        Yaxis1.Minimum = myMinYScale1
        Yaxis1.Maximum = myMaxYScale1
        Yaxis1.MajorDiv = (myMaxYScale1 - myMinYScale1) / majorGridCount
        Yaxis2.Minimum = myMinYScale2
        Yaxis2.Maximum = myMaxYScale2
        Yaxis2.MajorDiv = (myMaxYScale2 - myMinYScale2) / majorGridCount
        Yaxis3.Minimum = myMinYScale3
        Yaxis3.Maximum = myMaxYScale3
        Yaxis3.MajorDiv = (myMaxYScale3 - myMinYScale3) / majorGridCount
        Cchart.EndUpdate()
    End Sub

    Private Sub MkrCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' For the active trace shows its own pair of constant lines (1-2, 3-4 or 5-6), hides the other
    ''' four, and shows both plsc markers. Lines go to the middle of the axis range, e.g. Y from -5
    ''' to 15 gives 5.
    ''' </summary>
    Private Sub MkrShowWindows()
        Dim dCenterYVal As Double = 0.0
        Dim dCenterXVal As Double = 0.0
        Cchart.BeginUpdate()
        Select Case iActiveTrace
            Case 1      'Trace 1 is active; constant line marks apply to trace one
                pcl1.Visible = True
                pcl2.Visible = True
                pcl3.Visible = False
                pcl4.Visible = False
                pcl5.Visible = False
                pcl6.Visible = False
                plsc1.Visible = True
                plsc2.Visible = True
                dCenterYVal = Yaxis1.Minimum + (Yaxis1.Maximum - Yaxis1.Minimum) / 2
                pcl1.Value = dCenterYVal
                pcl2.Value = dCenterYVal
                ' The X centre uses the chart's main X axis, the same for every trace.
                dCenterXVal = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2
                plsc1.ValueAtXAxis = dCenterXVal
                plsc2.ValueAtXAxis = dCenterXVal
            Case 2      'Trace 2 is active; constant line marks apply to trace two
                pcl1.Visible = False
                pcl2.Visible = False
                pcl3.Visible = True
                pcl4.Visible = True
                pcl5.Visible = False
                pcl6.Visible = False
                plsc1.Visible = True
                plsc2.Visible = True
                dCenterYVal = Yaxis2.Minimum + (Yaxis2.Maximum - Yaxis2.Minimum) / 2
                pcl3.Value = dCenterYVal
                pcl4.Value = dCenterYVal
                dCenterXVal = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2
                plsc1.ValueAtXAxis = dCenterXVal
                plsc2.ValueAtXAxis = dCenterXVal
            Case 3      'Trace 3 is active; constant line marks apply to trace three
                pcl1.Visible = False
                pcl2.Visible = False
                pcl3.Visible = False
                pcl4.Visible = False
                pcl5.Visible = True
                pcl6.Visible = True
                plsc1.Visible = True
                plsc2.Visible = True
                dCenterYVal = Yaxis3.Minimum + (Yaxis3.Maximum - Yaxis3.Minimum) / 2
                pcl5.Value = dCenterYVal
                pcl6.Value = dCenterYVal
                dCenterXVal = Cchart.ViewXY.XAxis.Minimum + (Cchart.ViewXY.XAxis.Maximum - Cchart.ViewXY.XAxis.Minimum) / 2
                plsc1.ValueAtXAxis = dCenterXVal
                plsc2.ValueAtXAxis = dCenterXVal
        End Select
        ' Any iActiveTrace outside 1 to 3 changes no marker, yet the marker panel is still shown
        ' below.
        Cchart.EndUpdate()
        MPanel.Visible = True  'show marker control panel
        MPanel.Show()
        ' Checking visibility first keeps repeated calls from shrinking the panel a second time.
        If CursorXSet.Visible = False Then     'enable cursor slider
            EnableCursorControls()
        End If
    End Sub

    Private Sub MkrHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Hides all six constant lines and both plsc markers whatever trace is active, then hides the
    ''' marker panel.
    ''' </summary>
    Private Sub MkrHideWindows()
        Cchart.BeginUpdate()
        pcl1.Visible = False
        pcl2.Visible = False
        pcl3.Visible = False
        pcl4.Visible = False
        pcl5.Visible = False
        pcl6.Visible = False
        plsc1.Visible = False
        plsc2.Visible = False
        Cchart.EndUpdate()
        MPanel.Hide()
        ' Only shrinks back when the controls are showing, matching the guard in MkrShowWindows.
        If CursorXSet.Visible = True Then    'disable cursor slider
            DisableCursorControls()
        End If
    End Sub

End Class

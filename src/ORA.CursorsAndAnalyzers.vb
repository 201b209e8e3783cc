' Handles the ORA form's menu, button and slider events for cursors and markers, long CW capture
' mode, the segment and CW analyzers, closing plot windows and time-window key shortcuts. Most
' handlers only set fields on IMain or call into it. bHoldExecute and bScopeInitialized gate which
' control changes reach IMain. Cursor sliders do nothing until SetMkrCursorInitControl sets
' bEnableCursorUpdate. After that, each slider move maps its position onto the chart's current
' axis range and moves the selected marker.
Imports Agilent.AgInfiniiVision.Interop
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports Arction.LightningChartUltimate
Imports Arction.LightningChartUltimate.Axes
Imports Arction.LightningChartUltimate.SeriesXY
Imports LightningChartUltimate_WinForms_OTMagnified.exampleData
Imports System.IO
Imports System.Drawing.Color
Imports System.Net.Dns
Imports System.Net.Sockets
Imports System.Threading
Imports System.ComponentModel
Imports System.Deployment

Partial Public Class ORA
   Inherits System.Windows.Forms.Form

#Region " Old Code "
   ''' <summary>
   ''' Saves only when DT2Data has more than one sample and averaging is enabled. Because And does
   ''' not short-circuit, a Nothing DT2Data throws in the test itself and lands in the Catch, which
   ''' shows the same alert as the Else branch.
   ''' </summary>
   Private Sub DT2AverageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT2AverageToolStripMenuItem.Click
      Try
         If (DT2Data.Length > 1) And (IMain.bAveragingEnable = True) Then
            ' The title carries the average count, so with FTAverages = 16 it reads "DT2 Averaged
            ' Power vs Time of 16 Averages".
            FormattedSave(2, FormattedResults.PowerVsTimeAveraged, DT2Data.Length, "DT2 Averaged Power vs Time of " & CStr(FTAverages) & " Averages")
         Else
            DisplayAlert("No Valid DT2 Averaged Power Data")
         End If
      Catch ex As Exception
         DisplayAlert("No Valid DT2 Averaged Power Data")
      End Try
   End Sub

   Private Sub PointAverages_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointAverages.ValueChanged
      ' Nothing reaches IMain while bHoldExecute is set or before the scope is initialized.
      If bHoldExecute Then Exit Sub
      If Not bScopeInitialized Then Exit Sub
      ' Value is a Decimal, and Convert.ToInt32 rounds it half to even, so 2.5 becomes 2 and 3.5
      ' becomes 4.
      IMain.iSmoothingFactor = Convert.ToInt32(PointAverages.Value)
   End Sub

   Private Sub PulseSetForFreq_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PulseSetForFreq.ValueChanged
      If bHoldExecute Then Exit Sub
      If Not bScopeInitialized Then Exit Sub
      IMain.iPulseToUseForAverage = Convert.ToInt32(PulseSetForFreq.Value)
   End Sub

   Private Sub FreezeScale_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreezeScale.CheckedChanged
      If bHoldExecute Then Exit Sub
      ' Unlike the neighbouring handlers, this one does not check bScopeInitialized, so the freeze
      ' flag can be set before the scope is ready.
      If FreezeScale.Checked Then IMain.bFreezeAutoscaling = True Else IMain.bFreezeAutoscaling = False
   End Sub

#End Region

#Region " Long CW Capture "

   ''' <summary>
   ''' Checking the box stops acquisition, locks Start and the segment box, and switches the menus
   ''' to CW-only. It then requests the CWCapture mode change. Unchecking restores only the menu
   ''' items; StartBtn, SegmentBox and the operating mode are not touched here.
   ''' </summary>
   Private Sub LongFT_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LongFT.CheckedChanged
      If bHoldModeChange Then Exit Sub
      If bScopeInitialized Then
         If LongFT.Checked Then
            StartBtn.Enabled = False
            SegmentBox.ReadOnly = True
            IMain.StopAcquisition()
            ' Blocks the UI thread for two seconds between stopping acquisition and requesting the
            ' mode change.
            Thread.Sleep(2000)
            Try
               SaveSignalToolStripMenuItem.Enabled = False
               SignalRF2ToolStripMenuItem.Enabled = False
               SignalRF3ToolStripMenuItem.Enabled = False
               SignalRF4ToolStripMenuItem.Enabled = False
               CWAnalyzerToolStripMenuItem.Enabled = True
               ' Mode, Changes and Status are all set before RequestChangeToModel is called, so
               ' the request sees a mode change that is already pending.
               IMain.eOperatingMode = OperatingModes.CWCapture
               Changes = ChangeValues.Mode
               Status = StatusValues.RequestChange
               IMain.RequestChangeToModel()
            Catch ex As Exception
               MsgBox("Mode Change Error", MsgBoxStyle.Information, "Error")
            End Try
         Else
            SaveSignalToolStripMenuItem.Enabled = True
            SignalRF2ToolStripMenuItem.Enabled = True
            SignalRF3ToolStripMenuItem.Enabled = True
            SignalRF4ToolStripMenuItem.Enabled = True
            CWAnalyzerToolStripMenuItem.Enabled = False
         End If
      End If
   End Sub

   Private Sub IfSubSampleBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IfSubSampleBox.CheckedChanged

   End Sub

#End Region

#Region " Marker Setup "

   ''' <summary>
   ''' Shrinks PanelChart by 30 pixels wide and 28 high to make room for the cursor controls.
   ''' DisableCursorControls grows it by the same amounts, so the two must alternate. For example,
   ''' 800x600 becomes 770x572 and then returns to 800x600, but two Enables in a row would shrink it
   ''' twice.
   ''' </summary>
   Private Sub EnableCursorControls()

      MkrSelect.SelectedIndex = 0
      MkrSelect.Visible = False
      CursorXSet.Visible = True
      CursorYSet.Visible = True
      MarkerAdvancebtn.Visible = True
      bCursorControlsEnabled = True
      Dim newsize As New System.Drawing.Size
      newsize.Width = PanelChart.Size.Width - 30
      newsize.Height = PanelChart.Size.Height - 28
      PanelChart.Size = newsize

   End Sub

   Private Sub DisableCursorControls()
      MkrSelect.SelectedIndex = 0
      MkrSelect.Visible = False
      CursorXSet.Visible = False
      CursorYSet.Visible = False
      MarkerAdvancebtn.Visible = False
      Dim newsize As New System.Drawing.Size
      newsize.Width = PanelChart.Size.Width + 30
      newsize.Height = PanelChart.Size.Height + 28
      PanelChart.Size = newsize
      bCursorControlsEnabled = False
   End Sub

   Private Sub MkrSelect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MkrSelect.SelectedIndexChanged
      SetUpMarkerToCursor()
   End Sub

   ''' <summary>
   ''' Tints both sliders' inactive LED colour to match the selected marker (indices 0 to 3). Any
   ''' other index, such as -1, leaves the colours alone. The selection is then stored in IMain, and
   ''' any failure in that store is swallowed.
   ''' </summary>
   Private Sub SetUpMarkerToCursor()
      Select Case MkrSelect.SelectedIndex
         Case 0
            CursorXSet.InactiveLedColor = colorData1
            CursorYSet.InactiveLedColor = colorData1
         Case 1
            CursorXSet.InactiveLedColor = colorData2
            CursorYSet.InactiveLedColor = colorData2
         Case 2
            CursorXSet.InactiveLedColor = colorData3
            CursorYSet.InactiveLedColor = colorData3
         Case 3
            CursorXSet.InactiveLedColor = colorData4
            CursorYSet.InactiveLedColor = colorData4
      End Select
      Try
         IMain.iCursorControlSelection = MkrSelect.SelectedIndex
      Catch ex As Exception

      End Try

   End Sub

   ''' <summary>
   ''' Setting SelectedIndex fires MkrSelect_SelectedIndexChanged. That recolours the sliders and
   ''' writes the same index back to IMain.
   ''' </summary>
   Private Sub SetUpMkrNumberRemote()
      MkrSelect.SelectedIndex = IMain.iCursorControlSelection
   End Sub

   ''' <summary>
   ''' The range is 0 to CursorControlPoints and both sliders start at the midpoint.
   ''' bEnableCursorUpdate is raised last, so while it is still False the ValueChanged events from
   ''' these assignments return early in UpdateCursorPositions.
   ''' </summary>
   Private Sub SetMkrCursorInitControl()
      CursorXSet.Maximum = CursorControlPoints
      CursorYSet.Maximum = CursorControlPoints
      CursorXSet.Minimum = 0
      CursorYSet.Minimum = 0
      CursorXSet.Value = CursorControlPoints / 2
      CursorYSet.Value = CursorControlPoints / 2
      bEnableCursorUpdate = True
   End Sub


   Private Sub CursorXSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorXSet.ValueChanged
      UpdateCursorPositions()
   End Sub

   ''' <summary>
   ''' Maps each slider position linearly onto the chart's current axis range. VB's "/" yields a
   ''' Double, so there is no integer truncation. Example: CursorControlPoints = 1000, X slider at
   ''' 250, X axis 0 to 8 gives dXMult 0.25 and dXValue 2. A Y slider at 500 on a -50 to 10 axis
   ''' gives 0.5 * 60 - 50 = -20.
   ''' </summary>
   Private Sub UpdateCursorPositions()
      Dim iXValue, iYValue As Integer
      Dim dMaxX, dMinX As Double
      Dim dMaxY, dMinY As Double
      Dim dXMult, dyMult As Double
      Dim dXValue, dYValue As Double
      ' Returns early until SetMkrCursorInitControl has run.
      If Not bEnableCursorUpdate Then Exit Sub
      ' Ranges are re-applied on every update so they follow the current CursorControlPoints.
      CursorXSet.Maximum = CursorControlPoints
      CursorYSet.Maximum = CursorControlPoints
      CursorXSet.Minimum = 0
      CursorYSet.Minimum = 0

      iXValue = CursorXSet.Value
      iYValue = CursorYSet.Value

      dMaxX = chart.ViewXY.XAxis.Maximum
      dMinX = chart.ViewXY.XAxis.Minimum
      ' Only the first Y axis is used for the vertical mapping.
      dMaxY = chart.ViewXY.YAxes(0).Maximum
      dMinY = chart.ViewXY.YAxes(0).Minimum
      dXMult = iXValue / CursorControlPoints
      dXValue = ((dMaxX - dMinX) * dXMult) + dMinX
      dyMult = iYValue / CursorControlPoints
      dYValue = ((dMaxY - dMinY) * dyMult) + dMinY

      ' Moves the X line and Y level of the marker pair chosen in MkrSelect. An index outside 0 to
      ' 3 moves nothing, but the slider values are still pushed to IMain below.
      Select Case MkrSelect.SelectedIndex
         Case 0
            lsc1.ValueAtXAxis = dXValue
            cl1.Value = dYValue
         Case 1
            lsc2.ValueAtXAxis = dXValue
            cl2.Value = dYValue
         Case 2
            lsc3.ValueAtXAxis = dXValue
            cl3.Value = dYValue
         Case 3
            lsc4.ValueAtXAxis = dXValue
            cl4.Value = dYValue
      End Select

      CursorXSet.Update()
      CursorYSet.Update()
      ' The raw slider positions, not the axis values, are what IMain receives.
      IMain.iCursorXControlValue = CursorXSet.Value
      IMain.iCursorYControlValue = CursorYSet.Value
      UpdateMarkers()

   End Sub

   Private Sub CursorYSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CursorYSet.ValueChanged
      UpdateCursorPositions()
   End Sub

   ''' <summary>
   ''' Cycles the selection 0, 1, 2, 3 and back to 0. Each assignment fires SelectedIndexChanged,
   ''' which recolours the sliders and updates IMain before UpdateMarkers runs. With no selection
   ''' (-1) the index stays as it is.
   ''' </summary>
   Private Sub MarkerAdvancebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerAdvancebtn.Click

      Select Case MkrSelect.SelectedIndex
         Case 0
            MkrSelect.SelectedIndex = 1
         Case 1
            MkrSelect.SelectedIndex = 2
         Case 2
            MkrSelect.SelectedIndex = 3
         Case 3
            MkrSelect.SelectedIndex = 0
      End Select
      UpdateMarkers()
   End Sub

#End Region

#Region " Segment Analyzer "

   ''' <summary>
   ''' PlotTimer is enabled before the dialog opens, so it stays on even if the user cancels. The
   ''' folder dialog starts at sPathCaptures &amp; "Segmented\".
   ''' </summary>
   Private Sub LaunchSegmentAnalyzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchSegmentAnalyzerToolStripMenuItem.Click
      PlotTimer.Enabled = True
      Dim SegOsc As New ORASegmentAnalyzer
      Try
         Dim sTempPath As String = ""
         FolderBrowserDialogSegment.Description = "Select Folder to Recall Previously Recorded Segment Files"
         FolderBrowserDialogSegment.SelectedPath = sPathCaptures & "Segmented\"
         If FolderBrowserDialogSegment.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sTempPath = FolderBrowserDialogSegment.SelectedPath
            SegOsc.FilePathBox.Text = sTempPath
            Me.Update()
         Else
            Exit Sub
         End If
         ' The form that is shown is this second instance. It is initialized, given the path,
         ' pointed at the directory and has its segment files processed, in that order, before
         ' Show. The first instance only received the path text.
         SegOsc = New ORASegmentAnalyzer
         SegOsc.SegmentAnalyzerInitialize()
         SegOsc.path = sTempPath
         SegOsc.FilePathBox.Text = sTempPath
         SegOsc.SetAnalyzerDirectory()
         SegOsc.ProcessPASSegmentFiles()
         SegOsc.Show()
      Catch ex As Exception
         StatusDisplay.Text = "Invalid Path"
         StatusInd.ActiveLedColor = Color.Red
      End Try

   End Sub

#End Region

#Region " CW Analyzer "

   ''' <summary>
   ''' These two items only set IMain's run flag; no analysis is started here.
   ''' </summary>
   Private Sub EnableToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableToolStripMenuItem1.Click
      IMain.bCWAnalyzerRun = True
   End Sub

   Private Sub DisableToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableToolStripMenuItem1.Click
      IMain.bCWAnalyzerRun = False
   End Sub

   ''' <summary>
   ''' If the analyzer window exists and is visible, it is refreshed in place with ProcessCW. If
   ''' oSACW is Nothing, reading Visible throws, the empty Catch swallows it, and the code falls
   ''' through. That path, like a hidden window, gets a new analyzer that is loaded with OSALoad.
   ''' </summary>
   Private Sub RunCWAnalysisDisplay()
      Try
         If oSACW.Visible Then
            StatusDisplay.Text = "CW Data Updated"
            oSACW.ProcessCW()
            Exit Sub
         End If
      Catch ex As Exception
      End Try
      oSACW = New OSACWAnalyzer

      oSACW.OSALoad()
   End Sub

   ''' <summary>
   ''' Builds and loads a separate analyzer on the worker thread. It is not stored in oSACW, and the
   ''' completion handler below does nothing with it.
   ''' </summary>
   Private Sub oBWCWAnalysis_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWCWAnalysis.DoWork
      Dim oSASpectrum As New OSACWAnalyzer
      oSASpectrum.OSALoad()
   End Sub


   Private Sub oBWCWAnalysis_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBWCWAnalysis.RunWorkerCompleted
   End Sub

   ''' <summary>
   ''' Runs the CW analyzer only when channel 1 has more than one frequency-vs-time point. A length
   ''' of 0 or 1 silently does nothing, while a Nothing array throws and shows the status message.
   ''' The other three channel handlers follow the same pattern.
   ''' </summary>
   Private Sub RF1ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF1ToolStripMenuItem4.Click

      Try
         If IMain.dFrequencyVsTimeData1Y.Length > 1 Then
            IMain.RunCWAnalyzer(1)
         End If
      Catch ex As Exception
         StatusDisplay.Text = "No Valid FT Data on Channel 1"
      End Try
   End Sub

   Private Sub RF2ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF2ToolStripMenuItem4.Click

      Try
         If IMain.dFrequencyVsTimeData2Y.Length > 1 Then
            IMain.RunCWAnalyzer(2)
         End If
      Catch ex As Exception
         StatusDisplay.Text = "No Valid FT Data on Channel 2"
      End Try
   End Sub

   Private Sub RF3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF3ToolStripMenuItem.Click

      Try
         If IMain.dFrequencyVsTimeData3Y.Length > 1 Then
            IMain.RunCWAnalyzer(3)
         End If
      Catch ex As Exception
         StatusDisplay.Text = "No Valid FT Data on Channel 3"
      End Try
   End Sub

   Private Sub RF4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RF4ToolStripMenuItem.Click
      Try
         If IMain.dFrequencyVsTimeData4Y.Length > 1 Then
            IMain.RunCWAnalyzer(4)
         End If
      Catch ex As Exception
         StatusDisplay.Text = "No Valid FT Data on Channel 4"
      End Try

   End Sub

#End Region

#Region " Deprecated Code "

   ''' <summary>
   ''' Has no Handles clause, so no event is wired to it here. It resets the progress bar and stops
   ''' acquisition unless the status is Idle.
   ''' </summary>
   Private Sub ModifySystemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
      CWProgress.Value = 0
      If Status <> StatusValues.Idle Then IMain.StopAcquisition()
   End Sub

   Private Sub Label49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label49.Click
      ' Setting Value fires PointAverages_ValueChanged, which passes 16 to IMain.iSmoothingFactor
      ' if the guards allow it.
      PointAverages.Value = 16
   End Sub
#End Region

   Private Sub ClearAllCapturedFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllCapturedFilesToolStripMenuItem.Click
      ' UCase makes the check case-insensitive, so "yes" and "Yes" both confirm. Cancelling the
      ' InputBox returns an empty string, which deletes nothing.
      Dim sPrompt As String = UCase(InputBox("Are you sure?  Type yes to confirm", "Files About to be Deleted"))
      If sPrompt = "YES" Then IMain.ClearCapturedFiles()
   End Sub

   ''' <summary>
   ''' Has no Handles clause here. Pressing u, m or n in either case selects TimeSetTerm item 2, 1
   ''' or 3; every other key is ignored.
   ''' </summary>
   Private Sub TimeSetVal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
      If bHoldExecute Then Exit Sub
      Dim c As Char = e.KeyChar
      Select Case c
         Case "u"
            TimeSetTerm.SelectedIndex = 2
         Case "U"
            TimeSetTerm.SelectedIndex = 2
         Case "m"
            TimeSetTerm.SelectedIndex = 1
         Case "M"
            TimeSetTerm.SelectedIndex = 1
         Case "n"
            TimeSetTerm.SelectedIndex = 3
         Case "N"
            TimeSetTerm.SelectedIndex = 3
      End Select
   End Sub

   Private Sub TimeWindVal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeWindVal.ValueChanged

   End Sub

   ''' <summary>
   ''' Uses the same key-to-item mapping as TimeSetVal_KeyPress. It also flags a display-scale
   ''' refresh and applies the time setting at once through TimeManSet. e.Handled is not set, so the
   ''' key is still passed on to the control.
   ''' </summary>
   Private Sub TimeWindVal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TimeWindVal.KeyPress
      If bHoldExecute Then Exit Sub
      Dim c As Char = e.KeyChar
      Select Case c
         Case "u"
            TimeSetTerm.SelectedIndex = 2
            bRefreshDisplayScale = True
            TimeManSet()
         Case "U"
            TimeSetTerm.SelectedIndex = 2
            bRefreshDisplayScale = True
            TimeManSet()
         Case "m"
            TimeSetTerm.SelectedIndex = 1
            bRefreshDisplayScale = True
            TimeManSet()
         Case "M"
            TimeSetTerm.SelectedIndex = 1
            bRefreshDisplayScale = True
            TimeManSet()
         Case "n"
            TimeSetTerm.SelectedIndex = 3
            bRefreshDisplayScale = True
            TimeManSet()
         Case "N"
            TimeSetTerm.SelectedIndex = 3
            bRefreshDisplayScale = True
            TimeManSet()
      End Select
   End Sub

   Private Sub TimeWindVal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TimeWindVal.KeyDown
      ' Enter applies the time setting without checking bHoldExecute, unlike the KeyPress handler.
      If e.KeyCode = Keys.Enter Then
         TimeManSet()
      End If
   End Sub

   Private Sub ShowKeybaord()
      Try
         ' Launches the on-screen keyboard from a fixed system path; if the launch fails, a
         ' message box is shown.
         System.Diagnostics.Process.Start("C:\Windows\system32\osk.exe")
      Catch ex As Exception
         MsgBox("Keyboard File Not Found", vbExclamation, "Keyboard Error")
      End Try
   End Sub

#Region " Closing Open Plot Windows "

   Private Sub CloseAllOpenPlotWindowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllOpenPlotWindowsToolStripMenuItem.Click
      CloseOpenPlotWindows()
   End Sub

   ''' <summary>
   ''' Closes the 40 plot windows oPlot1 to oPlot20 and oPlot1C to oPlot20C. Each Close has its own
   ''' Try, so a window that was never created or is already gone does not stop the rest from
   ''' closing.
   ''' </summary>
   Private Sub CloseOpenPlotWindows()
      Dim i As Integer = 1

      Try
         oPlot1.Close()

      Catch ex As Exception

      End Try
      Try
         oPlot2.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot3.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot4.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot5.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot6.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot7.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot8.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot9.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot10.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot11.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot12.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot13.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot14.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot15.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot16.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot17.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot18.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot19.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot20.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot1C.Close()
      Catch ex As Exception

      End Try
      Try
         oPlot2C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot3C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot4C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot5C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot6C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot7C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot8C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot9C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot10C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot11C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot12C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot13C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot14C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot15C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot16C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot17C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot18C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot19C.Close()
      Catch ex As Exception


      End Try
      Try
         oPlot20C.Close()
      Catch ex As Exception


      End Try
   End Sub

#End Region

   Private Sub AutoScaleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoScaleBtn.Click
      RunAutoscale()
   End Sub

   Private Sub SetScaleBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetScaleBtn.Click
      ManScale()
   End Sub

   Private Sub CentMkrBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentMkrBtn.Click
      ' Re-runs MarkerPanelInit to reset the markers.
      MarkerPanelInit()
   End Sub

   Private Sub LegendBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LegendBtn.Click
      ' Toggles the legend based on its current visibility, so repeated clicks alternate between
      ' hiding and showing it.
      If chart.ViewXY.LegendBox.Visible Then
         HideLegend()
      Else
         ShowLegend()
      End If
   End Sub

   Private Sub ShowToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowToolStripMenuItem.Click
      ShowKeybaord()
   End Sub
End Class

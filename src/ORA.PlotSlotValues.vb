Imports Arction.LightningChartUltimate
Imports NineRays.Win.Widgets
Imports System.Threading
Imports VB = Microsoft.VisualBasic
Imports Agilent.DigitalTestApps.RemotableAppDemo.Remote
Imports AgtSdf5xLib
Imports System.Runtime.InteropServices
Imports System.IO.Ports


Partial Public Class ORA
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies every display setting of stored plot set iDataSetNumber, numbered 1 to 20, into the
    ''' ByRef arguments. There is no Case Else, so any other number leaves every argument exactly as
    ''' the caller passed it in.
    ''' </summary>
    Private Sub GetPlotDataValues(ByRef iDataSetNumber As Integer, ByRef sTitle As String, ByRef bHist As Boolean, _
                                  ByRef sXName As String, ByRef sYName As String, ByRef dXMaximum As Double, ByRef dXMinimum As Double, _
                                  ByRef dYMaximum As Double, ByRef dYMinimum As Double, ByRef XData() As Double, _
                                  ByRef YData() As Double, ByRef sTimeUn As String, ByRef sBaseXUn As String, ByRef sBaseYUn As String, _
                                  ByRef SBaseYUnMKR As String, ByRef bShowPts As Boolean, ByRef bShowLns As Boolean)
        'Get all values requred to plot

        Select Case iDataSetNumber

            ' Each of the twenty cases assigns the same sixteen ByRef outputs from its own
            ' oPlotData object and differs only in that object's number. A field added to the plot
            ' sets therefore has to be copied in every case. iDataSetNumber is ByRef but is only
            ' read, so the caller's number is never changed.
            Case 1
                sTitle = oPlotData1.sTitle
                bHist = oPlotData1.bGraphTypeHistogram
                sXName = oPlotData1.sXAxisTitle
                sYName = oPlotData1.sYAxisTitle
                ' The axis limits are returned exactly as stored. Nothing here recomputes them
                ' from the data arrays or checks that a maximum is above its minimum, so a plot
                ' routine gets whatever range was saved with the set.
                dXMaximum = oPlotData1.dMaxX
                dXMinimum = oPlotData1.dMinX
                dYMaximum = oPlotData1.dMaxY
                ' The four limits come back as independent Doubles, so changing them in the caller
                ' does not alter the stored set.
                dYMinimum = oPlotData1.dMinY
                ' The ReDim sizes are read from the stored arrays, so a set whose dXData or dYData
                ' is Nothing throws here before anything is assigned.
                ReDim XData(oPlotData1.dXData.Length - 1)
                ' The X and Y lengths are read separately and never compared, so a set can return
                ' X and Y arrays of different lengths. An empty stored array gives ReDim with an
                ' upper bound of -1, which yields a zero-length array rather than an error.
                ReDim YData(oPlotData1.dYData.Length - 1)
                ' This assignment replaces the array allocated by the ReDim above, so XData and
                ' YData come back with the stored arrays' lengths.
                XData = oPlotData1.dXData
                ' Arrays are reference types, so XData and YData now point at the stored set's own
                ' arrays, not copies. Writing into either returned array changes oPlotData1's data
                ' for every later call.
                YData = oPlotData1.dYData
                ' sTimeUn receives the set's time unit for X, which is kept apart from its base X
                ' unit. SBaseYUnMKR is a separate Y unit stored with the set.
                sTimeUn = oPlotData1.sTimeUnitsX
                sBaseXUn = oPlotData1.sBaseUnitsX
                sBaseYUn = oPlotData1.sBaseUnitsY
                SBaseYUnMKR = oPlotData1.sBaseUnitsYMkr
                ' The point and line flags come from the stored set, not from the current LineBox
                ' and PointBox check marks.
                bShowPts = oPlotData1.bShowPoints
                bShowLns = oPlotData1.bShowLines
            ' Same copy as case 1, reading oPlotData2 instead.
            Case 2
                sTitle = oPlotData2.sTitle
                bHist = oPlotData2.bGraphTypeHistogram
                sXName = oPlotData2.sXAxisTitle
                sYName = oPlotData2.sYAxisTitle
                dXMaximum = oPlotData2.dMaxX
                dXMinimum = oPlotData2.dMinX
                dYMaximum = oPlotData2.dMaxY
                dYMinimum = oPlotData2.dMinY
                ' As in case 1, the lengths come from oPlotData2's arrays and the arrays are then
                ' shared rather than copied.
                ReDim XData(oPlotData2.dXData.Length - 1)
                ReDim YData(oPlotData2.dYData.Length - 1)
                XData = oPlotData2.dXData
                YData = oPlotData2.dYData
                sTimeUn = oPlotData2.sTimeUnitsX
                sBaseXUn = oPlotData2.sBaseUnitsX
                sBaseYUn = oPlotData2.sBaseUnitsY
                SBaseYUnMKR = oPlotData2.sBaseUnitsYMkr
                bShowPts = oPlotData2.bShowPoints
                bShowLns = oPlotData2.bShowLines
            Case 3
                sTitle = oPlotData3.sTitle
                bHist = oPlotData3.bGraphTypeHistogram
                sXName = oPlotData3.sXAxisTitle
                sYName = oPlotData3.sYAxisTitle
                dXMaximum = oPlotData3.dMaxX
                dXMinimum = oPlotData3.dMinX
                dYMaximum = oPlotData3.dMaxY
                dYMinimum = oPlotData3.dMinY
                ReDim XData(oPlotData3.dXData.Length - 1)
                ReDim YData(oPlotData3.dYData.Length - 1)
                XData = oPlotData3.dXData
                YData = oPlotData3.dYData
                sTimeUn = oPlotData3.sTimeUnitsX
                sBaseXUn = oPlotData3.sBaseUnitsX
                sBaseYUn = oPlotData3.sBaseUnitsY
                SBaseYUnMKR = oPlotData3.sBaseUnitsYMkr
                bShowPts = oPlotData3.bShowPoints
                bShowLns = oPlotData3.bShowLines
            Case 4
                sTitle = oPlotData4.sTitle
                bHist = oPlotData4.bGraphTypeHistogram
                sXName = oPlotData4.sXAxisTitle
                sYName = oPlotData4.sYAxisTitle
                dXMaximum = oPlotData4.dMaxX
                dXMinimum = oPlotData4.dMinX
                dYMaximum = oPlotData4.dMaxY
                dYMinimum = oPlotData4.dMinY
                ReDim XData(oPlotData4.dXData.Length - 1)
                ReDim YData(oPlotData4.dYData.Length - 1)
                XData = oPlotData4.dXData
                YData = oPlotData4.dYData
                sTimeUn = oPlotData4.sTimeUnitsX
                sBaseXUn = oPlotData4.sBaseUnitsX
                sBaseYUn = oPlotData4.sBaseUnitsY
                SBaseYUnMKR = oPlotData4.sBaseUnitsYMkr
                bShowPts = oPlotData4.bShowPoints
                bShowLns = oPlotData4.bShowLines
            Case 5
                sTitle = oPlotData5.sTitle
                bHist = oPlotData5.bGraphTypeHistogram
                sXName = oPlotData5.sXAxisTitle
                sYName = oPlotData5.sYAxisTitle
                dXMaximum = oPlotData5.dMaxX
                dXMinimum = oPlotData5.dMinX
                dYMaximum = oPlotData5.dMaxY
                dYMinimum = oPlotData5.dMinY
                ReDim XData(oPlotData5.dXData.Length - 1)
                ReDim YData(oPlotData5.dYData.Length - 1)
                XData = oPlotData5.dXData
                YData = oPlotData5.dYData
                sTimeUn = oPlotData5.sTimeUnitsX
                sBaseXUn = oPlotData5.sBaseUnitsX
                sBaseYUn = oPlotData5.sBaseUnitsY
                SBaseYUnMKR = oPlotData5.sBaseUnitsYMkr
                bShowPts = oPlotData5.bShowPoints
                bShowLns = oPlotData5.bShowLines
            Case 6
                sTitle = oPlotData6.sTitle
                bHist = oPlotData6.bGraphTypeHistogram
                sXName = oPlotData6.sXAxisTitle
                sYName = oPlotData6.sYAxisTitle
                dXMaximum = oPlotData6.dMaxX
                dXMinimum = oPlotData6.dMinX
                dYMaximum = oPlotData6.dMaxY
                dYMinimum = oPlotData6.dMinY
                ReDim XData(oPlotData6.dXData.Length - 1)
                ReDim YData(oPlotData6.dYData.Length - 1)
                XData = oPlotData6.dXData
                YData = oPlotData6.dYData
                sTimeUn = oPlotData6.sTimeUnitsX
                sBaseXUn = oPlotData6.sBaseUnitsX
                sBaseYUn = oPlotData6.sBaseUnitsY
                SBaseYUnMKR = oPlotData6.sBaseUnitsYMkr
                bShowPts = oPlotData6.bShowPoints
                bShowLns = oPlotData6.bShowLines
            Case 7
                sTitle = oPlotData7.sTitle
                bHist = oPlotData7.bGraphTypeHistogram
                sXName = oPlotData7.sXAxisTitle
                sYName = oPlotData7.sYAxisTitle
                dXMaximum = oPlotData7.dMaxX
                dXMinimum = oPlotData7.dMinX
                dYMaximum = oPlotData7.dMaxY
                dYMinimum = oPlotData7.dMinY
                ReDim XData(oPlotData7.dXData.Length - 1)
                ReDim YData(oPlotData7.dYData.Length - 1)
                XData = oPlotData7.dXData
                YData = oPlotData7.dYData
                sTimeUn = oPlotData7.sTimeUnitsX
                sBaseXUn = oPlotData7.sBaseUnitsX
                sBaseYUn = oPlotData7.sBaseUnitsY
                SBaseYUnMKR = oPlotData7.sBaseUnitsYMkr
                bShowPts = oPlotData7.bShowPoints
                bShowLns = oPlotData7.bShowLines
            Case 8
                sTitle = oPlotData8.sTitle
                bHist = oPlotData8.bGraphTypeHistogram
                sXName = oPlotData8.sXAxisTitle
                sYName = oPlotData8.sYAxisTitle
                dXMaximum = oPlotData8.dMaxX
                dXMinimum = oPlotData8.dMinX
                dYMaximum = oPlotData8.dMaxY
                dYMinimum = oPlotData8.dMinY
                ReDim XData(oPlotData8.dXData.Length - 1)
                ReDim YData(oPlotData8.dYData.Length - 1)
                XData = oPlotData8.dXData
                YData = oPlotData8.dYData
                sTimeUn = oPlotData8.sTimeUnitsX
                sBaseXUn = oPlotData8.sBaseUnitsX
                sBaseYUn = oPlotData8.sBaseUnitsY
                SBaseYUnMKR = oPlotData8.sBaseUnitsYMkr
                bShowPts = oPlotData8.bShowPoints
                bShowLns = oPlotData8.bShowLines
            Case 9
                sTitle = oPlotData9.sTitle
                bHist = oPlotData9.bGraphTypeHistogram
                sXName = oPlotData9.sXAxisTitle
                sYName = oPlotData9.sYAxisTitle
                dXMaximum = oPlotData9.dMaxX
                dXMinimum = oPlotData9.dMinX
                dYMaximum = oPlotData9.dMaxY
                dYMinimum = oPlotData9.dMinY
                ReDim XData(oPlotData9.dXData.Length - 1)
                ReDim YData(oPlotData9.dYData.Length - 1)
                XData = oPlotData9.dXData
                YData = oPlotData9.dYData
                sTimeUn = oPlotData9.sTimeUnitsX
                sBaseXUn = oPlotData9.sBaseUnitsX
                sBaseYUn = oPlotData9.sBaseUnitsY
                SBaseYUnMKR = oPlotData9.sBaseUnitsYMkr
                bShowPts = oPlotData9.bShowPoints
                bShowLns = oPlotData9.bShowLines
            ' Cases 2 to 20 repeat case 1 field for field. Keep them aligned when editing any one
            ' of them.
            Case 10
                sTitle = oPlotData10.sTitle
                bHist = oPlotData10.bGraphTypeHistogram
                sXName = oPlotData10.sXAxisTitle
                sYName = oPlotData10.sYAxisTitle
                dXMaximum = oPlotData10.dMaxX
                dXMinimum = oPlotData10.dMinX
                dYMaximum = oPlotData10.dMaxY
                dYMinimum = oPlotData10.dMinY
                ReDim XData(oPlotData10.dXData.Length - 1)
                ReDim YData(oPlotData10.dYData.Length - 1)
                XData = oPlotData10.dXData
                YData = oPlotData10.dYData
                sTimeUn = oPlotData10.sTimeUnitsX
                sBaseXUn = oPlotData10.sBaseUnitsX
                sBaseYUn = oPlotData10.sBaseUnitsY
                SBaseYUnMKR = oPlotData10.sBaseUnitsYMkr
                bShowPts = oPlotData10.bShowPoints
                bShowLns = oPlotData10.bShowLines
            Case 11
                sTitle = oPlotData11.sTitle
                bHist = oPlotData11.bGraphTypeHistogram
                sXName = oPlotData11.sXAxisTitle
                sYName = oPlotData11.sYAxisTitle
                dXMaximum = oPlotData11.dMaxX
                dXMinimum = oPlotData11.dMinX
                dYMaximum = oPlotData11.dMaxY
                dYMinimum = oPlotData11.dMinY
                ReDim XData(oPlotData11.dXData.Length - 1)
                ReDim YData(oPlotData11.dYData.Length - 1)
                XData = oPlotData11.dXData
                YData = oPlotData11.dYData
                sTimeUn = oPlotData11.sTimeUnitsX
                sBaseXUn = oPlotData11.sBaseUnitsX
                sBaseYUn = oPlotData11.sBaseUnitsY
                SBaseYUnMKR = oPlotData11.sBaseUnitsYMkr
                bShowPts = oPlotData11.bShowPoints
                bShowLns = oPlotData11.bShowLines
            Case 12
                sTitle = oPlotData12.sTitle
                bHist = oPlotData12.bGraphTypeHistogram
                sXName = oPlotData12.sXAxisTitle
                sYName = oPlotData12.sYAxisTitle
                dXMaximum = oPlotData12.dMaxX
                dXMinimum = oPlotData12.dMinX
                dYMaximum = oPlotData12.dMaxY
                dYMinimum = oPlotData12.dMinY
                ReDim XData(oPlotData12.dXData.Length - 1)
                ReDim YData(oPlotData12.dYData.Length - 1)
                XData = oPlotData12.dXData
                YData = oPlotData12.dYData
                sTimeUn = oPlotData12.sTimeUnitsX
                sBaseXUn = oPlotData12.sBaseUnitsX
                sBaseYUn = oPlotData12.sBaseUnitsY
                SBaseYUnMKR = oPlotData12.sBaseUnitsYMkr
                bShowPts = oPlotData12.bShowPoints
                bShowLns = oPlotData12.bShowLines
            Case 13
                sTitle = oPlotData13.sTitle
                bHist = oPlotData13.bGraphTypeHistogram
                sXName = oPlotData13.sXAxisTitle
                sYName = oPlotData13.sYAxisTitle
                dXMaximum = oPlotData13.dMaxX
                dXMinimum = oPlotData13.dMinX
                dYMaximum = oPlotData13.dMaxY
                dYMinimum = oPlotData13.dMinY
                ReDim XData(oPlotData13.dXData.Length - 1)
                ReDim YData(oPlotData13.dYData.Length - 1)
                XData = oPlotData13.dXData
                YData = oPlotData13.dYData
                sTimeUn = oPlotData13.sTimeUnitsX
                sBaseXUn = oPlotData13.sBaseUnitsX
                sBaseYUn = oPlotData13.sBaseUnitsY
                SBaseYUnMKR = oPlotData13.sBaseUnitsYMkr
                bShowPts = oPlotData13.bShowPoints
                bShowLns = oPlotData13.bShowLines
            Case 14
                sTitle = oPlotData14.sTitle
                bHist = oPlotData14.bGraphTypeHistogram
                sXName = oPlotData14.sXAxisTitle
                sYName = oPlotData14.sYAxisTitle
                dXMaximum = oPlotData14.dMaxX
                dXMinimum = oPlotData14.dMinX
                dYMaximum = oPlotData14.dMaxY
                dYMinimum = oPlotData14.dMinY
                ReDim XData(oPlotData14.dXData.Length - 1)
                ReDim YData(oPlotData14.dYData.Length - 1)
                XData = oPlotData14.dXData
                YData = oPlotData14.dYData
                sTimeUn = oPlotData14.sTimeUnitsX
                sBaseXUn = oPlotData14.sBaseUnitsX
                sBaseYUn = oPlotData14.sBaseUnitsY
                SBaseYUnMKR = oPlotData14.sBaseUnitsYMkr
                bShowPts = oPlotData14.bShowPoints
                bShowLns = oPlotData14.bShowLines
            Case 15
                sTitle = oPlotData15.sTitle
                bHist = oPlotData15.bGraphTypeHistogram
                sXName = oPlotData15.sXAxisTitle
                sYName = oPlotData15.sYAxisTitle
                dXMaximum = oPlotData15.dMaxX
                dXMinimum = oPlotData15.dMinX
                dYMaximum = oPlotData15.dMaxY
                dYMinimum = oPlotData15.dMinY
                ReDim XData(oPlotData15.dXData.Length - 1)
                ReDim YData(oPlotData15.dYData.Length - 1)
                XData = oPlotData15.dXData
                YData = oPlotData15.dYData
                sTimeUn = oPlotData15.sTimeUnitsX
                sBaseXUn = oPlotData15.sBaseUnitsX
                sBaseYUn = oPlotData15.sBaseUnitsY
                SBaseYUnMKR = oPlotData15.sBaseUnitsYMkr
                bShowPts = oPlotData15.bShowPoints
                bShowLns = oPlotData15.bShowLines
            Case 16
                sTitle = oPlotData16.sTitle
                bHist = oPlotData16.bGraphTypeHistogram
                sXName = oPlotData16.sXAxisTitle
                sYName = oPlotData16.sYAxisTitle
                dXMaximum = oPlotData16.dMaxX
                dXMinimum = oPlotData16.dMinX
                dYMaximum = oPlotData16.dMaxY
                dYMinimum = oPlotData16.dMinY
                ReDim XData(oPlotData16.dXData.Length - 1)
                ReDim YData(oPlotData16.dYData.Length - 1)
                XData = oPlotData16.dXData
                YData = oPlotData16.dYData
                sTimeUn = oPlotData16.sTimeUnitsX
                sBaseXUn = oPlotData16.sBaseUnitsX
                sBaseYUn = oPlotData16.sBaseUnitsY
                SBaseYUnMKR = oPlotData16.sBaseUnitsYMkr
                bShowPts = oPlotData16.bShowPoints
                bShowLns = oPlotData16.bShowLines
            Case 17
                sTitle = oPlotData17.sTitle
                bHist = oPlotData17.bGraphTypeHistogram
                sXName = oPlotData17.sXAxisTitle
                sYName = oPlotData17.sYAxisTitle
                dXMaximum = oPlotData17.dMaxX
                dXMinimum = oPlotData17.dMinX
                dYMaximum = oPlotData17.dMaxY
                dYMinimum = oPlotData17.dMinY
                ReDim XData(oPlotData17.dXData.Length - 1)
                ReDim YData(oPlotData17.dYData.Length - 1)
                XData = oPlotData17.dXData
                YData = oPlotData17.dYData
                sTimeUn = oPlotData17.sTimeUnitsX
                sBaseXUn = oPlotData17.sBaseUnitsX
                sBaseYUn = oPlotData17.sBaseUnitsY
                SBaseYUnMKR = oPlotData17.sBaseUnitsYMkr
                bShowPts = oPlotData17.bShowPoints
                bShowLns = oPlotData17.bShowLines
            Case 18
                sTitle = oPlotData18.sTitle
                bHist = oPlotData18.bGraphTypeHistogram
                sXName = oPlotData18.sXAxisTitle
                sYName = oPlotData18.sYAxisTitle
                dXMaximum = oPlotData18.dMaxX
                dXMinimum = oPlotData18.dMinX
                dYMaximum = oPlotData18.dMaxY
                dYMinimum = oPlotData18.dMinY
                ReDim XData(oPlotData18.dXData.Length - 1)
                ReDim YData(oPlotData18.dYData.Length - 1)
                XData = oPlotData18.dXData
                YData = oPlotData18.dYData
                sTimeUn = oPlotData18.sTimeUnitsX
                sBaseXUn = oPlotData18.sBaseUnitsX
                sBaseYUn = oPlotData18.sBaseUnitsY
                SBaseYUnMKR = oPlotData18.sBaseUnitsYMkr
                bShowPts = oPlotData18.bShowPoints
                bShowLns = oPlotData18.bShowLines
            Case 19
                sTitle = oPlotData19.sTitle
                bHist = oPlotData19.bGraphTypeHistogram
                sXName = oPlotData19.sXAxisTitle
                sYName = oPlotData19.sYAxisTitle
                dXMaximum = oPlotData19.dMaxX
                dXMinimum = oPlotData19.dMinX
                dYMaximum = oPlotData19.dMaxY
                dYMinimum = oPlotData19.dMinY
                ReDim XData(oPlotData19.dXData.Length - 1)
                ReDim YData(oPlotData19.dYData.Length - 1)
                XData = oPlotData19.dXData
                YData = oPlotData19.dYData
                sTimeUn = oPlotData19.sTimeUnitsX
                sBaseXUn = oPlotData19.sBaseUnitsX
                sBaseYUn = oPlotData19.sBaseUnitsY
                SBaseYUnMKR = oPlotData19.sBaseUnitsYMkr
                bShowPts = oPlotData19.bShowPoints
                bShowLns = oPlotData19.bShowLines
            ' 20 is the highest number matched. Passing 0, 21 or a negative number leaves every
            ' output as the caller passed it, including XData and YData.
            Case 20
                sTitle = oPlotData20.sTitle
                bHist = oPlotData20.bGraphTypeHistogram
                sXName = oPlotData20.sXAxisTitle
                sYName = oPlotData20.sYAxisTitle
                dXMaximum = oPlotData20.dMaxX
                dXMinimum = oPlotData20.dMinX
                dYMaximum = oPlotData20.dMaxY
                dYMinimum = oPlotData20.dMinY
                ReDim XData(oPlotData20.dXData.Length - 1)
                ReDim YData(oPlotData20.dYData.Length - 1)
                XData = oPlotData20.dXData
                YData = oPlotData20.dYData
                sTimeUn = oPlotData20.sTimeUnitsX
                sBaseXUn = oPlotData20.sBaseUnitsX
                sBaseYUn = oPlotData20.sBaseUnitsY
                SBaseYUnMKR = oPlotData20.sBaseUnitsYMkr
                bShowPts = oPlotData20.bShowPoints
                bShowLns = oPlotData20.bShowLines
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the form's UI thread, since a Windows Forms timer ticks there, so both plot routines
    ''' can touch the chart directly. Each flag is cleared only after its plot call returns: if
    ''' plotting throws, the flag stays set and the same plot is retried on the next tick. When both
    ''' flags are set, the normal plot is drawn before the compare plot in the same tick.
    ''' </summary>
    Private Sub PlotTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlotTimer.Tick

        ' The two flags are tested independently, so either plot can run without the other. When
        ' neither flag is set, the tick does nothing beyond the two tests.
        If bPlotNew = True Then
            ' PlotReducedData takes no arguments, so everything it draws comes from the form's
            ' fields at the time of the tick.
            PlotReducedData()
            bPlotNew = False
        End If

        ' A pending compare plot is drawn even when no normal plot was requested in this tick.
        If bPlotNewCompare = True Then
            PlotReducedDataCompare()
            bPlotNewCompare = False
        End If

    End Sub

    ''' <summary>
    ''' These three delegate types take no arguments and return nothing. An instance can wrap any
    ''' parameterless Sub of this form, for example to pass it to Control.Invoke.
    ''' </summary>
    Private Delegate Sub dPlotData()
    Private Delegate Sub dPlotDataCW()
    Private Delegate Sub dUpdateModelData()

    ''' <summary>
    ''' Handlers of this public delegate type receive no sender and no event data.
    ''' </summary>
    Public Delegate Sub DataPlottedEventHandler()

    ''' <summary>
    ''' This only turns the polling timer on. Clicking again while it is enabled has no further
    ''' effect.
    ''' </summary>
    Private Sub CWAnalyzerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CWAnalyzerToolStripMenuItem.Click
        ' Enabling the timer starts the polling; plots flagged before this point are drawn on the
        ' first tick after it.
        PlotTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Applies the box's new check state to IMain.bIFSubSamplingEnabled. It creates or hides the CW
    ''' panel only when IMain.bShowCWControlPanelGUI is set.
    ''' </summary>
    Private Sub IfSubSampleBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles IfSubSampleBox.Click
        'Show CW Window for entering signal to modulate onto the CW trace

        If bScopeInitialized = False Then
            ' Returning here skips both the flag and the panel. After such a click, the box's
            ' check mark can differ from IMain.bIFSubSamplingEnabled.
            Exit Sub
        End If

        ' Checked already holds the new state when Click fires.
        If IfSubSampleBox.Checked = True Then
            ' Any earlier panel is disposed before a new one is created on each check while the
            ' GUI flag is set.
            If IMain.bShowCWControlPanelGUI = True Then
                ' The old panel is disposed before its reference is overwritten, so myCWControl
                ' always refers to the most recently created panel.
                If myCWControl IsNot Nothing Then myCWControl.Dispose()
                myCWControl = New CWControl
                ' Each check shows a brand-new instance rather than making a hidden one visible
                ' again.
                myCWControl.Show()
            End If
            ' Subsampling is enabled whether or not the panel is shown.
            IMain.bIFSubSamplingEnabled = True
        Else
            ' Unchecking only hides the panel and does not close it. The panel is only hidden when
            ' one exists and is currently visible.
            If IMain.bShowCWControlPanelGUI = True Then
                ' Unchecking never creates a panel. When myCWControl is Nothing, only the
                ' subsampling flag below changes.
                If myCWControl IsNot Nothing Then
                    If myCWControl.Visible = True Then
                        ' Hidden, not disposed. The instance stays in myCWControl until the next
                        ' check disposes it and replaces it.
                        myCWControl.Visible = False
                    End If
                End If
            End If
            ' Subsampling is disabled whether or not a panel was ever shown.
            IMain.bIFSubSamplingEnabled = False
        End If

    End Sub

    ''' <summary>
    ''' The three menu items select UnitsBox entries 0, 1 and 2 in menu order. Reordering UnitsBox's
    ''' items changes which entry each menu item picks.
    ''' </summary>
    Private Sub UsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsToolStripMenuItem.Click
        ' Setting SelectedIndex raises UnitsBox's SelectedIndexChanged only when the index
        ' actually changes, so choosing the unit already shown does nothing further.
        UnitsBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Same as the handler above, for index 1.
    ''' </summary>
    Private Sub MsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsToolStripMenuItem.Click
        UnitsBox.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Same again, for index 2, the last of the three indexes used here.
    ''' </summary>
    Private Sub SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SToolStripMenuItem.Click
        UnitsBox.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Empties all eight line series (ls1 to ls4, lsdt1, lsdt2, lsavg1 and lsavg2) inside a single
    ''' chart update.
    ''' </summary>
    Private Sub ClearLineSeries()

        ' Batches the resets below into one redraw. Every series reset added here must sit between
        ' BeginUpdate and EndUpdate.
        chart.BeginUpdate()

        'clear all data    
        Dim xDataArray() As Double

        ' A new Double array holds zeros, so this is a single point at (0, 0), passed as both X
        ' and Y.
        ReDim xDataArray(0)

        ' One array of length 1 serves as both X and Y for all eight series, so every SetValues
        ' call gets X and Y arrays of equal length.
        ls1.SetValues(xDataArray, xDataArray)
        ls2.SetValues(xDataArray, xDataArray)
        ls3.SetValues(xDataArray, xDataArray)
        ls4.SetValues(xDataArray, xDataArray)

        ' The lsdt and lsavg pairs are reset in the same two steps as ls1 to ls4.
        lsdt1.SetValues(xDataArray, xDataArray)
        lsdt2.SetValues(xDataArray, xDataArray)

        lsavg1.SetValues(xDataArray, xDataArray)
        lsavg2.SetValues(xDataArray, xDataArray)

        ' Clear runs after SetValues, so each series ends up empty rather than holding the single
        ' zero point.
        ls1.Clear()
        ls2.Clear()
        ls3.Clear()
        ls4.Clear()

        ' Clear is called on every series that received SetValues above.
        lsdt1.Clear()
        lsdt2.Clear()

        lsavg1.Clear()
        lsavg2.Clear()

        ' Ends the batch begun at the top so the chart redraws once, with all eight series empty.
        ' BeginUpdate and EndUpdate have to stay paired.
        chart.EndUpdate()

    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it runs only when attached to an event with AddHandler. The
    ''' same holds for the three handlers below.
    ''' </summary>
    Private Sub ShowToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowPoints()
    End Sub

    Private Sub HideToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HidePoints()
    End Sub

    ''' <summary>
    ''' Unlike LineBox_Click and PointBox_Click, these menu handlers neither check bFormInitialized
    ''' nor change IMain.iPointLineMode.
    ''' </summary>
    Private Sub ShowToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowLines()
    End Sub

    Private Sub HideToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HideLines()
    End Sub

    ''' <summary>
    ''' Keeps IMain.iPointLineMode in step with the two check boxes. From the values set here and in
    ''' PointBox_Click, 1 means points only, 2 means lines only and 3 means both.
    ''' </summary>
    Private Sub LineBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineBox.Click
        ' Clicks before the form is initialized change only the check mark; the chart and
        ' iPointLineMode are left alone.
        If bFormInitialized = False Then
            Exit Sub
        End If

        ' Checked already holds the new state when Click fires. Checking lines while points are
        ' off sets lines-only mode 2.
        If LineBox.Checked = True Then
            ' For example, checking LineBox while PointBox is checked gives 3. With PointBox
            ' unchecked, it gives 2.
            If PointBox.Checked = True Then
                IMain.iPointLineMode = 3
            Else
                IMain.iPointLineMode = 2
            End If
            ' The mode is stored before ShowLines runs.
            ShowLines()
        Else
            HideLines()
            ' Unchecking lines always sets 1, even when points are also off.
            IMain.iPointLineMode = 1
        End If
    End Sub

    ''' <summary>
    ''' Mirrors LineBox_Click with the roles of the two boxes swapped.
    ''' </summary>
    Private Sub PointBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointBox.Click
        ' Clicks before the form is initialized change only the check mark; the chart and
        ' iPointLineMode are left alone.
        If bFormInitialized = False Then
            Exit Sub
        End If

        ' Checked already holds the new state when Click fires. Checking points while lines are
        ' off sets points-only mode 1.
        If PointBox.Checked = True Then
            If LineBox.Checked = True Then
                ' For example, checking PointBox while LineBox is checked gives 3. With LineBox
                ' unchecked, it gives 1.
                IMain.iPointLineMode = 3
            Else
                IMain.iPointLineMode = 1
            End If
            ShowPoints()
        Else
            HidePoints()
            ' Unchecking points always sets 2, even when lines are off as well. The code here
            ' assigns only 1, 2 or 3, and none of them stands for both off.
            IMain.iPointLineMode = 2
        End If
    End Sub

    ''' <summary>
    ''' Calls TimeManSet with bRefreshDisplayScale raised, unless bHoldExecute is set.
    ''' </summary>
    Private Sub ManSetBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManSetBtn.Click

        ' While bHoldExecute is True the click is ignored entirely, so neither
        ' bRefreshDisplayScale nor the time window changes.
        If bHoldExecute = True Then
            Exit Sub
        End If

        ' The flag is raised before TimeManSet is called, never after it.
        bRefreshDisplayScale = True

        ' This handler does not clear bRefreshDisplayScale after TimeManSet returns.
        TimeManSet()

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ToolStripMenuItem2.Click
        ' Closes the other plot windows; this window is left open.
        CloseOpenPlotWindows()
    End Sub

    ''' <summary>
    ''' This runs on every click, so clicking inside the box to place the caret re-selects the
    ''' leading text instead. Text of 10 characters or fewer is selected in full.
    ''' </summary>
    Private Sub TimeWindVal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeWindVal.Click
        ' Selects the first 10 characters so that typing replaces the current value; text longer
        ' than 10 characters is only partly selected.
        TimeWindVal.Select(0, 10)
    End Sub

End Class

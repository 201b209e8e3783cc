Imports C = System.Drawing.Color
Imports CF = System.Drawing.ContentAlignment
Imports TA = System.Drawing.Text.TextRenderingHint
Imports D2 = System.Drawing.Drawing2D
Imports System.Drawing.Drawing2D.SmoothingMode
Imports System.Drawing.Drawing2D.DashCap
Imports System.Drawing.Text
Imports Arction.LightningChartUltimate
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats
Imports System.Math
Imports Agilent.AgilentInfiniiumOScope

Partial Public Class ORA
    Inherits Form

    ''' <summary>
    ''' This turns per-division scale control on; the Disable item clears the same flag.
    ''' </summary>
    Private Sub EnableToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnableToolStripMenuItem.Click
        ' Only the flag changes here, and this handler redraws nothing, so the new setting takes
        ' effect wherever bPerDivisionControl is next read. Clicking Enable again leaves the flag
        ' True rather than toggling it.
        bPerDivisionControl = True

    End Sub

    ''' <summary>
    ''' Disable always writes False and never toggles, so repeated clicks change nothing further.
    ''' Whichever of Enable or Disable was clicked last decides the flag.
    ''' </summary>
    Private Sub DisableToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DisableToolStripMenuItem.Click
        bPerDivisionControl = False
    End Sub

    ''' <summary>
    ''' Builds a new comparison chart for the slot chosen by oPlotCurrentCompare and fills it from
    ''' GetPlotDataValuesCompare. Each Y axis is sized from its own data, and the chart then takes
    ''' the place of any chart already held in the matching oPlot1C to oPlot20C field. Any exception
    ''' is caught below and shown in StatusDisplay instead of reaching the caller.
    ''' </summary>
    Public Sub PlotReducedDataCompare()
        ' If an exception reaches the Catch, the clearing of myoPlotC after the Select is skipped.
        ' That field then still refers to the partly built chart until the next call replaces it
        ' at the top.
        Try
            ' Each call builds a fresh chart rather than reusing the one already in the target
            ' slot.
            myoPlotC = New ComparePlot
            ' LPlotCreate runs before any property below is assigned, so each title, range, flag
            ' and data assignment lands on a chart that has already been through it.
            myoPlotC.LPlotCreate()
            Dim sTitle As String = ""
            Dim iPlotNumber As Integer

            Dim CenterFrequency As Double
            Dim SweepTime As Double
            Dim StartFrequency As Double
            Dim StopFrequency As Double
            Dim SunitsX As String = ""
            Dim SunitsY1 As String = ""
            Dim SunitsY2 As String = ""
            Dim SunitsY3 As String = ""

            ' Each array is declared with upper bound 0, so it starts as one element holding 0.
            ' The min and max calls below always have one value to read, even if nothing replaces
            ' the array.
            Dim yDataArray1(0) As Double
            Dim xDataArray1(0) As Double
            Dim yDataArray2(0) As Double
            Dim xDataArray2(0) As Double
            Dim yDataArray3(0) As Double
            Dim xDataArray3(0) As Double

            Dim sAddendum1 As String = ""
            Dim sAddendum2 As String = ""
            Dim sAddendum3 As String = ""
            Dim sAddendum4 As String = ""
            Dim sAddendum5 As String = ""
            Dim sAddendum6 As String = ""
            Dim sAddendum7 As String = ""
            Dim sAddendum8 As String = ""
            Dim bActive1 As Boolean
            Dim bActive2 As Boolean
            Dim bActive3 As Boolean


            Dim bGraphHistogram1 As Boolean
            Dim bGraphHistogram2 As Boolean
            Dim bGraphHistogram3 As Boolean
            ' Of these limits only SmaxX and SminX go onto the chart. They sit at the positions of
            ' the callee's dXMaximum and dXMinimum, so they receive the slot's dMaxX and dMinX.
            Dim SmaxY1 As Double
            Dim SminY1 As Double
            Dim SmaxX As Double
            Dim SminX As Double
            Dim SmaxY2 As Double
            Dim SminY2 As Double
            Dim SmaxY3 As Double
            Dim SminY3 As Double
            Dim bPoints As Boolean
            Dim bLines As Boolean

            ' These two presets only matter when iPlotNumber is outside 1 to 20. In that case the
            ' callee assigns nothing, and the chart gets ShowLines and HidePoints. For slots 1 to
            ' 20, both are overwritten with the slot's bShowPoints and bShowLines.
            bPoints = False
            bLines = True
            ' Stored slots are numbered one below oPlotCurrentCompare. For example,
            ' oPlotCurrentCompare 5 gives iPlotNumber 4, which reads oPlotDataC4 and later
            ' replaces oPlot4C. oPlotCurrentCompare 1 gives 0, which matches no slot in the callee
            ' or in the Select below.
            iPlotNumber = oPlotCurrentCompare - 1
            ' Arguments bind by position, so each local takes the callee output at the same place
            ' in its parameter list. iPlotNumber is passed ByRef but comes back unchanged, so the
            ' Select below uses the same number that chose the data.
            Call GetPlotDataValuesCompare(iPlotNumber, sTitle, bActive1, bActive2, bActive3, bGraphHistogram1, bGraphHistogram2, bGraphHistogram3, SunitsX, SunitsY1, SunitsY2, SunitsY3, SmaxX, SminX, SmaxY1, SminY1, SmaxY2, SminY2, SmaxY3, SminY3, CenterFrequency, StartFrequency, StopFrequency, SweepTime, xDataArray1, yDataArray1, xDataArray2, yDataArray2, xDataArray3, yDataArray3, sAddendum1, sAddendum2, sAddendum3, sAddendum4, sAddendum5, sAddendum6, sAddendum7, sAddendum8, bPoints, bLines)

            ' The active flags only go onto the chart. All three data arrays and their scales are
            ' still assigned below, whatever these flags say.
            myoPlotC.bActive1 = bActive1
            myoPlotC.bActive2 = bActive2
            myoPlotC.bActive3 = bActive3

            myoPlotC.XAxisTitle = SunitsX
            myoPlotC.Title = sTitle

            ' Each trace gets its own histogram flag, taken in order from the slot's
            ' bGraphTypeHistogram, bGraphTypeHistogram2 and bGraphTypeHistogram3.
            myoPlotC.GraphTypeHistogram1 = bGraphHistogram1
            myoPlotC.GraphTypeHistogram2 = bGraphHistogram2
            myoPlotC.GraphTypeHistogram3 = bGraphHistogram3

            ' Each Y axis takes the matching slot title, from sYAxisTitle, sYAxisTitle2 and
            ' sYAxisTitle3 in turn.
            myoPlotC.YAxisTitle1 = SunitsY1
            myoPlotC.YAxisTitle2 = SunitsY2
            myoPlotC.YAxisTitle3 = SunitsY3

            ' Only the X range comes from the retrieved limits. Each Y range is taken from its own
            ' data extremes. For example, y values -3, 2 and 7 give MinYScale -3 and MaxYScale 7.
            myoPlotC.MaxXScale = SmaxX
            ' All three traces share this one X scale. Trace 2 or trace 3 data outside the slot's
            ' dMinX to dMaxX span therefore lies outside the X range set here.
            myoPlotC.MinXScale = SminX


            ' The trace 2 and trace 3 scales are computed even when bActive2 or bActive3 is False,
            ' from whatever arrays the slot holds. A slot with a single stored y value of 4 gives
            ' MaxYScale 4 and MinYScale 4, a range of zero height.
            myoPlotC.MaxYScale1 = StatsFunctions.MaxValue(yDataArray1)
            myoPlotC.MinYScale1 = StatsFunctions.MinValue(yDataArray1)
            myoPlotC.MaxYScale2 = StatsFunctions.MaxValue(yDataArray2)
            myoPlotC.MinYScale2 = StatsFunctions.MinValue(yDataArray2)
            myoPlotC.MaxYScale3 = StatsFunctions.MaxValue(yDataArray3)
            myoPlotC.MinYScale3 = StatsFunctions.MinValue(yDataArray3)

            ' The chart receives the same arrays the scales above were computed from, so each Y
            ' range matches the data it is given.
            myoPlotC.YData1 = yDataArray1
            myoPlotC.XData1 = xDataArray1
            myoPlotC.YData2 = yDataArray2
            myoPlotC.XData2 = xDataArray2
            myoPlotC.YData3 = yDataArray3
            myoPlotC.XData3 = xDataArray3

            ' The addendum numbers do not match the series order. Addendum 3, 4 and 5 are the Y1,
            ' Y2 and Y3 base units, and 6, 7 and 8 are the matching marker units.
            myoPlotC.sTimeUnitsX = sAddendum1

            myoPlotC.sBaseUnitsX = sAddendum2
            myoPlotC.sBaseUnitsY1 = sAddendum3
            myoPlotC.sBaseUnitsYMkr1 = sAddendum6
            myoPlotC.sBaseUnitsY2 = sAddendum4
            myoPlotC.sBaseUnitsYMkr2 = sAddendum7
            myoPlotC.sBaseUnitsY3 = sAddendum5
            myoPlotC.sBaseUnitsYMkr3 = sAddendum8

            ' Both branches call a method, so the new chart always gets an explicit line state.
            If bLines = True Then
                ' A slot with both bShowLines and bShowPoints False leads this branch and the one
                ' below to call HideLines and HidePoints, so neither lines nor points are
                ' requested.
                myoPlotC.ShowLines()
            Else : myoPlotC.HideLines()
            End If

            ' Both branches call a method, so the new chart always gets an explicit point state.
            If bPoints = True Then
                myoPlotC.ShowPoints()
            Else : myoPlotC.HidePoints()
            End If
            ' The graph is updated with the series and settings above first. Auto-scale then runs
            ' on that loaded data.
            myoPlotC.UpdatePlotGraph()
            myoPlotC.RunAutoScalePlot()

            ' There is no Case Else. For iPlotNumber 0, a negative number or anything above 20,
            ' the chart has been built and updated but is neither shown nor stored in a slot
            ' field. The clearing after the Select then drops the only reference kept here.
            Select Case iPlotNumber
                Case 1
                    ' The chart already in this slot is disposed before its reference is
                    ' replaced. Every Case below follows the same dispose, replace, show and
                    ' bring-to-front steps for its own slot.
                    If Not oPlot1C Is Nothing Then
                        ' myoPlotC was created at the top of this call, so the chart disposed here
                        ' is always an older one and never the one about to take its place.
                        oPlot1C.Dispose()
                        oPlot1C = Nothing
                    End If
                    ' The slot field becomes the reference that keeps this chart reachable once
                    ' myoPlotC is cleared.
                    oPlot1C = myoPlotC
                    ' Show comes first because a hidden control cannot take focus. Select and
                    ' Focus then make the chart the active one, and BringToFront puts it at the
                    ' top of the z-order.
                    oPlot1C.Show()
                    oPlot1C.Select()
                    oPlot1C.Focus()
                    oPlot1C.BringToFront()
                ' Slot 2 is reached when oPlotCurrentCompare is 3, and its chart goes to oPlot2C
                ' through the same steps as slot 1.
                Case 2
                    If Not oPlot2C Is Nothing Then
                        oPlot2C.Dispose()
                        oPlot2C = Nothing
                    End If
                    oPlot2C = myoPlotC
                    oPlot2C.Show()
                    oPlot2C.Select()
                    oPlot2C.Focus()
                    oPlot2C.BringToFront()
                Case 3
                    If Not oPlot3C Is Nothing Then
                        oPlot3C.Dispose()
                        oPlot3C = Nothing
                    End If
                    oPlot3C = myoPlotC
                    oPlot3C.Show()
                    oPlot3C.Select()
                    oPlot3C.Focus()
                    oPlot3C.BringToFront()
                Case 4
                    If Not oPlot4C Is Nothing Then
                        oPlot4C.Dispose()
                        oPlot4C = Nothing
                    End If
                    oPlot4C = myoPlotC
                    oPlot4C.Show()
                    oPlot4C.Select()
                    oPlot4C.Focus()
                    oPlot4C.BringToFront()
                Case 5
                    If Not oPlot5C Is Nothing Then
                        oPlot5C.Dispose()
                        oPlot5C = Nothing
                    End If
                    oPlot5C = myoPlotC
                    oPlot5C.Show()
                    oPlot5C.Select()
                    oPlot5C.Focus()
                    oPlot5C.BringToFront()
                Case 6
                    If Not oPlot6C Is Nothing Then
                        oPlot6C.Dispose()
                        oPlot6C = Nothing
                    End If
                    oPlot6C = myoPlotC
                    oPlot6C.Show()
                    oPlot6C.Select()
                    oPlot6C.Focus()
                    oPlot6C.BringToFront()
                Case 7
                    If Not oPlot7C Is Nothing Then
                        oPlot7C.Dispose()
                        oPlot7C = Nothing
                    End If
                    oPlot7C = myoPlotC
                    oPlot7C.Show()
                    oPlot7C.Select()
                    oPlot7C.Focus()
                    oPlot7C.BringToFront()
                Case 8
                    If Not oPlot8C Is Nothing Then
                        oPlot8C.Dispose()
                        oPlot8C = Nothing
                    End If
                    oPlot8C = myoPlotC
                    oPlot8C.Show()
                    oPlot8C.Select()
                    oPlot8C.Focus()
                    oPlot8C.BringToFront()
                Case 9
                    If Not oPlot9C Is Nothing Then
                        oPlot9C.Dispose()
                        oPlot9C = Nothing
                    End If
                    oPlot9C = myoPlotC
                    oPlot9C.Show()
                    oPlot9C.Select()
                    oPlot9C.Focus()
                    oPlot9C.BringToFront()
                ' Slot 10 takes its data from oPlotDataC10, read by the call above with the same
                ' iPlotNumber. The data slot and the display slot therefore always agree.
                Case 10
                    If Not oPlot10C Is Nothing Then
                        oPlot10C.Dispose()
                        oPlot10C = Nothing
                    End If
                    oPlot10C = myoPlotC
                    oPlot10C.Show()
                    oPlot10C.Select()
                    oPlot10C.Focus()
                    oPlot10C.BringToFront()
                Case 11
                    If Not oPlot11C Is Nothing Then
                        oPlot11C.Dispose()
                        oPlot11C = Nothing
                    End If
                    oPlot11C = myoPlotC
                    oPlot11C.Show()
                    oPlot11C.Select()
                    oPlot11C.Focus()
                    oPlot11C.BringToFront()
                Case 12
                    If Not oPlot12C Is Nothing Then
                        oPlot12C.Dispose()
                        oPlot12C = Nothing
                    End If
                    oPlot12C = myoPlotC
                    oPlot12C.Show()
                    oPlot12C.Select()
                    oPlot12C.Focus()
                    oPlot12C.BringToFront()
                Case 13
                    If Not oPlot13C Is Nothing Then
                        oPlot13C.Dispose()
                        oPlot13C = Nothing
                    End If
                    oPlot13C = myoPlotC
                    oPlot13C.Show()
                    oPlot13C.Select()
                    oPlot13C.Focus()
                    oPlot13C.BringToFront()
                Case 14
                    If Not oPlot14C Is Nothing Then
                        oPlot14C.Dispose()
                        oPlot14C = Nothing
                    End If
                    oPlot14C = myoPlotC
                    oPlot14C.Show()
                    oPlot14C.Select()
                    oPlot14C.Focus()
                    oPlot14C.BringToFront()
                Case 15
                    If Not oPlot15C Is Nothing Then
                        oPlot15C.Dispose()
                        oPlot15C = Nothing
                    End If
                    oPlot15C = myoPlotC
                    oPlot15C.Show()
                    oPlot15C.Select()
                    oPlot15C.Focus()
                    oPlot15C.BringToFront()
                Case 16
                    If Not oPlot16C Is Nothing Then
                        oPlot16C.Dispose()
                        oPlot16C = Nothing
                    End If
                    oPlot16C = myoPlotC
                    oPlot16C.Show()
                    oPlot16C.Select()
                    oPlot16C.Focus()
                    oPlot16C.BringToFront()
                Case 17
                    If Not oPlot17C Is Nothing Then
                        oPlot17C.Dispose()
                        oPlot17C = Nothing
                    End If
                    oPlot17C = myoPlotC
                    oPlot17C.Show()
                    oPlot17C.Select()
                    oPlot17C.Focus()
                    oPlot17C.BringToFront()
                Case 18
                    If Not oPlot18C Is Nothing Then
                        oPlot18C.Dispose()
                        oPlot18C = Nothing
                    End If
                    oPlot18C = myoPlotC
                    oPlot18C.Show()
                    oPlot18C.Select()
                    oPlot18C.Focus()
                    oPlot18C.BringToFront()
                Case 19
                    If Not oPlot19C Is Nothing Then
                        oPlot19C.Dispose()
                        oPlot19C = Nothing
                    End If
                    oPlot19C = myoPlotC
                    oPlot19C.Show()
                    oPlot19C.Select()
                    oPlot19C.Focus()
                    oPlot19C.BringToFront()
                ' Slot 20 is reached with oPlotCurrentCompare 21 and is the highest slot handled
                ' here. GetPlotDataValuesCompare also stops at 20, so both methods cover the same
                ' range of numbers.
                Case 20
                    If Not oPlot20C Is Nothing Then
                        oPlot20C.Dispose()
                        oPlot20C = Nothing
                    End If
                    oPlot20C = myoPlotC
                    oPlot20C.Show()
                    oPlot20C.Select()
                    oPlot20C.Focus()
                    oPlot20C.BringToFront()
            End Select

            ' Clearing the shared field leaves the slot field as the only holder kept here. The
            ' next call starts from a new chart.
            myoPlotC = Nothing

        Catch ex As Exception

            ' Any failure lands here, including one from the data retrieval, the min and max
            ' calls, or the display steps. The slot may be left with the old chart disposed or the
            ' new one partly shown.
            StatusDisplay.Text = "Data Plot Error: " & ex.Message

        End Try



    End Sub


End Class

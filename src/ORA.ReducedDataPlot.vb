' Builds a new PostProcessPlot window for the reduced data at the current plot index and stores it
' in one of twenty numbered oPlot fields. PlotReducedData gets the titles, axis text, unit
' strings, data arrays and display flags through GetPlotDataValues and copies them onto the
' window. It takes the axis limits from the data using NMath's StatsFunctions, then redraws and
' autoscales. The window is built in the shared myoPlot field and then moved to the oPlot slot
' picked by oPlotCurrent minus one, replacing any window already there. Failures are caught and
' shown as text in StatusDisplay instead of being raised.
Imports CenterSpace.NMath.Stats

Partial Public Class ORA
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Takes no arguments and reads oPlotCurrent, so the caller must set oPlotCurrent to the wanted
    ''' plot before calling.
    ''' </summary>
    Public Sub PlotReducedData()

        Try

            ' A fresh window is made on every call, so settings from an earlier plot never carry
            ' over into this one.
            myoPlot = New PostProcessPlot

            'Create plot
            myoPlot.LPlotCreate()

            'Initialize local plot variables (used to avoid modifying global defaults)
            Dim sPlotTitle As String = ""                                   'FROM MEASUREMENT
            Dim sXAxisTitle As String = ""
            Dim sYAxisTitle As String = ""
            Dim dDefMinYScale As Double                                     'REDEFINED-TO SCALE
            Dim dDefMaxXScale As Double                                     'REDEFINED-TO SCALE
            Dim dDefMinXScale As Double
            Dim dDefMaxYScale As Double
            Dim bGraphTypeHist As Boolean                                   'graph type design
            Dim PlotIndexNumber As Integer

            ' Both arrays start with one element holding zero. Every step below uses whatever x
            ' and y hold once GetPlotDataValues returns.
            Dim x(0) As Double ' redefine as 1 Dim
            Dim y(0) As Double

            ' Slot numbers run one below oPlotCurrent. For example, oPlotCurrent = 4 gives
            ' PlotIndexNumber = 3, which is also the index passed to GetPlotDataValues and the
            ' case that stores the window in oPlot3.
            PlotIndexNumber = oPlotCurrent - 1

            Dim sTimeUnitsX As String = ""
            Dim sBaseUnitsX As String = ""
            Dim sBaseUnitsY As String = ""
            Dim sBaseUnitsYMkr As String = ""
            ' Without changes from the call below, these defaults draw lines and no point markers.
            Dim bShowPoints As Boolean = False
            Dim bShowLines As Boolean = True

            ' This single call fills every local declared above. The arguments are positional, so
            ' reordering them would send values into the wrong locals.
            Call GetPlotDataValues(PlotIndexNumber, sPlotTitle, bGraphTypeHist, sXAxisTitle, sYAxisTitle, dDefMinYScale, dDefMaxXScale, dDefMinXScale, dDefMaxYScale, x, y, sTimeUnitsX, sBaseUnitsX, sBaseUnitsY, sBaseUnitsYMkr, bShowPoints, bShowLines)

            myoPlot.Title = sPlotTitle
            myoPlot.GraphTypeHistogram = bGraphTypeHist
            myoPlot.XAxisTitle = sXAxisTitle
            myoPlot.YAxisTitle = sYAxisTitle
            ' The axis limits come from the data extremes rather than from any preset scale. For
            ' example, x = {0, 2.5, 10} gives MinXScale 0 and MaxXScale 10, and y = {-1, 3} gives
            ' MinYScale -1 and MaxYScale 3.
            myoPlot.MaxXScale = StatsFunctions.MaxValue(x)
            myoPlot.MinXScale = StatsFunctions.MinValue(x)
            myoPlot.MaxYScale = StatsFunctions.MaxValue(y)
            myoPlot.MinYScale = StatsFunctions.MinValue(y)

            ' The window gets the same arrays that the limits above were computed from, so the
            ' limits and the plotted points agree.
            myoPlot.YData = y
            myoPlot.XData = x

            ' The unit strings are copied straight onto the window's public fields and are not
            ' changed here.
            myoPlot.sTimeUnitsX = sTimeUnitsX
            myoPlot.sBaseUnitsX = sBaseUnitsX
            myoPlot.sBaseUnitsY = sBaseUnitsY
            myoPlot.sBaseUnitsYMkr = sBaseUnitsYMkr

            ' Each flag calls either the show or the hide method, so the lines and points state is
            ' always set explicitly, whatever the window's own default is.
            If bShowLines Then
                myoPlot.ShowLines()
            Else
                myoPlot.HideLines()
            End If
            If bShowPoints Then
                myoPlot.ShowPoints()
            Else
                myoPlot.HidePoints()
            End If
            ' The graph is updated only after the data, scales, units and visibility are all set,
            ' and autoscaling runs last on that finished state.
            myoPlot.UpdatePlotGraph()
            myoPlot.RunAutoScalePlot()


            ' Each case follows the same steps for its own slot. Any window already in the slot is
            ' hidden, disposed and its reference dropped before the new window takes it, so a slot holds at
            ' most one plot from here.
            Select Case PlotIndexNumber
                ' Only the values 1 through 20 match a case. Any other index, for example 0 when
                ' oPlotCurrent is 1, stores nothing and shows nothing.
                Case 1
                    If oPlot1 IsNot Nothing Then
                        oPlot1.Hide()
                        ' Dispose releases the old window's resources. Clearing the field after it
                        ' means nothing keeps using the disposed form.
                        oPlot1.Dispose()
                        oPlot1 = Nothing
                    End If
                    ' The slot and myoPlot now refer to the same window until myoPlot is cleared
                    ' below.
                    oPlot1 = myoPlot
                    ' Show opens the window without blocking, so this method returns while the
                    ' plot stays open.
                    oPlot1.Show()
                    oPlot1.Select()
                    oPlot1.Focus()
                    ' Select, Focus and BringToFront move the new plot in front of the other
                    ' windows with keyboard focus, so it is not hidden behind earlier plots.
                    oPlot1.BringToFront()
                Case 2
                    If oPlot2 IsNot Nothing Then
                        oPlot2.Hide()
                        oPlot2.Dispose()
                        oPlot2 = Nothing
                    End If
                    oPlot2 = myoPlot
                    oPlot2.Show()
                    oPlot2.Select()
                    oPlot2.Focus()
                    oPlot2.BringToFront()
                Case 3
                    If oPlot3 IsNot Nothing Then
                        oPlot3.Hide()
                        oPlot3.Dispose()
                        oPlot3 = Nothing
                    End If
                    oPlot3 = myoPlot
                    oPlot3.Show()
                    oPlot3.Select()
                    oPlot3.Focus()
                    oPlot3.BringToFront()
                Case 4
                    If oPlot4 IsNot Nothing Then
                        oPlot4.Hide()
                        oPlot4.Dispose()
                        oPlot4 = Nothing
                    End If
                    oPlot4 = myoPlot
                    oPlot4.Show()
                    oPlot4.Select()
                    oPlot4.Focus()
                    oPlot4.BringToFront()
                Case 5
                    If oPlot5 IsNot Nothing Then
                        oPlot5.Hide()
                        oPlot5.Dispose()
                        oPlot5 = Nothing
                    End If
                    oPlot5 = myoPlot
                    oPlot5.Show()
                    oPlot5.Select()
                    oPlot5.Focus()
                    oPlot5.BringToFront()
                Case 6
                    If oPlot6 IsNot Nothing Then
                        oPlot6.Hide()
                        oPlot6.Dispose()
                        oPlot6 = Nothing
                    End If
                    oPlot6 = myoPlot
                    oPlot6.Show()
                    oPlot6.Select()
                    oPlot6.Focus()
                    oPlot6.BringToFront()
                Case 7
                    If oPlot7 IsNot Nothing Then
                        oPlot7.Hide()
                        oPlot7.Dispose()
                        oPlot7 = Nothing
                    End If
                    oPlot7 = myoPlot
                    oPlot7.Show()
                    oPlot7.Select()
                    oPlot7.Focus()
                    oPlot7.BringToFront()
                Case 8
                    If oPlot8 IsNot Nothing Then
                        oPlot8.Hide()
                        oPlot8.Dispose()
                        oPlot8 = Nothing
                    End If
                    oPlot8 = myoPlot
                    oPlot8.Show()
                    oPlot8.Select()
                    oPlot8.Focus()
                    oPlot8.BringToFront()
                Case 9
                    If oPlot9 IsNot Nothing Then
                        oPlot9.Hide()
                        oPlot9.Dispose()
                        oPlot9 = Nothing
                    End If
                    oPlot9 = myoPlot
                    oPlot9.Show()
                    oPlot9.Select()
                    oPlot9.Focus()
                    oPlot9.BringToFront()
                Case 10
                    If oPlot10 IsNot Nothing Then
                        oPlot10.Hide()
                        oPlot10.Dispose()
                        oPlot10 = Nothing
                    End If
                    oPlot10 = myoPlot
                    oPlot10.Show()
                    oPlot10.Select()
                    oPlot10.Focus()
                    oPlot10.BringToFront()
                Case 11
                    If oPlot11 IsNot Nothing Then
                        oPlot11.Hide()
                        oPlot11.Dispose()
                        oPlot11 = Nothing
                    End If
                    oPlot11 = myoPlot
                    oPlot11.Show()
                    oPlot11.Select()
                    oPlot11.Focus()
                    oPlot11.BringToFront()
                Case 12
                    If oPlot12 IsNot Nothing Then
                        oPlot12.Hide()
                        oPlot12.Dispose()
                        oPlot12 = Nothing
                    End If
                    oPlot12 = myoPlot
                    oPlot12.Show()
                    oPlot12.Select()
                    oPlot12.Focus()
                    oPlot12.BringToFront()
                Case 13
                    If oPlot13 IsNot Nothing Then
                        oPlot13.Hide()
                        oPlot13.Dispose()
                        oPlot13 = Nothing
                    End If
                    oPlot13 = myoPlot
                    oPlot13.Show()
                    oPlot13.Select()
                    oPlot13.Focus()
                    oPlot13.BringToFront()
                Case 14
                    If oPlot14 IsNot Nothing Then
                        oPlot14.Hide()
                        oPlot14.Dispose()
                        oPlot14 = Nothing
                    End If
                    oPlot14 = myoPlot
                    oPlot14.Show()
                    oPlot14.Select()
                    oPlot14.Focus()
                    oPlot14.BringToFront()
                Case 15
                    If oPlot15 IsNot Nothing Then
                        oPlot15.Hide()
                        oPlot15.Dispose()
                        oPlot15 = Nothing
                    End If
                    oPlot15 = myoPlot
                    oPlot15.Show()
                    oPlot15.Select()
                    oPlot15.Focus()
                    oPlot15.BringToFront()
                Case 16
                    If oPlot16 IsNot Nothing Then
                        oPlot16.Hide()
                        oPlot16.Dispose()
                        oPlot16 = Nothing
                    End If
                    oPlot16 = myoPlot
                    oPlot16.Show()
                    oPlot16.Select()
                    oPlot16.Focus()
                    oPlot16.BringToFront()
                Case 17
                    If oPlot17 IsNot Nothing Then
                        oPlot17.Hide()
                        oPlot17.Dispose()
                        oPlot17 = Nothing
                    End If
                    oPlot17 = myoPlot
                    oPlot17.Show()
                    oPlot17.Select()
                    oPlot17.Focus()
                    oPlot17.BringToFront()
                Case 18
                    If oPlot18 IsNot Nothing Then
                        oPlot18.Hide()
                        oPlot18.Dispose()
                        oPlot18 = Nothing
                    End If
                    oPlot18 = myoPlot
                    oPlot18.Show()
                    oPlot18.Select()
                    oPlot18.Focus()
                    oPlot18.BringToFront()
                Case 19
                    If oPlot19 IsNot Nothing Then
                        oPlot19.Hide()
                        oPlot19.Dispose()
                        oPlot19 = Nothing
                    End If
                    oPlot19 = myoPlot
                    oPlot19.Show()
                    oPlot19.Select()
                    oPlot19.Focus()
                    oPlot19.BringToFront()

                ' The last slot follows the same pattern, so supporting more plots would need
                ' another field and another case written the same way.
                Case 20
                    If oPlot20 IsNot Nothing Then
                        oPlot20.Hide()
                        oPlot20.Dispose()
                        oPlot20 = Nothing
                    End If
                    oPlot20 = myoPlot
                    oPlot20.Show()
                    oPlot20.Select()
                    oPlot20.Focus()
                    oPlot20.BringToFront()

            End Select
            ' Clearing the working reference leaves the slot field as the only reference here to
            ' the displayed window. This line is skipped when an exception occurs, so myoPlot
            ' keeps its window in that case.
            myoPlot = Nothing

        Catch ex As Exception
            ' Any exception, from creating the window through showing it, ends up here. Only its
            ' message is shown, prefixed for the status bar, and nothing is rethrown, so the
            ' caller carries on normally.
            StatusDisplay.Text = "Data Plot Error: " & ex.Message
        End Try
    End Sub

End Class

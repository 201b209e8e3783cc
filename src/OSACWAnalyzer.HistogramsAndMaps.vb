' Turns the form's list of continuous-wave segments into plot series and histograms, keeps the
' analysis controls in step with the shared Globals settings, closes plot windows, and saves and
' restores the user's five measurement selections. RetrievePlotData picks one measurement per
' segment, and CalculatePlotHistogram bins such a series through MakeHistogramDataNMath.
' Timer1_Tick copies Globals into the controls on every tick, and each control's ValueChanged
' handler writes its value back to Globals, so the two stay equal. AssignUserSettings and
' UserSelectBtn_CheckedChanged pass the selections through a small comma-separated file, using
' WriteCSVMapData and ReadCSVMapData.
Imports System.Threading
Imports System.IO
Imports CenterSpace.NMath.Core
Imports CenterSpace.NMath.Stats

Partial Public Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a series with one point per segment, taken from CWSubList when bUseSubCWList is set
    ''' and from CWList otherwise. The X value is always the segment's start time, and DataSource (1
    ''' to 13) chooses the Y field and its axis title. For example, 3 plots each segment's duration
    ''' against its start time. An empty list gives zero-length arrays and leaves YAxisTitleName
    ''' unchanged. A DataSource outside 1 to 13 leaves every Y value at 0 and the title unchanged.
    ''' </summary>
    Public Sub RetrievePlotData(ByVal DataSource As Integer, ByRef CWDataSet() As Double, ByRef XAxisTimeData() As Double, ByRef YAxisTitleName As String)
        Dim lLoop As Integer
        Dim CWSample As New CW
        Dim lMaxLoop As Integer
        lLoop = 0
        ''continuous wave event data
        If bUseSubCWList = False Then
            ReDim CWDataSet(CWList.Count - 1)
            ReDim XAxisTimeData(CWList.Count - 1)
            lMaxLoop = CWList.Count
        Else
            ReDim CWDataSet(CWSubList.Count - 1)
            ReDim XAxisTimeData(CWSubList.Count - 1)
            lMaxLoop = CWSubList.Count
        End If
        For lLoop = 0 To lMaxLoop - 1
            ' The list flag is read again for every item, so the sizes above and the items read
            ' here come from the same list only while bUseSubCWList keeps its value during the
            ' loop.
            If bUseSubCWList = False Then
                CWSample = CWList.Item(lLoop)
            Else
                CWSample = CWSubList.Item(lLoop)
            End If
            XAxisTimeData(lLoop) = CWSample.dStartTime
            Select Case DataSource
                Case 1
                    CWDataSet(lLoop) = CWSample.dStartTime
                    YAxisTitleName = "Start Time"
                Case 2
                    CWDataSet(lLoop) = CWSample.dEndTime
                    YAxisTitleName = "Stop Time"
                Case 3
                    CWDataSet(lLoop) = CWSample.dDurationCW
                    YAxisTitleName = "CW Segment Duration"
                Case 4
                    CWDataSet(lLoop) = CWSample.dFreqStart
                    YAxisTitleName = "Start Frequency"
                Case 5
                    CWDataSet(lLoop) = CWSample.dFreqStartMargin
                    YAxisTitleName = "Start Frequency Margin"
                Case 6
                    CWDataSet(lLoop) = CWSample.dFreqEnd
                    YAxisTitleName = "Stop Frequency"
                Case 7
                    CWDataSet(lLoop) = CWSample.dFreqEndMargin
                    YAxisTitleName = "Stop Frequency Margin"
                Case 8
                    CWDataSet(lLoop) = CWSample.dFreqCenter
                    YAxisTitleName = "Center Frequency"
                Case 9
                    CWDataSet(lLoop) = CWSample.dFreqMean
                    YAxisTitleName = "Mean Frequency"
                Case 10
                    CWDataSet(lLoop) = CWSample.dFreqMin
                    YAxisTitleName = "Min Frequency"
                Case 11
                    CWDataSet(lLoop) = CWSample.dFreqMax
                    YAxisTitleName = "Max Frequency"
                Case 12
                    CWDataSet(lLoop) = CWSample.dFreqDeviation
                    YAxisTitleName = "Frequency Deviation"
                Case 13
                    CWDataSet(lLoop) = CWSample.dFreqDeviationMargin
                    YAxisTitleName = "Frequency Deviation Margin"
            End Select
        Next lLoop
    End Sub

    ''' <summary>
    ''' Chooses a bin count from the data range and BinResolution, clamps it, and returns the bin
    ''' centres as X and the bin counts as Y. For example, values from 10 to 20 at resolution 0.5
    ''' give (20 - 10) / 0.5 = 20 bins.
    ''' </summary>
    Private Sub CalculatePlotHistogram(ByVal hits() As Double, ByVal BinResolution As Double, ByRef NewYData() As Double, ByRef NewXData() As Double)
        Dim maxVal As Double
        Dim minVal As Double
        Dim xVals() As Double
        Dim yVals() As Double
        Dim bUserDefinedValue As Boolean
        Dim Spacing As Double
        Dim iNumBins As Integer
        Dim UpperThreshold As Integer = 100000

        maxVal = StatsFunctions.MaxValue(hits)
        minVal = StatsFunctions.MinValue(hits)

        iNumBins = 0
        Try
            'Added error trap for max hits below
            iNumBins = (maxVal - minVal) / BinResolution
        Catch ex As Exception
            iNumBins = UpperThreshold
            StatusDisplay.Text = "Histogram bins limited to: " & UpperThreshold
        End Try

        If iNumBins > UpperThreshold Then
            iNumBins = UpperThreshold
            StatusDisplay.Text = "Histogram bins limited to: " & UpperThreshold
        End If
        ' Too few bins, such as a zero range where max equals min, are raised to iMinBins. This
        ' check runs after the upper clamp, so iMinBins has the final say.
        If iNumBins < iMinBins Then
            iNumBins = iMinBins
            StatusDisplay.Text = "Histogram bins set to: " & iMinBins
        End If

        ReDim xVals(iNumBins - 1)
        ReDim yVals(iNumBins - 1)
        MakeHistogramDataNMath(hits, iNumBins, xVals, yVals)

        ReDim NewXData(xVals.Length - 1)
        ReDim NewYData(yVals.Length - 1)
        ' The caller receives the arrays that MakeHistogramDataNMath filled.
        NewXData = xVals
        NewYData = yVals

        ' With a single bin, xVals(1) does not exist, so the exception is swallowed and the
        ' spacing is reported as 0.
        Spacing = 0.0 : Try : Spacing = xVals(1) - xVals(0) : Catch ex As Exception : End Try
        StatusDisplay.Text = "Actual Histogram Bin Spacing: " & Format(Spacing, "#0.000000")
    End Sub



    ''' <summary>
    ''' Lets NMath's Histogram spread numBins bins over the data and converts each bin interval to
    ''' its midpoint. For example, an interval from 10 to 10.5 becomes X = 10.25, with Y equal to
    ''' that bin's count. If NMath throws, only the status text reports it.
    ''' </summary>
    Private Sub MakeHistogramDataNMath(ByVal hits() As Double, ByVal numBins As Integer, ByRef binX() As Double, ByRef binY() As Double)
        Dim binCounts() As Integer
        Try
            Dim inStats As New DoubleVector(hits)
            Dim barGraph As New Histogram(numBins, inStats)
            Dim statsIndex As Integer
            ' The arrays are sized from barGraph.NumBins rather than numBins, so they match
            ' whatever bin count the Histogram object reports.
            Dim numStatPoints As Integer = barGraph.NumBins
            ReDim binX(numStatPoints - 1)
            ReDim binY(numStatPoints - 1)
            ReDim binCounts(numStatPoints - 1)
            Dim binData(numStatPoints - 1) As CenterSpace.NMath.Core.Interval
            binData = barGraph.Bins
            binCounts = barGraph.Counts
            For statsIndex = 0 To numStatPoints - 1
                binX(statsIndex) = binData(statsIndex).Min + (binData(statsIndex).Max - binData(statsIndex).Min) / 2
                binY(statsIndex) = binCounts(statsIndex)
            Next statsIndex
        Catch ex As Exception
            StatusDisplay.Text = "Histogram calculation error"
        End Try
    End Sub


    ''' <summary>
    ''' Each tick pushes the Globals values into the controls and then into IMain. Setting a control
    ''' raises its ValueChanged handler, which writes the same value back, so the settings stay
    ''' steady. The margin is passed as a fraction, so a control value of 25 becomes 0.25.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        SmoothAdjust.Value = Globals.iCWSupplementalSmoothing
        MarginAdjust.Value = Globals.iCWStartStopMargin
        ModThreshAdj.Value = Globals.dCWModulationThreshold

        OSACWAnalyzer.IMain.CWSmoothingFactor = SmoothAdjust.Value
        OSACWAnalyzer.IMain.CWMarginFactor = MarginAdjust.Value / 100
        OSACWAnalyzer.IMain.CWModulationThreshold = ModThreshAdj.Value
        ' IMain receives the threshold control's value before the check below syncs it. On the
        ' tick that finds a new global threshold, IMain gets the previous value, and the new one
        ' reaches it on the next tick.
        OSACWAnalyzer.IMain.iCWThresholdAnalysis = CWThresholdSet.Value

        ' A threshold changed elsewhere in Globals turns off the CW graphs and reprocesses results
        ' with the new threshold.
        If CWThresholdSet.Value <> Globals.iCWThresholdValue Then
            CWThresholdSet.Value = Globals.iCWThresholdValue
            CWGraphsShowBox.Checked = False
            Globals.bShowCWGraphs = False
            PASProcessResults()
        End If
    End Sub

    Private Sub OSACWAnalyzer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The timer is stopped and the IMain event handler removed before disposing, so neither
        ' the tick nor UpdateParameterInformation runs against a form that is closing.
        Timer1.Enabled = False
        RemoveHandler IMain.UpdateCWAnalysisParameters, AddressOf UpdateParameterInformation
        ' One Try covers both plots, so an exception from myPlot1 also skips myplot2. Plots that
        ' are already hidden are disposed as well.
        Try
            If myPlot1 IsNot Nothing Then
                myPlot1.Dispose()
            End If
            If myplot2 IsNot Nothing Then
                myplot2.Dispose()
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub SmoothAdjust_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmoothAdjust.ValueChanged
        Globals.iCWSupplementalSmoothing = SmoothAdjust.Value
    End Sub

    Private Sub MarginAdjust_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarginAdjust.ValueChanged
        Globals.iCWStartStopMargin = MarginAdjust.Value
    End Sub

    Private Sub CWThresholdSet_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CWThresholdSet.ValueChanged
        Globals.iCWThresholdValue = CWThresholdSet.Value
    End Sub

    Private Sub ModThreshAdj_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModThreshAdj.ValueChanged
        Globals.dCWModulationThreshold = ModThreshAdj.Value
    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click
        ClearStatus()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ClearStatus()
    End Sub

    Private Sub ClearStatus()
        StatusDisplay.Text = ""
    End Sub

    Private Sub OSACWAnalyzer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ClearStatus()
    End Sub

    Private Sub ConfirmToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfirmToolStripMenuItem.Click
        ' Each plot is hidden in its own Try, so a missing myPlot1 does not stop myplot2 from
        ' being hidden. The two plots are only hidden here, not disposed, so they can be shown
        ' again.
        Try
            If myPlot1.Visible Then
                myPlot1.Hide()
            End If
        Catch ex As Exception

        End Try
        Try
            If myplot2.Visible Then
                myplot2.Hide()
            End If
        Catch ex As Exception
        End Try

        CloseOpenPlotWindows()
    End Sub

    ''' <summary>
    ''' Closes the twenty shared plot windows one by one. Each Close has its own Try, so a plot that
    ''' is Nothing or already closed does not stop the rest.
    ''' </summary>
    Private Sub CloseOpenPlotWindows()
        Dim lNumConverstations As Integer
        lNumConverstations = 1

        Try : Globals.oPlot1.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot2.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot3.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot4.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot5.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot6.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot7.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot8.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot9.Close() : Catch ex As Exception : End Try

        Try : Globals.oPlot10.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot11.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot12.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot13.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot14.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot15.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot16.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot17.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot18.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot19.Close() : Catch ex As Exception : End Try
        Try : Globals.oPlot20.Close() : Catch ex As Exception : End Try

    End Sub

    Private Sub ClosePlotsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosePlotsBtn.Click
        Try
            If myPlot1.Visible Then
                myPlot1.Hide()
            End If
        Catch ex As Exception

        End Try
        Try
            If myplot2.Visible Then
                myplot2.Hide()
            End If
        Catch ex As Exception
        End Try

        CloseOpenPlotWindows()

    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        AssignUserSettings()
    End Sub

    ''' <summary>
    ''' Saves the selected index of the five measurement boxes, in order from box 1 to box 5.
    ''' UserSelectBtn_CheckedChanged reads them back in the same order.
    ''' </summary>
    Private Sub AssignUserSettings()
        Dim dataVals(4) As Integer

        dataVals(0) = MeasSelectBox1.SelectedIndex()
        dataVals(1) = MeasSelectBox2.SelectedIndex()
        dataVals(2) = MeasSelectBox3.SelectedIndex()
        dataVals(3) = MeasSelectBox4.SelectedIndex()
        dataVals(4) = MeasSelectBox5.SelectedIndex()

        FormattedUserSave(dataVals)

    End Sub

    Public Sub FormattedUserSave(ByVal MapData() As Integer)
        Dim FileWritten As Boolean
        FileWritten = False
        WriteCSVMapData(UserStateMapFile1, MapData, FileWritten)

    End Sub


    ''' <summary>
    ''' Overwrites the file and writes one value per line, each followed by a comma, such as "3,"
    ''' then "7,". The result is returned and also stored in FileOK. On failure the status text is
    ''' set and the UI thread pauses for two seconds so the message can be read.
    ''' </summary>
    Public Function WriteCSVMapData(ByVal FileNameToSave As String, ByVal Data() As Integer, ByRef FileOK As Boolean)
        Dim lCountLimit As Integer
        Dim iLoop As Integer
        Try
            Dim FileName As String = FileNameToSave
            Dim SW As StreamWriter = System.IO.File.CreateText(FileName)
            lCountLimit = Data.Length
            If lCountLimit > 0 Then

                For iLoop = 0 To lCountLimit - 1
                    SW.WriteLine(Data(iLoop) & ",")
                Next iLoop

            End If
            SW.Close()
            FileOK = True
        Catch ex As Exception
            FileOK = False
            StatusDisplay.Text = "Error writing user state map data"
            Thread.Sleep(2000)
        End Try
        Return FileOK
    End Function

    Public Function ReadCSVMapData(ByVal FileNameToRead As String, ByRef Data() As Integer, ByRef FileOK As Boolean)
        Dim FileContents As String
        Dim i As Integer
        Dim iDataPoint As Integer
        Try
            Dim FileName As String = FileNameToRead
            Dim SR As StreamReader = System.IO.File.OpenText(FileName)
            FileContents = SR.ReadToEnd()
            SR.Close()
            ' The file is split on commas only, so every token after the first begins with the
            ' line break that followed the previous comma. CInt skips that leading white space.
            ' The empty token after the last comma is never read.
            Dim DataPoints() As String = FileContents.Split(",")
            ReDim Data(4)

            i = 0
            ' Exactly five values are read. A file with fewer than five tokens, or a token that is
            ' not a number, throws and is reported through FileOK = False.
            Do Until i > 4
                iDataPoint = CInt(DataPoints(i))
                Data(i) = iDataPoint
                i += 1
            Loop

            FileOK = True
        Catch ex As Exception
            FileOK = False
            StatusDisplay.Text = "Error writing user state map data"
            Thread.Sleep(2000)
        End Try

        Return FileOK
    End Function

    Private Sub UserSelectBtn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserSelectBtn.CheckedChanged
        ' Saved selections are restored only when data is loaded and the button has just become
        ' checked. If the read fails, the boxes keep their current selections.
        If bDataValid = True Then

            If UserSelectBtn.Checked = True Then
                Dim dataVals(4) As Integer
                Dim ReadValid As Boolean
                ReadValid = False

                ReadCSVMapData(UserStateMapFile1, dataVals, ReadValid)

                If ReadValid Then
                    MeasSelectBox1.SelectedIndex = dataVals(0)
                    MeasSelectBox2.SelectedIndex = dataVals(1)
                    MeasSelectBox3.SelectedIndex = dataVals(2)
                    MeasSelectBox4.SelectedIndex = dataVals(3)
                    MeasSelectBox5.SelectedIndex = dataVals(4)
                End If
            End If
        End If
    End Sub


End Class

' Shows CW analysis results that IMain holds. The interactive path runs OSALoad or the background
' worker, then ProcessCW, then PlotTabularData: it can open two plot windows and fills five text
' columns for a window of entries. The remote path runs OSARemoteLoad, then ProcessCWRemotely,
' then CollectTabularData, which stores one number per entry in dCWReturnedData instead of text.
' These methods share CWList, CWSubList, bUseSubCWList, bDataValid, iChannel and the iCW/dCW
' parameter fields. IMain must be assigned from ORA.IMain before the processing and Load code
' touch it.
Imports Arction.WinForms.Charting
Imports Arction.WinForms.Charting.Views.ViewXY
Imports Arction.WinForms.Charting.Axes
Imports Arction.WinForms.Charting.SeriesXY
Imports Arction.WinForms.Charting.LabelPlacement
Imports System
Imports Microsoft.Win32.SafeHandles
Imports System.ComponentModel
Imports System.Threading
Imports System.Collections
Imports System.Math
Imports NMath
Partial Public Class OSACWAnalyzer

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subscribes to parameter updates from IMain and then calls the handler once, so the parameter
    ''' box shows current values without waiting for the first event.
    ''' </summary>
    Private Sub OSACWAnalyzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set delay timer 
        Timer1.Enabled = True
        ParameterBox.Visible = True

        AddHandler IMain.UpdateCWAnalysisParameters, AddressOf UpdateParameterInformation

        UpdateParameterInformation()

    End Sub
    ''' <summary>
    ''' IMain is assigned before Me.Show, so the Load handler can already attach to its
    ''' UpdateCWAnalysisParameters event.
    ''' </summary>
    Sub OSALoad()

        IMain = ORA.IMain

        ' Fixed default measurement choices for the five result columns; PlotTabularData passes
        ' each SelectedIndex to BoxResult.
        MeasSelectBox1.SelectedIndex = 3
        MeasSelectBox2.SelectedIndex = 5
        MeasSelectBox3.SelectedIndex = 7
        MeasSelectBox4.SelectedIndex = 9
        MeasSelectBox5.SelectedIndex = 14

        ProcessCW()

        Me.Refresh()
        Me.Show()

    End Sub
    ''' <summary>
    ''' Same setup as OSALoad, but the form is not shown and the numeric results go to
    ''' dCWReturnedData rather than to the text boxes.
    ''' </summary>
    Sub OSARemoteLoad()

        IMain = ORA.IMain

        MeasSelectBox1.SelectedIndex = 3
        MeasSelectBox2.SelectedIndex = 5
        MeasSelectBox3.SelectedIndex = 7
        MeasSelectBox4.SelectedIndex = 9
        MeasSelectBox5.SelectedIndex = 14

        ProcessCWRemotely()


    End Sub
    ''' <summary>
    ''' Applies the same default column choices as OSALoad before running ProcessCW.
    ''' </summary>
    Private Sub oBWProcess_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBWProcess.DoWork

        MeasSelectBox1.SelectedIndex = 3
        MeasSelectBox2.SelectedIndex = 5
        MeasSelectBox3.SelectedIndex = 7
        MeasSelectBox4.SelectedIndex = 9
        MeasSelectBox5.SelectedIndex = 14

        'Locate the number of Pri for each region
        ProcessCW()

    End Sub
    Public Sub ProcessCW()

        If IMain.bPlotCWAnalysisData = True Then

            ' On the first call the plot fields can be Nothing, so Visible throws; the empty Catch
            ' lets the disposal and re-creation below still run.
            Try

                If myPlot1.Visible = True Then

                    myPlot1.Hide()

                End If
                If myplot2.Visible = True Then

                    myplot2.Hide()


                End If

            Catch ex As Exception

            End Try

            ' New plot windows are created on every call. Earlier ones are disposed first.
            If myPlot1 IsNot Nothing Then myPlot1.Dispose()
            If myplot2 IsNot Nothing Then myplot2.Dispose()
            myPlot1 = New PostProcessPlot
            myplot2 = New PostProcessPlot


            myPlot1.LPlotCreate()
            myplot2.LPlotCreate()

            myPlot1.YData = IMain.dCWSmoothedAnalysisDataY
            myPlot1.XData = IMain.dCWSmoothedAnalysisDataX
            myPlot1.Title = "Smoothed Data for CW Analysis"
            myPlot1.XAxisTitle = "Time"
            myPlot1.YAxisTitle = "Frequency"
            myPlot1.sTimeUnitsX = "us"
            myPlot1.sBaseUnitsX = "s"
            myPlot1.sBaseUnitsY = "MHz"
            myPlot1.sBaseUnitsYMkr = "MHz"
            myPlot1.ShowLines()
            myPlot1.HidePoints()
            myPlot1.UpdatePlotGraph()
            myPlot1.RunAutoScalePlot()
            myPlot1.Show()

            ' The second window plots the slope-analysis data with its threshold shown, and its Y
            ' axis has no units.
            myplot2.YData = IMain.dCWSlopeAnalysisDataY
            myplot2.XData = IMain.dCWSlopeAnalysisDataX
            myplot2.ShowGraphThreshold = True
            myplot2.Title = "CW Segments from Analysis"
            myplot2.XAxisTitle = "Time"
            myplot2.YAxisTitle = "Transition Point"
            myplot2.sTimeUnitsX = "us"
            myplot2.sBaseUnitsX = "s"
            myplot2.sBaseUnitsY = ""
            myplot2.sBaseUnitsYMkr = ""
            myplot2.ShowLines()
            myplot2.HidePoints()
            myplot2.UpdatePlotGraph()
            myplot2.RunAutoScalePlot()
            myplot2.Show()
            ' myplot2 is focused and selected last, so it ends up as the active plot window.
            myPlot1.Focus()
            myPlot1.Select()
            myplot2.Focus()
            myplot2.Select()

        End If

        ' bDataValid is False only while CWList and iChannel are being replaced from IMain.
        bDataValid = False
        Timer1.Enabled = True

        CWList = New ArrayList

        ' ArrayList is a reference type, so CWList now points at IMain.oCWList itself and the
        ' preceding New ArrayList is discarded.
        CWList = IMain.oCWList

        iChannel = IMain.CWAnalysisChannel

        PulseCountLbl.Text = CStr(CWList.Count)

        bDataValid = True

        PlotTabularData()

    End Sub
    Public Sub ProcessCWRemotely()

        bDataValid = False
        ' Unlike ProcessCW, the remote path turns Timer1 off.
        Timer1.Enabled = False

        CWList = New ArrayList

        CWList = IMain.oCWList

        iChannel = IMain.CWAnalysisChannel

        PulseCountLbl.Text = CStr(CWList.Count)

        bDataValid = True

        ' Copies the stored CW parameters into the form's adjusters so the form shows the values
        ' the remote run used.
        SmoothAdjust.Value = iCWSupplementalSmoothing
        MarginAdjust.Value = iCWStartStopMargin
        CWThresholdSet.Value = iCWThresholdValue
        ModThreshAdj.Value = dCWModulationThreshold

        CollectTabularData()

    End Sub
    ''' <summary>
    ''' Produces one numeric value per CW entry in dCWReturnedData, using iCWReadParameter through
    ''' NumberResult. Entries are first filtered by ProcessCWList unless iCWOpCode is 5. Any
    ''' exception clears the result to an empty array and is rethrown.
    ''' </summary>
    Public Sub CollectTabularData()

        Dim iInteger0, iIndex1, iDisplayLength As Integer
        Dim iStartStop As Integer
        Dim dDataReturned() As Double
        Dim d_ConvertedData As Double
        Dim iMaxIndex As Integer
        Dim s_Res0, s_Res1, s_Res2, s_Res3, s_Res4, s_Res5 As String
        Dim s_ConvRes0, s_ConvRes1, s_ConvRes2, s_ConvRes3, s_ConvRes4, s_ConvRes5 As String

        iStartStop = 25
        iDisplayLength = 30
        Try

            ResBox0.Text = ""
            Res1Box.Text = ""
            Res2Box.Text = ""
            Res3Box.Text = ""
            Res4Box.Text = ""
            Res5Box.Text = ""

            iStartStop = 24

            s_Res0 = ""
            s_Res1 = ""
            s_Res2 = ""
            s_Res3 = ""
            s_Res4 = ""
            s_ConvRes0 = ""
            s_ConvRes1 = ""
            s_ConvRes2 = ""
            s_ConvRes3 = ""
            s_ConvRes4 = ""

            FirstPulseControl.Minimum = 1

            myCW = New CW

            ' With 12 entries, iDisplayLength is 11 and iMaxIndex is 11; the array is later
            ' re-sized to the actual result count.
            iDisplayLength = CWList.Count - 1

            iInteger0 = 0

            If (iInteger0 < 0) Then

                iInteger0 = 0

            End If

            iMaxIndex = iInteger0 + iDisplayLength

            ReDim dCWReturnedData(0 To iMaxIndex - 1)

            FirstPulseControl.Maximum = CWList.Count
            iCWReadParameter = iCWReadParameter
            iCWFilterParameter = iCWFilterParameter
            iCWOpCode = iCWOpCode
            dCWLowerBound = dCWLowerBound
            dCWUpperBound = dCWUpperBound
            iCWChannel = iCWChannel

            d_ConvertedData = 0

            Dim dArrayData(0 To iMaxIndex) As Double

            ' Any op code other than 5 routes through ProcessCWList, which is given the filter
            ' parameter, the bounds and CWList, and the entries read come from CWSubList. With op
            ' code 5, every entry of CWList is read unfiltered.
            If (iCWOpCode <> 5) Then

                ProcessCWList(True, iCWFilterParameter, iCWOpCode, dCWLowerBound, dCWUpperBound, CWList, CWList, CWSubList)

                ' Sized to the filtered count; if CWSubList is empty, the array is zero-length and
                ' the loop is skipped.
                ReDim dArrayData(0 To CWSubList.Count - 1)

                For iIndex1 = 0 To CWSubList.Count - 1

                    myCW = CWSubList.Item(iIndex1)

                    ' The value read for this entry is the one left in d_ConvertedData after
                    ' NumberResult.
                    NumberResult(iIndex1, iCWReadParameter, myCW, d_ConvertedData)

                    dArrayData(iIndex1) = d_ConvertedData

                Next

            Else

                ReDim dArrayData(0 To CWList.Count - 1)

                For iIndex1 = 0 To CWList.Count - 1

                    myCW = CWList.Item(iIndex1)

                    NumberResult(iIndex1, iCWReadParameter, myCW, d_ConvertedData)

                    dArrayData(iIndex1) = d_ConvertedData

                Next

            End If

            ReDim dCWReturnedData(0 To dArrayData.Length - 1)

            ' dCWReturnedData becomes the same array object as dArrayData.
            dCWReturnedData = dArrayData

            Thread.Sleep(500)

        Catch ex As Exception

            ' An empty array makes sure callers never see partial values from a failed run.
            dCWReturnedData = New Double() {}
            StatusDisplay.Text = "Tabular Display Error"
            Thread.Sleep(2000)
            ' The remote caller reports the failure.
            Throw

        End Try

    End Sub
    ''' <summary>
    ''' Fills the result boxes with up to 30 rows, starting at the 1-based entry in
    ''' FirstPulseControl. Rows come from CWList, or from CWSubList when bUseSubCWList is set. Each
    ''' row gets its row number and five BoxResult strings chosen by the MeasSelectBox controls.
    ''' Errors are shown in StatusDisplay and not rethrown.
    ''' </summary>
    Public Sub PlotTabularData()

        Dim iInteger0, iIndex1, iDisplayLength As Integer
        Dim iStartStop As Integer
        Dim iMaxIndex As Integer
        Dim s_Res0, s_Res1, s_Res2, s_Res3, s_Res4, s_Res5 As String
        Dim s_ConvRes0, s_ConvRes1, s_ConvRes2, s_ConvRes3, s_ConvRes4, s_ConvRes5 As String

        StatusDisplay.Text = ""

        ChannelLbl.Text = iChannel

        iStartStop = 25
        iDisplayLength = 30
        Try

            ResBox0.Text = ""
            Res1Box.Text = ""
            Res2Box.Text = ""
            Res3Box.Text = ""
            Res4Box.Text = ""
            Res5Box.Text = ""

            iStartStop = 24

            s_Res0 = ""
            s_Res1 = ""
            s_Res2 = ""
            s_Res3 = ""
            s_Res4 = ""
            s_ConvRes0 = ""
            s_ConvRes1 = ""
            s_ConvRes2 = ""
            s_ConvRes3 = ""
            s_ConvRes4 = ""

            FirstPulseControl.Minimum = 1

            myCW = New CW

            iDisplayLength = 30

            If bUseSubCWList = False Then
                ' For a short list the length becomes Count - 1. With 10 entries, iDisplayLength
                ' is 9; the end-of-list case below then raises iMaxIndex from 8 to 9, so all 10
                ' rows show.
                If CWList.Count < iDisplayLength Then
                    iDisplayLength = CWList.Count - 1
                End If
            Else

                If CWSubList.Count < iDisplayLength Then

                    iDisplayLength = CWSubList.Count - 1
                End If
            End If

            ' FirstPulseControl is 1-based, so a value of 1 starts at list index 0.
            iInteger0 = System.Convert.ToInt32(FirstPulseControl.Value - 1)

            If (iInteger0 < 0) Then

                iInteger0 = 0

            End If

            iMaxIndex = iInteger0 + iDisplayLength - 1

            If bUseSubCWList = False Then

                If iDisplayLength < CWList.Count Then

                    ' When the window starts exactly iDisplayLength entries before the last, one
                    ' extra row is shown. With 100 entries and a start of 69, iMaxIndex becomes
                    ' 99, which is 31 rows.
                    If iInteger0 = CWList.Count - 1 - iDisplayLength Then

                        iMaxIndex = iInteger0 + iDisplayLength

                    Else

                        iMaxIndex = iInteger0 + iDisplayLength - 1

                    End If

                End If

            Else

                If iDisplayLength < CWSubList.Count Then

                    If iInteger0 = CWSubList.Count - 1 - iDisplayLength Then

                        iMaxIndex = iInteger0 + iDisplayLength

                    Else

                        iMaxIndex = iInteger0 + iDisplayLength - 1

                    End If

                End If

            End If

            If bUseSubCWList = False Then

                ' Limits the start control to 1..Count for the list in use.
                FirstPulseControl.Maximum = CWList.Count
                ' Clamps windows that run past the end. With 100 entries and a start index of 80,
                ' iMaxIndex falls from 109 to 99, giving 20 rows. With an empty list the upper
                ' bound is below the start, so no rows are written.
                iMaxIndex = Math.Min(iMaxIndex, CWList.Count - 1)

            Else

                FirstPulseControl.Maximum = CWSubList.Count
                iMaxIndex = Math.Min(iMaxIndex, CWSubList.Count - 1)

            End If

            For iIndex1 = iInteger0 To iMaxIndex

                If bUseSubCWList = False Then

                    myCW = CWList.Item(iIndex1)

                Else

                    myCW = CWSubList.Item(iIndex1)

                End If

                BoxResult(iIndex1, MeasSelectBox1.SelectedIndex, myCW, s_Res0)
                BoxResult(iIndex1, MeasSelectBox2.SelectedIndex, myCW, s_Res1)
                BoxResult(iIndex1, MeasSelectBox3.SelectedIndex, myCW, s_Res2)
                BoxResult(iIndex1, MeasSelectBox4.SelectedIndex, myCW, s_Res3)
                BoxResult(iIndex1, MeasSelectBox5.SelectedIndex, myCW, s_Res4)


                ' Row labels are 1-based list positions, one per line, matching the lines appended
                ' to the five result boxes.
                ResBox0.AppendText(iIndex1 + 1 & vbCr)
                Res1Box.AppendText(s_Res0)
                Res2Box.AppendText(s_Res1)
                Res3Box.AppendText(s_Res2)
                Res4Box.AppendText(s_Res3)
                Res5Box.AppendText(s_Res4)

            Next

            Thread.Sleep(500)

        Catch ex As Exception

            StatusDisplay.Text = "Tabular Display Error"
            Thread.Sleep(2000)

        End Try


    End Sub
    ''' <summary>
    ''' Formats d_NumberIn / d_TimeMultFactor with an engineering prefix (p, n, u, m, none, K, M, G)
    ''' on s_BaseUnitVal, using sNumFormat, and returns it in s_ReturnedUnit. A value whose rounded
    ''' scaled size reaches 1000 moves up one prefix. The sign is kept, because only the magnitude
    ''' picks the band. A NaN matches no branch and leaves the result empty.
    ''' </summary>
    Private Sub UnitConverter(ByVal s_BaseUnitVal As String, ByVal d_TimeMultFactor As Double, ByVal d_NumberIn As Double, ByRef s_ReturnedUnit As String)

        s_ReturnedUnit = ""
        Dim d_XX As Double
        d_XX = d_NumberIn / d_TimeMultFactor
        Dim d_Result As Double
        d_Result = 0


        Dim d_Gig, d_Meg, d_Kil, d_BaseNum, d_mili, d_micro, d_nano, d_pico As Double
        d_pico = 0.000000000001
        d_nano = 0.000000001
        d_micro = 0.000001
        d_mili = 0.001
        d_BaseNum = 1
        d_Kil = 1000
        d_Meg = 1000000
        d_Gig = 1000000000
        Dim d_Answer As Double
        Dim s_Result As String = ""
        Dim d_Last As Double = 0.0001
        d_Answer = Math.Abs(d_XX)


        If d_Answer < 1 Then

            ' dB and dBm values below 1 in magnitude take no prefix and three decimals: -0.5 gives
            ' "-0.500 dBm".
            If s_BaseUnitVal = "dBm" Or s_BaseUnitVal = "dB" Then

                d_Result = d_XX
                s_Result = Format(d_Result, "#0.000")
                s_ReturnedUnit = s_Result & " " & s_BaseUnitVal
                Exit Sub

            ElseIf d_Answer < d_nano Then

                d_Result = d_XX / d_pico

                If Math.Abs(Math.Round(d_Result)) < 1000 Then

                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " p" & s_BaseUnitVal
                    Exit Sub

                Else
                    d_Result /= 1000
                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " n" & s_BaseUnitVal
                    Exit Sub

                End If

            ElseIf d_Answer >= d_nano And d_Answer <= d_micro - 0.0000001 * d_pico Then

                d_Result = d_XX / d_nano

                If Math.Abs(Math.Round(d_Result)) < 1000 Then

                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " n" & s_BaseUnitVal
                    Exit Sub

                Else
                    d_Result /= 1000
                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " u" & s_BaseUnitVal
                    Exit Sub

                End If

            ElseIf d_Answer >= d_micro And d_Answer <= d_mili - 0.0000001 * d_pico Then

                d_Result = d_XX / d_micro

                ' The rollover check works on the rounded value: 999.7e-6 scales to 999.7, which
                ' rounds to 1000, so it is shown as 0.9997 with the m prefix.
                If Math.Abs(Math.Round(d_Result)) < 1000 Then

                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " u" & s_BaseUnitVal
                    Exit Sub

                Else
                    d_Result /= 1000
                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " m" & s_BaseUnitVal
                    Exit Sub

                End If

            ElseIf d_Answer >= d_mili And d_Answer <= d_BaseNum - 0.0000001 * d_pico Then

                d_Result = d_XX / d_mili

                If Math.Abs(Math.Round(d_Result)) < 1000 Then

                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " m" & s_BaseUnitVal
                    Exit Sub

                Else
                    d_Result /= 1000
                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " " & s_BaseUnitVal
                    Exit Sub

                End If

            End If

        Else

            ' Cases are tested from largest to smallest, and the first match wins, so every value
            ' from 1e9 upward takes the G branch with no further rollover.
            Select Case d_Answer

                Case Is >= d_Gig

                    d_Result = d_XX / d_Gig
                    s_Result = Format(d_Result, sNumFormat)
                    s_ReturnedUnit = s_Result & " G" & s_BaseUnitVal
                    Exit Sub

                Case Is >= d_Meg

                    d_Result = d_XX / d_Meg

                    ' 999,600,000 gives 999.6 with the M prefix, while 999,700,000 rounds to 1000
                    ' and is shown as 0.9997 with the G prefix.
                    If Math.Abs(Math.Round(d_Result)) < 1000 Then

                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " M" & s_BaseUnitVal
                        Exit Sub

                    Else
                        d_Result /= 1000
                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " G" & s_BaseUnitVal
                        Exit Sub

                    End If

                Case Is >= d_Kil

                    d_Result = d_XX / d_Kil

                    If Math.Abs(Math.Round(d_Result)) < 1000 Then

                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " K" & s_BaseUnitVal
                        Exit Sub

                    Else

                        d_Result /= 1000
                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " M" & s_BaseUnitVal
                        Exit Sub

                    End If

                Case Is >= d_BaseNum

                    d_Result = d_XX / d_BaseNum

                    If Math.Abs(Math.Round(d_Result)) < 1000 Then

                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " " & s_BaseUnitVal
                        Exit Sub

                    Else

                        d_Result /= 1000
                        s_Result = Format(d_Result, sNumFormat)
                        s_ReturnedUnit = s_Result & " K" & s_BaseUnitVal
                        Exit Sub

                    End If

            End Select

        End If


    End Sub

End Class

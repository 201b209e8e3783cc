Imports System.Runtime.Serialization.Formatters.Binary
Imports Arction.WinForms.Charting
Imports Arction.WinForms.Charting.Axes
Imports Arction.WinForms.Charting.LineStyles
Imports Arction.WinForms.Charting.SeriesXY
Imports Arction.WinForms.Charting.Views.ViewXY
Imports NationalInstruments.SignalAnalysis
Imports NationalInstruments.Analysis.Math
Imports NationalInstruments.Analysis.Conversion
Imports NationalInstruments.Common
Imports NationalInstruments.Analysis.SpectralMeasurements
Imports NationalInstruments.UI.Samples
Imports NationalInstruments.UI
Imports NationalInstruments.Analysis.Monitoring
Imports Agilent.CommandExpert
Imports Agilent.CommandExpert.ScpiDigital
Imports Agilent.AcqirisLogicEcalLib
Imports Agilent.AcqirisTools.EyeDiagramLib
Imports Agilent.TMFramework.InstrumentIOLib
Imports Agilent.TMFramework.InterchangeableLib
Imports Agilent.TMFramework.InterchangeableUIFramework
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing.Imaging
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Math
Imports System.Threading.Thread
Imports System.Runtime
Imports Agilent.Ats
Imports Agilent.Ats.SignalAnalysisWrapper
Imports Agilent.Ats.SignalAnalysisGuiWrappersControls
Imports Agilent.Ats.SignalAnalysisGuiWrappers
Imports System.Drawing.Printing
Imports Agilent.TMFramework.InterchangeableUIFramework.Sequencing
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports System.Security.Permissions

Partial Public Class ORA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies every stored setting of one comparison slot into the ByRef outputs so the comparison
    ''' view can redraw that slot. Slots are numbered 1 to 20, and slot n is read from oPlotDataCn.
    ''' iDataSetNumber is passed ByRef but is never assigned here, so the caller's variable keeps
    ''' its value. Each of the 20 cases fills the same 39 outputs. A slot that was fetched before
    ''' therefore leaves nothing behind in the next fetch, as long as the number is in range.
    ''' </summary>
    Private Sub GetPlotDataValuesCompare(ByRef iDataSetNumber As Integer, ByRef sTitle As String, ByRef bActive1 As Boolean, ByRef bActive2 As Boolean, ByRef bActive3 As Boolean, _
                            ByRef bHist As Boolean, ByRef bHist2 As Boolean, ByRef bHist3 As Boolean, _
                            ByRef sXName As String, ByRef sYName As String, ByRef sYName2 As String, ByRef sYName3 As String, _
                            ByRef dXMaximum As Double, ByRef dXMinimum As Double, ByRef dXMaximum2 As Double, ByRef dXMinimum2 As Double, ByRef dXMaximum3 As Double, ByRef dXMinimum3 As Double, _
                            ByRef dYMaximum As Double, ByRef dYMinimum As Double, ByRef dYMaximum2 As Double, ByRef dYMinimum2 As Double, ByRef dYMaximum3 As Double, ByRef dYMinimum3 As Double, _
                            ByRef XData As Double(), ByRef YData As Double(), ByRef XData2 As Double(), ByRef YData2 As Double(), ByRef XData3 As Double(), ByRef YData3 As Double(), _
                            ByRef sTimeUn As String, ByRef sBaseXUn As String, ByRef sBaseYUn As String, ByRef sBaseYUn2 As String, ByRef sBaseYUn3 As String, ByRef SBaseYUnMKR As String, ByRef SBaseYUnMKR2 As String, ByRef SBaseYUnMKR3 As String, _
                            ByRef bShowPts As Boolean, ByRef bShowLns As Boolean)
        ' There is no Case Else. For 0, a negative number, or anything above 20, nothing is
        ' assigned, and every output keeps whatever the caller passed in. Callers that reuse
        ' variables across calls get the previous slot's values back unchanged in that case.
        Select Case iDataSetNumber
            ' Every case has the same layout and differs only in which oPlotDataCn it reads. A
            ' field added to the slot objects has to be copied in all 20 cases. In any case where
            ' it is missing, that output silently keeps the caller's value for that slot.
            Case 1
                ' PlotReducedDataCompare passes its iPlotNumber here and then uses the same
                ' variable to choose the display slot. Because the number comes back unchanged,
                ' data read from oPlotDataC1 ends up on the chart stored in oPlot1C. sTitle
                ' becomes that chart's Title.
                sTitle = oPlotDataC1.sTitle
                ' bHist is the trace 1 histogram flag and reaches the chart in
                ' PlotReducedDataCompare as GraphTypeHistogram1. The flags for traces 2 and 3 are
                ' copied further down.
                bHist = oPlotDataC1.bGraphTypeHistogram
                ' The slot holds one X axis title, one time unit and one base X unit. All three
                ' traces share them, while each trace has its own Y axis title and Y units.
                sXName = oPlotDataC1.sXAxisTitle
                ' sYName becomes YAxisTitle1 on the chart built in PlotReducedDataCompare, and
                ' sXName, just above, becomes its XAxisTitle.
                sYName = oPlotDataC1.sYAxisTitle
                ' Ranges are copied exactly as stored, with no ordering or clamping here. If a
                ' slot holds dMinX above dMaxX, the caller receives them that way.
                dXMaximum = oPlotDataC1.dMaxX
                ' PlotReducedDataCompare receives these two as SmaxX and SminX and puts them
                ' straight onto the chart as MaxXScale and MinXScale. For a slot with dMaxX 100
                ' and dMinX 0, the chart is given MaxXScale 100 and MinXScale 0.
                dXMinimum = oPlotDataC1.dMinX
                ' PlotReducedDataCompare does not put these stored Y limits on its chart. It sets
                ' each Y scale from the extremes of the returned Y array instead, so a slot with
                ' dMaxY 10 but data peaking at 3 gets MaxYScale1 3.
                dYMaximum = oPlotDataC1.dMaxY
                dYMinimum = oPlotDataC1.dMinY

                ' Reading Length needs dXData and dYData to be non-Nothing on the slot object, and
                ' needs the slot object itself to be non-Nothing. Otherwise this line throws
                ' before any array is returned. ReDim takes the upper bound, not the count. A
                ' stored length of 1000 gives ReDim XData(999), which is 1000 elements. A stored
                ' length of 0 gives ReDim XData(-1), which is a valid empty array.
                ReDim XData(oPlotDataC1.dXData.Length - 1)
                ' X and Y lengths are taken independently, and nothing here checks that dXData and
                ' dYData have the same count. A caller that pairs points by index has to allow for
                ' a mismatch.
                ReDim YData(oPlotDataC1.dYData.Length - 1)
                ' XData and YData become XData1 and YData1 on the chart built in
                ' PlotReducedDataCompare, and YData also sets MaxYScale1 and MinYScale1 there.
                ' Stored dYData of 0.5, 4 and -1 gives 4 and -1.
                XData = oPlotDataC1.dXData
                YData = oPlotDataC1.dYData
                ' The time unit and the base X unit are per slot rather than per trace. Traces 2
                ' and 3 are shown against the same X units as trace 1.
                sTimeUn = oPlotDataC1.sTimeUnitsX
                ' PlotReducedDataCompare receives sTimeUn and sBaseXUn as sAddendum1 and
                ' sAddendum2 and sets them on its chart as sTimeUnitsX and sBaseUnitsX.
                sBaseXUn = oPlotDataC1.sBaseUnitsX
                ' sBaseYUn arrives in PlotReducedDataCompare as sAddendum3 and becomes
                ' sBaseUnitsY1, the axis unit for trace 1.
                sBaseYUn = oPlotDataC1.sBaseUnitsY
                ' VB names are case-insensitive, so SbaseYunMkr here is the SBaseYUnMKR parameter.
                ' It holds the marker unit text for trace 1, next to sBaseYUn for the axis.
                SbaseYunMkr = oPlotDataC1.sBaseUnitsYMkr


                ' The point and line display options are single flags for the whole slot. They
                ' apply to all three traces alike.
                bShowPts = oPlotDataC1.bShowPoints
                ' In PlotReducedDataCompare, bShowLns arrives as bLines and picks ShowLines or
                ' HideLines. bShowPts, just above, arrives as bPoints and picks ShowPoints or
                ' HidePoints.
                bShowLns = oPlotDataC1.bShowLines

                ' Each trace has its own histogram flag. Trace 1 can be drawn as a histogram while
                ' traces 2 and 3 are not, and the other way round.
                bHist2 = oPlotDataC1.bGraphTypeHistogram2
                ' In PlotReducedDataCompare, bHist2 and bHist3 become GraphTypeHistogram2 and
                ' GraphTypeHistogram3 on the chart.
                bHist3 = oPlotDataC1.bGraphTypeHistogram3

                ' Traces 2 and 3 carry their own Y axis titles. They have no separate X axis
                ' title; sXName above serves all three.
                sYName2 = oPlotDataC1.sYAxisTitle2
                ' These become YAxisTitle2 and YAxisTitle3 on the chart built in
                ' PlotReducedDataCompare. They are assigned there even when bActive2 or bActive3
                ' is False.
                sYName3 = oPlotDataC1.sYAxisTitle3

                ' Each trace keeps its own X range even though the X axis title and units are
                ' shared. The three traces can therefore cover different spans of the same X
                ' quantity.
                dXMaximum2 = oPlotDataC1.dMaxX2
                ' No check ties these limits to the trace 2 arrays. They are copied as stored even
                ' when dXData2 holds values outside dMinX2 to dMaxX2.
                dXMinimum2 = oPlotDataC1.dMinX2

                dYMaximum2 = oPlotDataC1.dMaxY2
                ' For a slot holding dMaxY2 5 and dMinY2 -5, the outputs are exactly 5 and -5,
                ' whatever the trace 2 data spans. Only a scan of YData2, as
                ' PlotReducedDataCompare does, reflects the data itself.
                dYMinimum2 = oPlotDataC1.dMinY2

                dXMaximum3 = oPlotDataC1.dMaxX3
                dXMinimum3 = oPlotDataC1.dMinX3

                dYMaximum3 = oPlotDataC1.dMaxY3
                dYMinimum3 = oPlotDataC1.dMinY3

                ' The trace 2 arrays are read whether or not bActive2 is set, because the active
                ' flags are only copied out at the end. A slot with an unused second trace still
                ' needs dXData2 and dYData2 to be non-Nothing, or this Length read throws. An
                ' empty array is enough and gives ReDim XData2(-1).
                ReDim XData2(oPlotDataC1.dXData2.Length - 1)
                ' ByRef outputs change in place as each line runs, not at the end of the case. If
                ' this Length read or the one above throws, the outputs assigned earlier already
                ' hold this slot's values. XData2 may already be a new zero-filled array from the
                ' line above, and the later arrays, units and active flags still hold the caller's
                ' values.
                ReDim YData2(oPlotDataC1.dYData2.Length - 1)

                ' XData2 and YData2 become the chart's XData2 and YData2 in
                ' PlotReducedDataCompare, and YData2 alone sets MaxYScale2 and MinYScale2 there.
                XData2 = oPlotDataC1.dXData2
                YData2 = oPlotDataC1.dYData2

                ' The same rule applies to trace 3: dXData3 and dYData3 must be non-Nothing even
                ' when bActive3 is False. A zero-length array comes out as an empty XData3 or
                ' YData3.
                ReDim XData3(oPlotDataC1.dXData3.Length - 1)
                ' If either trace 3 Length read throws, trace 2 has already been replaced, while
                ' the units and active flags below still hold the caller's values. XData3 may by
                ' then be a freshly ReDimmed array of zeros.
                ReDim YData3(oPlotDataC1.dYData3.Length - 1)

                ' These become the chart's XData3 and YData3, and YData3 sets MaxYScale3 and
                ' MinYScale3 in PlotReducedDataCompare.
                XData3 = oPlotDataC1.dXData3
                YData3 = oPlotDataC1.dYData3

                ' The units for traces 2 and 3 come in pairs, an axis unit and a marker unit per
                ' trace. They match the sBaseYUn and SBaseYUnMKR pair of trace 1.
                sBaseYUn2 = oPlotDataC1.sBaseUnitsY2
                ' PlotReducedDataCompare receives sBaseYUn2 and SBaseYUnMKR2 as sAddendum4 and
                ' sAddendum7 and sets them as sBaseUnitsY2 and sBaseUnitsYMkr2.
                SBaseYUnMKR2 = oPlotDataC1.sBaseUnitsYMkr2
                ' sBaseYUn3 and SBaseYUnMKR3 arrive there as sAddendum5 and sAddendum8 and are set
                ' as sBaseUnitsY3 and sBaseUnitsYMkr3.
                sBaseYUn3 = oPlotDataC1.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC1.sBaseUnitsYMkr3


                ' The active flags are copied last, and this method never reads them. Arrays,
                ' ranges and names for inactive traces are returned just like those of active
                ' ones. The caller decides which traces to draw.
                bActive1 = oPlotDataC1.bActive1

                ' PlotReducedDataCompare puts these flags straight onto the chart's bActive1,
                ' bActive2 and bActive3 properties and does not test them itself either.
                bActive2 = oPlotDataC1.bActive2
                bActive3 = oPlotDataC1.bActive3


            ' Slot 2 copies the same fields as slot 1. Only the order of a few assignments
            ' differs, and that has no effect because none of the assignments depends on another.
            Case 2
                ' This case is reached when oPlotCurrentCompare is 3. If oPlotDataC2 is Nothing,
                ' this first read throws before any output is assigned, so every caller variable
                ' is left as passed.
                sTitle = oPlotDataC2.sTitle
                bHist = oPlotDataC2.bGraphTypeHistogram
                sXName = oPlotDataC2.sXAxisTitle
                sYName = oPlotDataC2.sYAxisTitle
                dXMaximum = oPlotDataC2.dMaxX
                dXMinimum = oPlotDataC2.dMinX
                dYMaximum = oPlotDataC2.dMaxY
                dYMinimum = oPlotDataC2.dMinY

                ReDim XData(oPlotDataC2.dXData.Length - 1)
                ReDim YData(oPlotDataC2.dYData.Length - 1)
                XData = oPlotDataC2.dXData
                YData = oPlotDataC2.dYData

                sTimeUn = oPlotDataC2.sTimeUnitsX
                sBaseXUn = oPlotDataC2.sBaseUnitsX
                sBaseYUn = oPlotDataC2.sBaseUnitsY
                ' This is the SBaseYUnMKR parameter again, written in different case.
                ' PlotReducedDataCompare receives it as sAddendum6 and sets sBaseUnitsYMkr1.
                SbaseYunMkr = oPlotDataC2.sBaseUnitsYMkr

                bShowPts = oPlotDataC2.bShowPoints
                bShowLns = oPlotDataC2.bShowLines

                bHist2 = oPlotDataC2.bGraphTypeHistogram2
                bHist3 = oPlotDataC2.bGraphTypeHistogram3

                sYName2 = oPlotDataC2.sYAxisTitle2
                sYName3 = oPlotDataC2.sYAxisTitle3

                dXMaximum2 = oPlotDataC2.dMaxX2
                dXMinimum2 = oPlotDataC2.dMinX2
                dYMaximum2 = oPlotDataC2.dMaxY2
                dYMinimum2 = oPlotDataC2.dMinY2

                dXMaximum3 = oPlotDataC2.dMaxX3
                dXMinimum3 = oPlotDataC2.dMinX3
                dYMaximum3 = oPlotDataC2.dMaxY3
                dYMinimum3 = oPlotDataC2.dMinY3

                ReDim XData2(oPlotDataC2.dXData2.Length - 1)
                ReDim YData2(oPlotDataC2.dYData2.Length - 1)
                XData2 = oPlotDataC2.dXData2
                YData2 = oPlotDataC2.dYData2

                ReDim XData3(oPlotDataC2.dXData3.Length - 1)
                ReDim YData3(oPlotDataC2.dYData3.Length - 1)
                XData3 = oPlotDataC2.dXData3
                YData3 = oPlotDataC2.dYData3

                sBaseYUn2 = oPlotDataC2.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC2.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC2.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC2.sBaseUnitsYMkr3

                bActive1 = oPlotDataC2.bActive1

                bActive2 = oPlotDataC2.bActive2
                bActive3 = oPlotDataC2.bActive3

            ' Slots 3 to 20 repeat the slot 1 pattern field for field. The preconditions on
            ' non-Nothing slot objects and arrays hold for each one.
            Case 3
                ' Slot 3 is reached with oPlotCurrentCompare 4, and the chart built from these
                ' values replaces oPlot3C.
                sTitle = oPlotDataC3.sTitle
                bHist = oPlotDataC3.bGraphTypeHistogram
                sXName = oPlotDataC3.sXAxisTitle
                sYName = oPlotDataC3.sYAxisTitle
                dXMaximum = oPlotDataC3.dMaxX
                dXMinimum = oPlotDataC3.dMinX
                dYMaximum = oPlotDataC3.dMaxY
                dYMinimum = oPlotDataC3.dMinY


                ReDim XData(oPlotDataC3.dXData.Length - 1)
                ReDim YData(oPlotDataC3.dYData.Length - 1)
                XData = oPlotDataC3.dXData
                YData = oPlotDataC3.dYData

                sTimeUn = oPlotDataC3.sTimeUnitsX
                sBaseXUn = oPlotDataC3.sBaseUnitsX
                sBaseYUn = oPlotDataC3.sBaseUnitsY
                SbaseYunMkr = oPlotDataC3.sBaseUnitsYMkr

                bShowPts = oPlotDataC3.bShowPoints
                bShowLns = oPlotDataC3.bShowLines

                bHist2 = oPlotDataC3.bGraphTypeHistogram2
                bHist3 = oPlotDataC3.bGraphTypeHistogram3

                sYName2 = oPlotDataC3.sYAxisTitle2
                sYName3 = oPlotDataC3.sYAxisTitle3

                dXMaximum2 = oPlotDataC3.dMaxX2
                dXMinimum2 = oPlotDataC3.dMinX2
                dYMaximum2 = oPlotDataC3.dMaxY2
                dYMinimum2 = oPlotDataC3.dMinY2

                dXMaximum3 = oPlotDataC3.dMaxX3
                dXMinimum3 = oPlotDataC3.dMinX3
                dYMaximum3 = oPlotDataC3.dMaxY3
                dYMinimum3 = oPlotDataC3.dMinY3


                ' The count mismatch noted for trace 1 applies to each trace. A slot 3 whose
                ' second trace holds 0 X values and 12 Y values returns an empty XData2 and a
                ' 12-element YData2.
                ReDim XData2(oPlotDataC3.dXData2.Length - 1)
                ReDim YData2(oPlotDataC3.dYData2.Length - 1)
                XData2 = oPlotDataC3.dXData2
                YData2 = oPlotDataC3.dYData2

                ReDim XData3(oPlotDataC3.dXData3.Length - 1)
                ReDim YData3(oPlotDataC3.dYData3.Length - 1)
                XData3 = oPlotDataC3.dXData3
                YData3 = oPlotDataC3.dYData3

                sBaseYUn2 = oPlotDataC3.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC3.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC3.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC3.sBaseUnitsYMkr3

                bActive1 = oPlotDataC3.bActive1

                bActive2 = oPlotDataC3.bActive2
                bActive3 = oPlotDataC3.bActive3

            ' Slot 4 is reached when oPlotCurrentCompare is 5, and the chart built from it goes to
            ' oPlot4C.
            Case 4
                sTitle = oPlotDataC4.sTitle
                bHist = oPlotDataC4.bGraphTypeHistogram
                sXName = oPlotDataC4.sXAxisTitle
                sYName = oPlotDataC4.sYAxisTitle
                dXMaximum = oPlotDataC4.dMaxX
                dXMinimum = oPlotDataC4.dMinX
                dYMaximum = oPlotDataC4.dMaxY
                dYMinimum = oPlotDataC4.dMinY

                ' ReDim on a ByRef array replaces the caller's array reference. The caller's
                ' one-element starting XData is therefore gone once this line runs, even if a
                ' later line in the case throws.
                ReDim XData(oPlotDataC4.dXData.Length - 1)
                ReDim YData(oPlotDataC4.dYData.Length - 1)
                XData = oPlotDataC4.dXData
                YData = oPlotDataC4.dYData
                sTimeUn = oPlotDataC4.sTimeUnitsX
                sBaseXUn = oPlotDataC4.sBaseUnitsX
                sBaseYUn = oPlotDataC4.sBaseUnitsY
                SbaseYunMkr = oPlotDataC4.sBaseUnitsYMkr


                bShowPts = oPlotDataC4.bShowPoints
                bShowLns = oPlotDataC4.bShowLines

                bHist2 = oPlotDataC4.bGraphTypeHistogram2
                bHist3 = oPlotDataC4.bGraphTypeHistogram3

                sYName2 = oPlotDataC4.sYAxisTitle2
                sYName3 = oPlotDataC4.sYAxisTitle3

                dXMaximum2 = oPlotDataC4.dMaxX2
                dXMinimum2 = oPlotDataC4.dMinX2
                dYMaximum2 = oPlotDataC4.dMaxY2
                dYMinimum2 = oPlotDataC4.dMinY2

                dXMaximum3 = oPlotDataC4.dMaxX3
                dXMinimum3 = oPlotDataC4.dMinX3
                dYMaximum3 = oPlotDataC4.dMaxY3
                dYMinimum3 = oPlotDataC4.dMinY3


                ReDim XData2(oPlotDataC4.dXData2.Length - 1)
                ReDim YData2(oPlotDataC4.dYData2.Length - 1)
                XData2 = oPlotDataC4.dXData2
                YData2 = oPlotDataC4.dYData2

                ReDim XData3(oPlotDataC4.dXData3.Length - 1)
                ReDim YData3(oPlotDataC4.dYData3.Length - 1)
                XData3 = oPlotDataC4.dXData3
                YData3 = oPlotDataC4.dYData3

                sBaseYUn2 = oPlotDataC4.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC4.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC4.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC4.sBaseUnitsYMkr3

                bActive1 = oPlotDataC4.bActive1

                bActive2 = oPlotDataC4.bActive2
                bActive3 = oPlotDataC4.bActive3

            ' Slot 5 pairs with oPlotCurrentCompare 6 and with the oPlot5C field in
            ' PlotReducedDataCompare.
            Case 5
                sTitle = oPlotDataC5.sTitle
                bHist = oPlotDataC5.bGraphTypeHistogram
                sXName = oPlotDataC5.sXAxisTitle
                sYName = oPlotDataC5.sYAxisTitle
                ' Limits pass through with sign and size intact. A slot 5 with dMinX -50 and dMaxX
                ' 50 hands back -50 and 50, which become MinXScale and MaxXScale on the chart.
                dXMaximum = oPlotDataC5.dMaxX
                dXMinimum = oPlotDataC5.dMinX
                dYMaximum = oPlotDataC5.dMaxY
                dYMinimum = oPlotDataC5.dMinY

                ReDim XData(oPlotDataC5.dXData.Length - 1)
                ReDim YData(oPlotDataC5.dYData.Length - 1)
                XData = oPlotDataC5.dXData
                YData = oPlotDataC5.dYData
                sTimeUn = oPlotDataC5.sTimeUnitsX
                sBaseXUn = oPlotDataC5.sBaseUnitsX
                sBaseYUn = oPlotDataC5.sBaseUnitsY
                SbaseYunMkr = oPlotDataC5.sBaseUnitsYMkr

                bShowPts = oPlotDataC5.bShowPoints
                bShowLns = oPlotDataC5.bShowLines

                bHist2 = oPlotDataC5.bGraphTypeHistogram2
                bHist3 = oPlotDataC5.bGraphTypeHistogram3

                sYName2 = oPlotDataC5.sYAxisTitle2
                sYName3 = oPlotDataC5.sYAxisTitle3

                dXMaximum2 = oPlotDataC5.dMaxX2
                dXMinimum2 = oPlotDataC5.dMinX2
                dYMaximum2 = oPlotDataC5.dMaxY2
                dYMinimum2 = oPlotDataC5.dMinY2
                dXMaximum3 = oPlotDataC5.dMaxX3
                dXMinimum3 = oPlotDataC5.dMinX3
                dYMaximum3 = oPlotDataC5.dMaxY3
                dYMinimum3 = oPlotDataC5.dMinY3


                ReDim XData2(oPlotDataC5.dXData2.Length - 1)
                ReDim YData2(oPlotDataC5.dYData2.Length - 1)
                XData2 = oPlotDataC5.dXData2
                YData2 = oPlotDataC5.dYData2

                ReDim XData3(oPlotDataC5.dXData3.Length - 1)
                ReDim YData3(oPlotDataC5.dYData3.Length - 1)
                XData3 = oPlotDataC5.dXData3
                YData3 = oPlotDataC5.dYData3

                sBaseYUn2 = oPlotDataC5.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC5.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC5.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC5.sBaseUnitsYMkr3

                bActive1 = oPlotDataC5.bActive1

                bActive2 = oPlotDataC5.bActive2
                bActive3 = oPlotDataC5.bActive3
            ' Slot 6 is selected by oPlotCurrentCompare 7, and the chart built from oPlotDataC6
            ' replaces whatever oPlot6C held.
            Case 6
                ' Assigning a Nothing string does not throw by itself, and such a value is handed
                ' back as Nothing. In this case the throwing reads are the array Length reads and
                ' any read from a Nothing oPlotDataC6.
                sTitle = oPlotDataC6.sTitle
                bHist = oPlotDataC6.bGraphTypeHistogram
                sXName = oPlotDataC6.sXAxisTitle
                sYName = oPlotDataC6.sYAxisTitle
                dXMaximum = oPlotDataC6.dMaxX
                dXMinimum = oPlotDataC6.dMinX
                dYMaximum = oPlotDataC6.dMaxY
                dYMinimum = oPlotDataC6.dMinY

                ReDim XData(oPlotDataC6.dXData.Length - 1)
                ReDim YData(oPlotDataC6.dYData.Length - 1)
                XData = oPlotDataC6.dXData
                YData = oPlotDataC6.dYData
                sTimeUn = oPlotDataC6.sTimeUnitsX
                sBaseXUn = oPlotDataC6.sBaseUnitsX
                sBaseYUn = oPlotDataC6.sBaseUnitsY
                SbaseYunMkr = oPlotDataC6.sBaseUnitsYMkr

                bShowPts = oPlotDataC6.bShowPoints
                bShowLns = oPlotDataC6.bShowLines

                bHist2 = oPlotDataC6.bGraphTypeHistogram2
                bHist3 = oPlotDataC6.bGraphTypeHistogram3

                sYName2 = oPlotDataC6.sYAxisTitle2
                sYName3 = oPlotDataC6.sYAxisTitle3

                dXMaximum2 = oPlotDataC6.dMaxX2
                dXMinimum2 = oPlotDataC6.dMinX2
                dYMaximum2 = oPlotDataC6.dMaxY2
                dYMinimum2 = oPlotDataC6.dMinY2
                dXMaximum3 = oPlotDataC6.dMaxX3
                dXMinimum3 = oPlotDataC6.dMinX3
                dYMaximum3 = oPlotDataC6.dMaxY3
                dYMinimum3 = oPlotDataC6.dMinY3


                ReDim XData2(oPlotDataC6.dXData2.Length - 1)
                ReDim YData2(oPlotDataC6.dYData2.Length - 1)
                XData2 = oPlotDataC6.dXData2
                YData2 = oPlotDataC6.dYData2

                ReDim XData3(oPlotDataC6.dXData3.Length - 1)
                ReDim YData3(oPlotDataC6.dYData3.Length - 1)
                XData3 = oPlotDataC6.dXData3
                YData3 = oPlotDataC6.dYData3

                sBaseYUn2 = oPlotDataC6.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC6.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC6.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC6.sBaseUnitsYMkr3

                bActive1 = oPlotDataC6.bActive1

                bActive2 = oPlotDataC6.bActive2
                bActive3 = oPlotDataC6.bActive3
            ' Slot 7 is reached with oPlotCurrentCompare 8, and its chart is stored in oPlot7C.
            Case 7
                sTitle = oPlotDataC7.sTitle
                bHist = oPlotDataC7.bGraphTypeHistogram
                sXName = oPlotDataC7.sXAxisTitle
                sYName = oPlotDataC7.sYAxisTitle
                ' This case, like every other, only reads oPlotDataC7 and writes nothing back.
                ' Fetching slot 7 twice in a row returns the same values unless other code changes
                ' the slot between calls.
                dXMaximum = oPlotDataC7.dMaxX
                dXMinimum = oPlotDataC7.dMinX
                dYMaximum = oPlotDataC7.dMaxY
                dYMinimum = oPlotDataC7.dMinY

                ReDim XData(oPlotDataC7.dXData.Length - 1)
                ReDim YData(oPlotDataC7.dYData.Length - 1)
                XData = oPlotDataC7.dXData
                YData = oPlotDataC7.dYData
                sTimeUn = oPlotDataC7.sTimeUnitsX
                sBaseXUn = oPlotDataC7.sBaseUnitsX
                sBaseYUn = oPlotDataC7.sBaseUnitsY
                SbaseYunMkr = oPlotDataC7.sBaseUnitsYMkr


                bShowPts = oPlotDataC7.bShowPoints
                bShowLns = oPlotDataC7.bShowLines

                bHist2 = oPlotDataC7.bGraphTypeHistogram2
                bHist3 = oPlotDataC7.bGraphTypeHistogram3

                sYName2 = oPlotDataC7.sYAxisTitle2
                sYName3 = oPlotDataC7.sYAxisTitle3

                dXMaximum2 = oPlotDataC7.dMaxX2
                dXMinimum2 = oPlotDataC7.dMinX2
                dYMaximum2 = oPlotDataC7.dMaxY2
                dYMinimum2 = oPlotDataC7.dMinY2

                dXMaximum3 = oPlotDataC7.dMaxX3
                dXMinimum3 = oPlotDataC7.dMinX3
                dYMaximum3 = oPlotDataC7.dMaxY3
                dYMinimum3 = oPlotDataC7.dMinY3


                ReDim XData2(oPlotDataC7.dXData2.Length - 1)
                ReDim YData2(oPlotDataC7.dYData2.Length - 1)
                XData2 = oPlotDataC7.dXData2
                YData2 = oPlotDataC7.dYData2

                ReDim XData3(oPlotDataC7.dXData3.Length - 1)
                ReDim YData3(oPlotDataC7.dYData3.Length - 1)
                XData3 = oPlotDataC7.dXData3
                YData3 = oPlotDataC7.dYData3

                sBaseYUn2 = oPlotDataC7.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC7.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC7.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC7.sBaseUnitsYMkr3

                bActive1 = oPlotDataC7.bActive1

                bActive2 = oPlotDataC7.bActive2
                bActive3 = oPlotDataC7.bActive3
            ' Slot 8 is reached with oPlotCurrentCompare 9, and its chart is stored in oPlot8C.
            Case 8
                sTitle = oPlotDataC8.sTitle
                bHist = oPlotDataC8.bGraphTypeHistogram
                sXName = oPlotDataC8.sXAxisTitle
                sYName = oPlotDataC8.sYAxisTitle
                dXMaximum = oPlotDataC8.dMaxX
                dXMinimum = oPlotDataC8.dMinX
                dYMaximum = oPlotDataC8.dMaxY
                dYMinimum = oPlotDataC8.dMinY

                ReDim XData(oPlotDataC8.dXData.Length - 1)
                ReDim YData(oPlotDataC8.dYData.Length - 1)
                XData = oPlotDataC8.dXData
                YData = oPlotDataC8.dYData
                sTimeUn = oPlotDataC8.sTimeUnitsX
                sBaseXUn = oPlotDataC8.sBaseUnitsX
                sBaseYUn = oPlotDataC8.sBaseUnitsY
                SbaseYunMkr = oPlotDataC8.sBaseUnitsYMkr


                bShowPts = oPlotDataC8.bShowPoints
                bShowLns = oPlotDataC8.bShowLines

                bHist2 = oPlotDataC8.bGraphTypeHistogram2
                bHist3 = oPlotDataC8.bGraphTypeHistogram3

                sYName2 = oPlotDataC8.sYAxisTitle2
                sYName3 = oPlotDataC8.sYAxisTitle3

                dXMaximum2 = oPlotDataC8.dMaxX2
                dXMinimum2 = oPlotDataC8.dMinX2
                dYMaximum2 = oPlotDataC8.dMaxY2
                dYMinimum2 = oPlotDataC8.dMinY2

                dXMaximum3 = oPlotDataC8.dMaxX3
                dXMinimum3 = oPlotDataC8.dMinX3
                dYMaximum3 = oPlotDataC8.dMaxY3
                dYMinimum3 = oPlotDataC8.dMinY3


                ReDim XData2(oPlotDataC8.dXData2.Length - 1)
                ReDim YData2(oPlotDataC8.dYData2.Length - 1)
                XData2 = oPlotDataC8.dXData2
                ' In PlotReducedDataCompare, the Y scale for trace 2 comes from YData2 alone.
                ' Stored dYData2 of 1, 9 and 3 gives MaxYScale2 9 and MinYScale2 1, whatever
                ' dMaxY2 and dMinY2 hold.
                YData2 = oPlotDataC8.dYData2

                ReDim XData3(oPlotDataC8.dXData3.Length - 1)
                ReDim YData3(oPlotDataC8.dYData3.Length - 1)
                XData3 = oPlotDataC8.dXData3
                YData3 = oPlotDataC8.dYData3

                sBaseYUn2 = oPlotDataC8.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC8.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC8.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC8.sBaseUnitsYMkr3

                bActive1 = oPlotDataC8.bActive1

                bActive2 = oPlotDataC8.bActive2
                bActive3 = oPlotDataC8.bActive3

            ' Slot 9 is reached with oPlotCurrentCompare 10, and its chart is stored in oPlot9C.
            Case 9

                sTitle = oPlotDataC9.sTitle
                bHist = oPlotDataC9.bGraphTypeHistogram
                sXName = oPlotDataC9.sXAxisTitle
                sYName = oPlotDataC9.sYAxisTitle
                dXMaximum = oPlotDataC9.dMaxX
                dXMinimum = oPlotDataC9.dMinX
                dYMaximum = oPlotDataC9.dMaxY
                dYMinimum = oPlotDataC9.dMinY

                ReDim XData(oPlotDataC9.dXData.Length - 1)
                ReDim YData(oPlotDataC9.dYData.Length - 1)
                XData = oPlotDataC9.dXData
                YData = oPlotDataC9.dYData
                sTimeUn = oPlotDataC9.sTimeUnitsX
                sBaseXUn = oPlotDataC9.sBaseUnitsX
                sBaseYUn = oPlotDataC9.sBaseUnitsY
                SbaseYunMkr = oPlotDataC9.sBaseUnitsYMkr


                bShowPts = oPlotDataC9.bShowPoints
                bShowLns = oPlotDataC9.bShowLines

                bHist2 = oPlotDataC9.bGraphTypeHistogram2
                bHist3 = oPlotDataC9.bGraphTypeHistogram3

                sYName2 = oPlotDataC9.sYAxisTitle2
                sYName3 = oPlotDataC9.sYAxisTitle3

                dXMaximum2 = oPlotDataC9.dMaxX2
                dXMinimum2 = oPlotDataC9.dMinX2
                dYMaximum2 = oPlotDataC9.dMaxY2
                dYMinimum2 = oPlotDataC9.dMinY2

                dXMaximum3 = oPlotDataC9.dMaxX3
                dXMinimum3 = oPlotDataC9.dMinX3
                dYMaximum3 = oPlotDataC9.dMaxY3
                dYMinimum3 = oPlotDataC9.dMinY3


                ReDim XData2(oPlotDataC9.dXData2.Length - 1)
                ReDim YData2(oPlotDataC9.dYData2.Length - 1)
                XData2 = oPlotDataC9.dXData2
                YData2 = oPlotDataC9.dYData2

                ReDim XData3(oPlotDataC9.dXData3.Length - 1)
                ReDim YData3(oPlotDataC9.dYData3.Length - 1)
                XData3 = oPlotDataC9.dXData3
                YData3 = oPlotDataC9.dYData3

                sBaseYUn2 = oPlotDataC9.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC9.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC9.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC9.sBaseUnitsYMkr3

                bActive1 = oPlotDataC9.bActive1

                bActive2 = oPlotDataC9.bActive2
                bActive3 = oPlotDataC9.bActive3

            ' Slot 10 is reached with oPlotCurrentCompare 11, and its chart is stored in oPlot10C.
            Case 10
                sTitle = oPlotDataC10.sTitle
                bHist = oPlotDataC10.bGraphTypeHistogram
                sXName = oPlotDataC10.sXAxisTitle
                sYName = oPlotDataC10.sYAxisTitle
                dXMaximum = oPlotDataC10.dMaxX
                dXMinimum = oPlotDataC10.dMinX
                dYMaximum = oPlotDataC10.dMaxY
                dYMinimum = oPlotDataC10.dMinY

                ' With slot 10 holding 0 X values and 500 Y values, XData comes back empty and
                ' YData comes back with 500 elements. PlotReducedDataCompare passes both to its
                ' chart as they are.
                ReDim XData(oPlotDataC10.dXData.Length - 1)
                ReDim YData(oPlotDataC10.dYData.Length - 1)
                XData = oPlotDataC10.dXData
                YData = oPlotDataC10.dYData
                sTimeUn = oPlotDataC10.sTimeUnitsX
                sBaseXUn = oPlotDataC10.sBaseUnitsX
                sBaseYUn = oPlotDataC10.sBaseUnitsY
                SbaseYunMkr = oPlotDataC10.sBaseUnitsYMkr


                bShowPts = oPlotDataC10.bShowPoints
                bShowLns = oPlotDataC10.bShowLines

                bHist2 = oPlotDataC10.bGraphTypeHistogram2
                bHist3 = oPlotDataC10.bGraphTypeHistogram3

                sYName2 = oPlotDataC10.sYAxisTitle2
                sYName3 = oPlotDataC10.sYAxisTitle3

                dXMaximum2 = oPlotDataC10.dMaxX2
                dXMinimum2 = oPlotDataC10.dMinX2
                dYMaximum2 = oPlotDataC10.dMaxY2
                dYMinimum2 = oPlotDataC10.dMinY2

                dXMaximum3 = oPlotDataC10.dMaxX3
                dXMinimum3 = oPlotDataC10.dMinX3
                dYMaximum3 = oPlotDataC10.dMaxY3
                dYMinimum3 = oPlotDataC10.dMinY3


                ReDim XData2(oPlotDataC10.dXData2.Length - 1)
                ReDim YData2(oPlotDataC10.dYData2.Length - 1)
                XData2 = oPlotDataC10.dXData2
                YData2 = oPlotDataC10.dYData2

                ReDim XData3(oPlotDataC10.dXData3.Length - 1)
                ReDim YData3(oPlotDataC10.dYData3.Length - 1)
                XData3 = oPlotDataC10.dXData3
                YData3 = oPlotDataC10.dYData3

                sBaseYUn2 = oPlotDataC10.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC10.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC10.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC10.sBaseUnitsYMkr3

                bActive1 = oPlotDataC10.bActive1

                bActive2 = oPlotDataC10.bActive2
                bActive3 = oPlotDataC10.bActive3

            ' Slot 11 is reached with oPlotCurrentCompare 12, and its chart is stored in oPlot11C.
            Case 11
                sTitle = oPlotDataC11.sTitle
                bHist = oPlotDataC11.bGraphTypeHistogram
                sXName = oPlotDataC11.sXAxisTitle
                sYName = oPlotDataC11.sYAxisTitle
                dXMaximum = oPlotDataC11.dMaxX
                dXMinimum = oPlotDataC11.dMinX
                dYMaximum = oPlotDataC11.dMaxY
                dYMinimum = oPlotDataC11.dMinY

                ReDim XData(oPlotDataC11.dXData.Length - 1)
                ReDim YData(oPlotDataC11.dYData.Length - 1)
                XData = oPlotDataC11.dXData
                YData = oPlotDataC11.dYData
                sTimeUn = oPlotDataC11.sTimeUnitsX
                sBaseXUn = oPlotDataC11.sBaseUnitsX
                sBaseYUn = oPlotDataC11.sBaseUnitsY
                SbaseYunMkr = oPlotDataC11.sBaseUnitsYMkr


                bShowPts = oPlotDataC11.bShowPoints
                bShowLns = oPlotDataC11.bShowLines

                bHist2 = oPlotDataC11.bGraphTypeHistogram2
                bHist3 = oPlotDataC11.bGraphTypeHistogram3

                sYName2 = oPlotDataC11.sYAxisTitle2
                sYName3 = oPlotDataC11.sYAxisTitle3

                dXMaximum2 = oPlotDataC11.dMaxX2
                dXMinimum2 = oPlotDataC11.dMinX2
                dYMaximum2 = oPlotDataC11.dMaxY2
                dYMinimum2 = oPlotDataC11.dMinY2

                dXMaximum3 = oPlotDataC11.dMaxX3
                dXMinimum3 = oPlotDataC11.dMinX3
                dYMaximum3 = oPlotDataC11.dMaxY3
                dYMinimum3 = oPlotDataC11.dMinY3


                ReDim XData2(oPlotDataC11.dXData2.Length - 1)
                ReDim YData2(oPlotDataC11.dYData2.Length - 1)
                XData2 = oPlotDataC11.dXData2
                YData2 = oPlotDataC11.dYData2

                ReDim XData3(oPlotDataC11.dXData3.Length - 1)
                ReDim YData3(oPlotDataC11.dYData3.Length - 1)
                XData3 = oPlotDataC11.dXData3
                YData3 = oPlotDataC11.dYData3

                sBaseYUn2 = oPlotDataC11.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC11.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC11.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC11.sBaseUnitsYMkr3

                bActive1 = oPlotDataC11.bActive1

                bActive2 = oPlotDataC11.bActive2
                bActive3 = oPlotDataC11.bActive3

            ' Slot 12 is reached with oPlotCurrentCompare 13, and its chart is stored in oPlot12C.
            Case 12
                sTitle = oPlotDataC12.sTitle
                bHist = oPlotDataC12.bGraphTypeHistogram
                sXName = oPlotDataC12.sXAxisTitle
                sYName = oPlotDataC12.sYAxisTitle
                dXMaximum = oPlotDataC12.dMaxX
                dXMinimum = oPlotDataC12.dMinX
                dYMaximum = oPlotDataC12.dMaxY
                dYMinimum = oPlotDataC12.dMinY

                ReDim XData(oPlotDataC12.dXData.Length - 1)
                ReDim YData(oPlotDataC12.dYData.Length - 1)
                XData = oPlotDataC12.dXData
                YData = oPlotDataC12.dYData
                ' sTimeUn is the first of the eight unit strings in the parameter list, so
                ' PlotReducedDataCompare receives it in sAddendum1. Inserting or reordering a unit
                ' parameter would shift which addendum each string lands in.
                sTimeUn = oPlotDataC12.sTimeUnitsX
                sBaseXUn = oPlotDataC12.sBaseUnitsX
                sBaseYUn = oPlotDataC12.sBaseUnitsY
                SbaseYunMkr = oPlotDataC12.sBaseUnitsYMkr


                bShowPts = oPlotDataC12.bShowPoints
                bShowLns = oPlotDataC12.bShowLines

                bHist2 = oPlotDataC12.bGraphTypeHistogram2
                bHist3 = oPlotDataC12.bGraphTypeHistogram3

                sYName2 = oPlotDataC12.sYAxisTitle2
                sYName3 = oPlotDataC12.sYAxisTitle3

                dXMaximum2 = oPlotDataC12.dMaxX2
                dXMinimum2 = oPlotDataC12.dMinX2
                dYMaximum2 = oPlotDataC12.dMaxY2
                dYMinimum2 = oPlotDataC12.dMinY2

                dXMaximum3 = oPlotDataC12.dMaxX3
                dXMinimum3 = oPlotDataC12.dMinX3
                dYMaximum3 = oPlotDataC12.dMaxY3
                dYMinimum3 = oPlotDataC12.dMinY3


                ReDim XData2(oPlotDataC12.dXData2.Length - 1)
                ReDim YData2(oPlotDataC12.dYData2.Length - 1)
                XData2 = oPlotDataC12.dXData2
                YData2 = oPlotDataC12.dYData2

                ReDim XData3(oPlotDataC12.dXData3.Length - 1)
                ReDim YData3(oPlotDataC12.dYData3.Length - 1)
                XData3 = oPlotDataC12.dXData3
                YData3 = oPlotDataC12.dYData3

                sBaseYUn2 = oPlotDataC12.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC12.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC12.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC12.sBaseUnitsYMkr3

                bActive1 = oPlotDataC12.bActive1

                bActive2 = oPlotDataC12.bActive2
                bActive3 = oPlotDataC12.bActive3

            ' Slot 13 is reached with oPlotCurrentCompare 14, and its chart is stored in oPlot13C.
            Case 13
                sTitle = oPlotDataC13.sTitle
                bHist = oPlotDataC13.bGraphTypeHistogram
                sXName = oPlotDataC13.sXAxisTitle
                sYName = oPlotDataC13.sYAxisTitle
                dXMaximum = oPlotDataC13.dMaxX
                dXMinimum = oPlotDataC13.dMinX
                dYMaximum = oPlotDataC13.dMaxY
                dYMinimum = oPlotDataC13.dMinY

                ReDim XData(oPlotDataC13.dXData.Length - 1)
                ReDim YData(oPlotDataC13.dYData.Length - 1)
                XData = oPlotDataC13.dXData
                YData = oPlotDataC13.dYData
                sTimeUn = oPlotDataC13.sTimeUnitsX
                sBaseXUn = oPlotDataC13.sBaseUnitsX
                sBaseYUn = oPlotDataC13.sBaseUnitsY
                SbaseYunMkr = oPlotDataC13.sBaseUnitsYMkr


                bShowPts = oPlotDataC13.bShowPoints
                bShowLns = oPlotDataC13.bShowLines

                bHist2 = oPlotDataC13.bGraphTypeHistogram2
                bHist3 = oPlotDataC13.bGraphTypeHistogram3

                sYName2 = oPlotDataC13.sYAxisTitle2
                sYName3 = oPlotDataC13.sYAxisTitle3

                dXMaximum2 = oPlotDataC13.dMaxX2
                dXMinimum2 = oPlotDataC13.dMinX2
                dYMaximum2 = oPlotDataC13.dMaxY2
                dYMinimum2 = oPlotDataC13.dMinY2

                dXMaximum3 = oPlotDataC13.dMaxX3
                dXMinimum3 = oPlotDataC13.dMinX3
                dYMaximum3 = oPlotDataC13.dMaxY3
                dYMinimum3 = oPlotDataC13.dMinY3


                ReDim XData2(oPlotDataC13.dXData2.Length - 1)
                ReDim YData2(oPlotDataC13.dYData2.Length - 1)
                XData2 = oPlotDataC13.dXData2
                YData2 = oPlotDataC13.dYData2

                ReDim XData3(oPlotDataC13.dXData3.Length - 1)
                ReDim YData3(oPlotDataC13.dYData3.Length - 1)
                XData3 = oPlotDataC13.dXData3
                YData3 = oPlotDataC13.dYData3

                sBaseYUn2 = oPlotDataC13.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC13.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC13.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC13.sBaseUnitsYMkr3

                bActive1 = oPlotDataC13.bActive1

                bActive2 = oPlotDataC13.bActive2
                bActive3 = oPlotDataC13.bActive3

            ' Slot 14 is reached with oPlotCurrentCompare 15, and its chart is stored in oPlot14C.
            Case 14
                sTitle = oPlotDataC14.sTitle
                bHist = oPlotDataC14.bGraphTypeHistogram
                sXName = oPlotDataC14.sXAxisTitle
                sYName = oPlotDataC14.sYAxisTitle
                dXMaximum = oPlotDataC14.dMaxX
                dXMinimum = oPlotDataC14.dMinX
                dYMaximum = oPlotDataC14.dMaxY
                dYMinimum = oPlotDataC14.dMinY

                ReDim XData(oPlotDataC14.dXData.Length - 1)
                ReDim YData(oPlotDataC14.dYData.Length - 1)
                XData = oPlotDataC14.dXData
                YData = oPlotDataC14.dYData
                sTimeUn = oPlotDataC14.sTimeUnitsX
                sBaseXUn = oPlotDataC14.sBaseUnitsX
                sBaseYUn = oPlotDataC14.sBaseUnitsY
                SbaseYunMkr = oPlotDataC14.sBaseUnitsYMkr


                bShowPts = oPlotDataC14.bShowPoints
                bShowLns = oPlotDataC14.bShowLines

                bHist2 = oPlotDataC14.bGraphTypeHistogram2
                bHist3 = oPlotDataC14.bGraphTypeHistogram3

                sYName2 = oPlotDataC14.sYAxisTitle2
                sYName3 = oPlotDataC14.sYAxisTitle3

                dXMaximum2 = oPlotDataC14.dMaxX2
                dXMinimum2 = oPlotDataC14.dMinX2
                dYMaximum2 = oPlotDataC14.dMaxY2
                dYMinimum2 = oPlotDataC14.dMinY2

                dXMaximum3 = oPlotDataC14.dMaxX3
                dXMinimum3 = oPlotDataC14.dMinX3
                dYMaximum3 = oPlotDataC14.dMaxY3
                dYMinimum3 = oPlotDataC14.dMinY3


                ReDim XData2(oPlotDataC14.dXData2.Length - 1)
                ReDim YData2(oPlotDataC14.dYData2.Length - 1)
                XData2 = oPlotDataC14.dXData2
                YData2 = oPlotDataC14.dYData2

                ReDim XData3(oPlotDataC14.dXData3.Length - 1)
                ReDim YData3(oPlotDataC14.dYData3.Length - 1)
                XData3 = oPlotDataC14.dXData3
                YData3 = oPlotDataC14.dYData3

                sBaseYUn2 = oPlotDataC14.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC14.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC14.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC14.sBaseUnitsYMkr3

                ' Take a slot 14 with bActive1 True and the other two flags False.
                ' PlotReducedDataCompare still receives and assigns all three array pairs and
                ' their scales, and only the chart's bActive flags differ.
                bActive1 = oPlotDataC14.bActive1

                bActive2 = oPlotDataC14.bActive2
                bActive3 = oPlotDataC14.bActive3

            ' Slot 15 is reached with oPlotCurrentCompare 16, and its chart is stored in oPlot15C.
            Case 15
                sTitle = oPlotDataC15.sTitle
                bHist = oPlotDataC15.bGraphTypeHistogram
                sXName = oPlotDataC15.sXAxisTitle
                sYName = oPlotDataC15.sYAxisTitle
                dXMaximum = oPlotDataC15.dMaxX
                dXMinimum = oPlotDataC15.dMinX
                dYMaximum = oPlotDataC15.dMaxY
                dYMinimum = oPlotDataC15.dMinY

                ReDim XData(oPlotDataC15.dXData.Length - 1)
                ReDim YData(oPlotDataC15.dYData.Length - 1)
                XData = oPlotDataC15.dXData
                YData = oPlotDataC15.dYData
                sTimeUn = oPlotDataC15.sTimeUnitsX
                sBaseXUn = oPlotDataC15.sBaseUnitsX
                sBaseYUn = oPlotDataC15.sBaseUnitsY
                SbaseYunMkr = oPlotDataC15.sBaseUnitsYMkr


                bShowPts = oPlotDataC15.bShowPoints
                bShowLns = oPlotDataC15.bShowLines

                bHist2 = oPlotDataC15.bGraphTypeHistogram2
                bHist3 = oPlotDataC15.bGraphTypeHistogram3

                sYName2 = oPlotDataC15.sYAxisTitle2
                sYName3 = oPlotDataC15.sYAxisTitle3

                dXMaximum2 = oPlotDataC15.dMaxX2
                dXMinimum2 = oPlotDataC15.dMinX2
                dYMaximum2 = oPlotDataC15.dMaxY2
                dYMinimum2 = oPlotDataC15.dMinY2

                dXMaximum3 = oPlotDataC15.dMaxX3
                dXMinimum3 = oPlotDataC15.dMinX3
                dYMaximum3 = oPlotDataC15.dMaxY3
                dYMinimum3 = oPlotDataC15.dMinY3


                ReDim XData2(oPlotDataC15.dXData2.Length - 1)
                ReDim YData2(oPlotDataC15.dYData2.Length - 1)
                XData2 = oPlotDataC15.dXData2
                YData2 = oPlotDataC15.dYData2

                ReDim XData3(oPlotDataC15.dXData3.Length - 1)
                ReDim YData3(oPlotDataC15.dYData3.Length - 1)
                XData3 = oPlotDataC15.dXData3
                YData3 = oPlotDataC15.dYData3

                sBaseYUn2 = oPlotDataC15.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC15.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC15.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC15.sBaseUnitsYMkr3

                bActive1 = oPlotDataC15.bActive1

                bActive2 = oPlotDataC15.bActive2
                bActive3 = oPlotDataC15.bActive3

            ' Slot 16 is reached with oPlotCurrentCompare 17, and its chart is stored in oPlot16C.
            Case 16
                sTitle = oPlotDataC16.sTitle
                bHist = oPlotDataC16.bGraphTypeHistogram
                sXName = oPlotDataC16.sXAxisTitle
                sYName = oPlotDataC16.sYAxisTitle
                dXMaximum = oPlotDataC16.dMaxX
                dXMinimum = oPlotDataC16.dMinX
                dYMaximum = oPlotDataC16.dMaxY
                dYMinimum = oPlotDataC16.dMinY

                ReDim XData(oPlotDataC16.dXData.Length - 1)
                ReDim YData(oPlotDataC16.dYData.Length - 1)
                XData = oPlotDataC16.dXData
                YData = oPlotDataC16.dYData
                sTimeUn = oPlotDataC16.sTimeUnitsX
                sBaseXUn = oPlotDataC16.sBaseUnitsX
                sBaseYUn = oPlotDataC16.sBaseUnitsY
                SbaseYunMkr = oPlotDataC16.sBaseUnitsYMkr


                ' A slot 16 with bShowPoints True and bShowLines False leads
                ' PlotReducedDataCompare to call ShowPoints and HideLines on its chart.
                bShowPts = oPlotDataC16.bShowPoints
                bShowLns = oPlotDataC16.bShowLines

                bHist2 = oPlotDataC16.bGraphTypeHistogram2
                bHist3 = oPlotDataC16.bGraphTypeHistogram3

                sYName2 = oPlotDataC16.sYAxisTitle2
                sYName3 = oPlotDataC16.sYAxisTitle3

                dXMaximum2 = oPlotDataC16.dMaxX2
                dXMinimum2 = oPlotDataC16.dMinX2
                dYMaximum2 = oPlotDataC16.dMaxY2
                dYMinimum2 = oPlotDataC16.dMinY2

                dXMaximum3 = oPlotDataC16.dMaxX3
                dXMinimum3 = oPlotDataC16.dMinX3
                dYMaximum3 = oPlotDataC16.dMaxY3
                dYMinimum3 = oPlotDataC16.dMinY3


                ReDim XData2(oPlotDataC16.dXData2.Length - 1)
                ReDim YData2(oPlotDataC16.dYData2.Length - 1)
                XData2 = oPlotDataC16.dXData2
                YData2 = oPlotDataC16.dYData2

                ReDim XData3(oPlotDataC16.dXData3.Length - 1)
                ReDim YData3(oPlotDataC16.dYData3.Length - 1)
                XData3 = oPlotDataC16.dXData3
                YData3 = oPlotDataC16.dYData3

                sBaseYUn2 = oPlotDataC16.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC16.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC16.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC16.sBaseUnitsYMkr3

                bActive1 = oPlotDataC16.bActive1

                bActive2 = oPlotDataC16.bActive2
                bActive3 = oPlotDataC16.bActive3

            ' Slot 17 is reached with oPlotCurrentCompare 18, and its chart is stored in oPlot17C.
            Case 17
                sTitle = oPlotDataC17.sTitle
                bHist = oPlotDataC17.bGraphTypeHistogram
                sXName = oPlotDataC17.sXAxisTitle
                sYName = oPlotDataC17.sYAxisTitle
                dXMaximum = oPlotDataC17.dMaxX
                dXMinimum = oPlotDataC17.dMinX
                dYMaximum = oPlotDataC17.dMaxY
                dYMinimum = oPlotDataC17.dMinY

                ReDim XData(oPlotDataC17.dXData.Length - 1)
                ReDim YData(oPlotDataC17.dYData.Length - 1)
                XData = oPlotDataC17.dXData
                YData = oPlotDataC17.dYData
                sTimeUn = oPlotDataC17.sTimeUnitsX
                sBaseXUn = oPlotDataC17.sBaseUnitsX
                sBaseYUn = oPlotDataC17.sBaseUnitsY
                SbaseYunMkr = oPlotDataC17.sBaseUnitsYMkr


                bShowPts = oPlotDataC17.bShowPoints
                bShowLns = oPlotDataC17.bShowLines

                bHist2 = oPlotDataC17.bGraphTypeHistogram2
                bHist3 = oPlotDataC17.bGraphTypeHistogram3

                sYName2 = oPlotDataC17.sYAxisTitle2
                sYName3 = oPlotDataC17.sYAxisTitle3

                dXMaximum2 = oPlotDataC17.dMaxX2
                dXMinimum2 = oPlotDataC17.dMinX2
                dYMaximum2 = oPlotDataC17.dMaxY2
                dYMinimum2 = oPlotDataC17.dMinY2

                dXMaximum3 = oPlotDataC17.dMaxX3
                dXMinimum3 = oPlotDataC17.dMinX3
                dYMaximum3 = oPlotDataC17.dMaxY3
                dYMinimum3 = oPlotDataC17.dMinY3


                ReDim XData2(oPlotDataC17.dXData2.Length - 1)
                ReDim YData2(oPlotDataC17.dYData2.Length - 1)
                XData2 = oPlotDataC17.dXData2
                YData2 = oPlotDataC17.dYData2

                ReDim XData3(oPlotDataC17.dXData3.Length - 1)
                ReDim YData3(oPlotDataC17.dYData3.Length - 1)
                XData3 = oPlotDataC17.dXData3
                YData3 = oPlotDataC17.dYData3

                sBaseYUn2 = oPlotDataC17.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC17.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC17.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC17.sBaseUnitsYMkr3

                bActive1 = oPlotDataC17.bActive1

                bActive2 = oPlotDataC17.bActive2
                bActive3 = oPlotDataC17.bActive3

            ' Slot 18 is reached with oPlotCurrentCompare 19, and its chart is stored in oPlot18C.
            Case 18
                sTitle = oPlotDataC18.sTitle
                ' In a slot 18 with only bGraphTypeHistogram2 True, PlotReducedDataCompare sets
                ' GraphTypeHistogram2 True and GraphTypeHistogram1 and GraphTypeHistogram3 False.
                bHist = oPlotDataC18.bGraphTypeHistogram
                sXName = oPlotDataC18.sXAxisTitle
                sYName = oPlotDataC18.sYAxisTitle
                dXMaximum = oPlotDataC18.dMaxX
                dXMinimum = oPlotDataC18.dMinX
                dYMaximum = oPlotDataC18.dMaxY
                dYMinimum = oPlotDataC18.dMinY

                ReDim XData(oPlotDataC18.dXData.Length - 1)
                ReDim YData(oPlotDataC18.dYData.Length - 1)
                XData = oPlotDataC18.dXData
                YData = oPlotDataC18.dYData
                sTimeUn = oPlotDataC18.sTimeUnitsX
                sBaseXUn = oPlotDataC18.sBaseUnitsX
                sBaseYUn = oPlotDataC18.sBaseUnitsY
                SbaseYunMkr = oPlotDataC18.sBaseUnitsYMkr


                bShowPts = oPlotDataC18.bShowPoints
                bShowLns = oPlotDataC18.bShowLines

                bHist2 = oPlotDataC18.bGraphTypeHistogram2
                bHist3 = oPlotDataC18.bGraphTypeHistogram3

                sYName2 = oPlotDataC18.sYAxisTitle2
                sYName3 = oPlotDataC18.sYAxisTitle3

                dXMaximum2 = oPlotDataC18.dMaxX2
                dXMinimum2 = oPlotDataC18.dMinX2
                dYMaximum2 = oPlotDataC18.dMaxY2
                dYMinimum2 = oPlotDataC18.dMinY2

                dXMaximum3 = oPlotDataC18.dMaxX3
                dXMinimum3 = oPlotDataC18.dMinX3
                dYMaximum3 = oPlotDataC18.dMaxY3
                dYMinimum3 = oPlotDataC18.dMinY3


                ReDim XData2(oPlotDataC18.dXData2.Length - 1)
                ReDim YData2(oPlotDataC18.dYData2.Length - 1)
                XData2 = oPlotDataC18.dXData2
                YData2 = oPlotDataC18.dYData2

                ReDim XData3(oPlotDataC18.dXData3.Length - 1)
                ReDim YData3(oPlotDataC18.dYData3.Length - 1)
                XData3 = oPlotDataC18.dXData3
                YData3 = oPlotDataC18.dYData3

                sBaseYUn2 = oPlotDataC18.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC18.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC18.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC18.sBaseUnitsYMkr3

                bActive1 = oPlotDataC18.bActive1

                bActive2 = oPlotDataC18.bActive2
                bActive3 = oPlotDataC18.bActive3

            ' Slot 19 is reached with oPlotCurrentCompare 20, and its chart is stored in oPlot19C.
            Case 19
                sTitle = oPlotDataC19.sTitle
                bHist = oPlotDataC19.bGraphTypeHistogram
                sXName = oPlotDataC19.sXAxisTitle
                sYName = oPlotDataC19.sYAxisTitle
                dXMaximum = oPlotDataC19.dMaxX
                dXMinimum = oPlotDataC19.dMinX
                dYMaximum = oPlotDataC19.dMaxY
                dYMinimum = oPlotDataC19.dMinY

                ReDim XData(oPlotDataC19.dXData.Length - 1)
                ReDim YData(oPlotDataC19.dYData.Length - 1)
                XData = oPlotDataC19.dXData
                YData = oPlotDataC19.dYData
                sTimeUn = oPlotDataC19.sTimeUnitsX
                sBaseXUn = oPlotDataC19.sBaseUnitsX
                sBaseYUn = oPlotDataC19.sBaseUnitsY
                SbaseYunMkr = oPlotDataC19.sBaseUnitsYMkr


                bShowPts = oPlotDataC19.bShowPoints
                bShowLns = oPlotDataC19.bShowLines

                bHist2 = oPlotDataC19.bGraphTypeHistogram2
                bHist3 = oPlotDataC19.bGraphTypeHistogram3

                sYName2 = oPlotDataC19.sYAxisTitle2
                sYName3 = oPlotDataC19.sYAxisTitle3

                dXMaximum2 = oPlotDataC19.dMaxX2
                dXMinimum2 = oPlotDataC19.dMinX2
                dYMaximum2 = oPlotDataC19.dMaxY2
                dYMinimum2 = oPlotDataC19.dMinY2

                dXMaximum3 = oPlotDataC19.dMaxX3
                dXMinimum3 = oPlotDataC19.dMinX3
                dYMaximum3 = oPlotDataC19.dMaxY3
                dYMinimum3 = oPlotDataC19.dMinY3


                ReDim XData2(oPlotDataC19.dXData2.Length - 1)
                ReDim YData2(oPlotDataC19.dYData2.Length - 1)
                XData2 = oPlotDataC19.dXData2
                YData2 = oPlotDataC19.dYData2

                ReDim XData3(oPlotDataC19.dXData3.Length - 1)
                ReDim YData3(oPlotDataC19.dYData3.Length - 1)
                XData3 = oPlotDataC19.dXData3
                YData3 = oPlotDataC19.dYData3

                sBaseYUn2 = oPlotDataC19.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC19.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC19.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC19.sBaseUnitsYMkr3

                bActive1 = oPlotDataC19.bActive1

                bActive2 = oPlotDataC19.bActive2
                bActive3 = oPlotDataC19.bActive3

            ' Slot 20 is the highest number handled. A caller that allows more slots gets no
            ' outputs assigned for the extra numbers, as noted at the Select.
            Case 20
                ' This case is reached when oPlotCurrentCompare is 21. PlotReducedDataCompare then
                ' stores the chart in oPlot20C, its highest slot field.
                sTitle = oPlotDataC20.sTitle
                bHist = oPlotDataC20.bGraphTypeHistogram
                sXName = oPlotDataC20.sXAxisTitle
                sYName = oPlotDataC20.sYAxisTitle
                dXMaximum = oPlotDataC20.dMaxX
                dXMinimum = oPlotDataC20.dMinX
                dYMaximum = oPlotDataC20.dMaxY
                dYMinimum = oPlotDataC20.dMinY

                ' The Length rule holds here as well: a slot 20 array of length 0 becomes an empty
                ' output array, and a Nothing array throws.
                ReDim XData(oPlotDataC20.dXData.Length - 1)
                ReDim YData(oPlotDataC20.dYData.Length - 1)
                XData = oPlotDataC20.dXData
                YData = oPlotDataC20.dYData
                sTimeUn = oPlotDataC20.sTimeUnitsX
                sBaseXUn = oPlotDataC20.sBaseUnitsX
                sBaseYUn = oPlotDataC20.sBaseUnitsY
                SbaseYunMkr = oPlotDataC20.sBaseUnitsYMkr


                bShowPts = oPlotDataC20.bShowPoints
                bShowLns = oPlotDataC20.bShowLines

                bHist2 = oPlotDataC20.bGraphTypeHistogram2
                bHist3 = oPlotDataC20.bGraphTypeHistogram3

                sYName2 = oPlotDataC20.sYAxisTitle2
                sYName3 = oPlotDataC20.sYAxisTitle3

                dXMaximum2 = oPlotDataC20.dMaxX2
                dXMinimum2 = oPlotDataC20.dMinX2
                dYMaximum2 = oPlotDataC20.dMaxY2
                dYMinimum2 = oPlotDataC20.dMinY2

                dXMaximum3 = oPlotDataC20.dMaxX3
                dXMinimum3 = oPlotDataC20.dMinX3
                dYMaximum3 = oPlotDataC20.dMaxY3
                dYMinimum3 = oPlotDataC20.dMinY3


                ReDim XData2(oPlotDataC20.dXData2.Length - 1)
                ReDim YData2(oPlotDataC20.dYData2.Length - 1)
                XData2 = oPlotDataC20.dXData2
                YData2 = oPlotDataC20.dYData2

                ReDim XData3(oPlotDataC20.dXData3.Length - 1)
                ReDim YData3(oPlotDataC20.dYData3.Length - 1)
                XData3 = oPlotDataC20.dXData3
                YData3 = oPlotDataC20.dYData3

                sBaseYUn2 = oPlotDataC20.sBaseUnitsY2
                SBaseYUnMKR2 = oPlotDataC20.sBaseUnitsYMkr2
                sBaseYUn3 = oPlotDataC20.sBaseUnitsY3
                SBaseYUnMKR3 = oPlotDataC20.sBaseUnitsYMkr3

                ' These are the last assignments of the method. After them every one of the 39
                ' outputs reflects slot 20.
                bActive1 = oPlotDataC20.bActive1
                bActive2 = oPlotDataC20.bActive2
                bActive3 = oPlotDataC20.bActive3
        End Select
    End Sub


End Class

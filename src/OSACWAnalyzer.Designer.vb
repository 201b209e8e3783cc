<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OSACWAnalyzer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ResCntLbl As System.Windows.Forms.Label
    Friend WithEvents ResLbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ModSelectBtn As System.Windows.Forms.RadioButton
    Friend WithEvents FreqSelectBtn As System.Windows.Forms.RadioButton
    Friend WithEvents TimingSelectBtn As System.Windows.Forms.RadioButton
    Friend WithEvents FirstPulseControl As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResBox0 As System.Windows.Forms.RichTextBox
    Friend WithEvents ParameterBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ModThreshAdj As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MarginAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SmoothAdjust As System.Windows.Forms.NumericUpDown
    Friend WithEvents MeasSelectBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents MeasSelectBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents MeasSelectBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents MeasSelectBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents MeasSelectBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Res5Box As System.Windows.Forms.RichTextBox
    Friend WithEvents Res4Box As System.Windows.Forms.RichTextBox
    Friend WithEvents Res3Box As System.Windows.Forms.RichTextBox
    Friend WithEvents Res2Box As System.Windows.Forms.RichTextBox
    Friend WithEvents Res1Box As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents EngUnits As System.Windows.Forms.RadioButton
    Friend WithEvents NumUnits As System.Windows.Forms.RadioButton
    Friend WithEvents PulseCountLbl As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ScreenCapBtn As System.Windows.Forms.Button
    Friend WithEvents OverallBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PASProcess As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusDisplay As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PulseDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeakAmplitudeRFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PeakAmplitudeDetectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvergeFrequencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartFrequencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EndFrequencyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyDeviationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudeDroopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyExcursionMHzuSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RiseTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FallTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiplePulseParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TraceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PWVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRIVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RiseTimeVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FallTimeVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRFVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyAverageVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyDeviationVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyExcursionVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudePeakVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudeDroopVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PWHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRIHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RiseTimeHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FallTimeHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PRFHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyAvgHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyStartHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyStopHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyDeviationHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyExcursionHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AmplitudePeakHistogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchResultsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowParameterAdjustmentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatSelectBtn As System.Windows.Forms.RadioButton
    Friend WithEvents oBWProcess As System.ComponentModel.BackgroundWorker
    Friend WithEvents SaveFileDialogbmp As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FrequencyModulationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChannelLbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RF4Btn As System.Windows.Forms.RadioButton
    Friend WithEvents RF2Btn As System.Windows.Forms.RadioButton
    Friend WithEvents RF3Btn As System.Windows.Forms.RadioButton
    Friend WithEvents RF1Btn As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FrequencyDevMarginVsTimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CWGraphsShowBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CWThresholdSet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ClearAllPlotWindowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfirmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClosePlotsBtn As System.Windows.Forms.Button
    Friend WithEvents UserSelectBtn As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

End Class

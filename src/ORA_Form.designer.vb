Partial Class ORA
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Public myAcquire As New AcquireNormal
    Public myAcquireCont As New AcquireNormal
    Public myAcqSegmented As New AcquireSegmented

    Private del As New dPlotData(AddressOf PlotData)
    Private delCW As New dPlotDataCW(AddressOf PlotDataCW)
    Private delMod As New dUpdateModelData(AddressOf GetCurrentStatus)

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

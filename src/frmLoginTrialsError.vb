' Shows login trials for a chosen date range: on load the form adds the configured data source
' password to its connection, and OK refills the report table from the adapter. Any error is only
' shown in a message box.
Imports Utilities
Imports Common
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Public Class frmLoginTrialsError
    Inherits frmGeneralForm

    Private Sub frmLoginTrialsError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This runs once per form load, so the password is appended only once.
            cnPririnor.ConnectionString += ";password=" + Common.clsCommon.SystemSettings.DataSourcePassword
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Fill adds rows to what is already there, so clearing keeps earlier results out.
            dsReports.cmnLoginTrials.Clear()
            ' Dropping the time makes the range start at midnight of the from-day.
            daRep.SelectCommand.Parameters("@Date").Value = Me.dtFromDate.Value.Date
            ' BETWEEN takes both ends, so the to-day counts up to its last instant that a datetime
            ' holds (23:59:59.997).
            daRep.SelectCommand.Parameters("@ToDate").Value = dtUpToDate.Value.Date.AddDays(1).AddMilliseconds(-3)
            daRep.Fill(dsReports.cmnLoginTrials)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class

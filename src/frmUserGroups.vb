' A data-entry form for user groups, built on the shared data-entry base form. On load it adds the
' data source password to the connection string and translates the form when the current language
' is English. It then gives the base class its adapter, dataset, connection and navigation
' procedure names, and shows the first record.
Imports System.Data.SqlClient
Imports Common.clsCommon
Partial Public Class frmUserGroups
    Inherits Common.frmDataEntry

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private ClsL As New Utilities.clsLanguage
    Const FrmID As Int16 = 4
    Private Sub frmUserGroups_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' This must run before MoveFirst, which opens the connection through the base class.
            cnPririnor.ConnectionString &= ";password=" & SystemSettings.DataSourcePassword
            If SystemSettings.CurentLanguage = Utilities.clsLanguage.Language.English Then
                ClsL.CurrentLanguage = SystemSettings.CurentLanguage
                ClsL.SystemNo = 20000
                ClsL.CurrentForm = FrmID
                ClsL.Convert(Me, False)
                ' These are set after Convert, so they replace whatever Tag values Convert left.
                txtBankNameAr.Tag = "Insert Group Name In Arabic"
                txtBankNamEn.Tag = "Insert Group Name In English"
            End If

            TableName = "cmnUserGroups_select"
            DataAdapter = daUserGroups
            DataSet = dsUserGroups
            Connection = cnPririnor
            MoveFirstProcedure = "cmnUserGroups_MoveFirst"
            MovePreviousProcedure = "cmnUserGroups_MovePrevious"
            MoveNextProcedure = "cmnUserGroups_MoveNext"
            MoveLastProcedure = "cmnUserGroups_MoveLast"
            DataSourceTableName = "cmnUserGroups"
            IdFieldName = "id"
            ' This comes last because navigation depends on every name assigned above.
            MoveFirst()
        Catch Ex As Exception
            ' Any error, including one during translation, skips the remaining setup and is only
            ' shown as a message.
            MessageBox.Show(Ex.Message)
        End Try
    End Sub


End Class

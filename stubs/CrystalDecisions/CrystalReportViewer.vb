' Stands in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms). A plain
' stand-in, not a renderer: it shows the report's formula values as labels above the rows of
' the report's table in a read-only grid.

Imports CrystalDecisions.CrystalReports.Engine

Namespace Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private m_ReportSource As Object
        Private m_DisplayGroupTree As Boolean = True
        Private m_ActiveViewIndex As Integer = -1

        Private ReadOnly pnlFormulas As New System.Windows.Forms.FlowLayoutPanel()
        Private ReadOnly grdRows As New System.Windows.Forms.DataGridView()

        Public Sub New()
            MyBase.New()
            grdRows.Dock = System.Windows.Forms.DockStyle.Fill
            grdRows.ReadOnly = True
            grdRows.AllowUserToAddRows = False
            grdRows.AllowUserToDeleteRows = False
            grdRows.Name = "grdRows"
            pnlFormulas.Dock = System.Windows.Forms.DockStyle.Top
            pnlFormulas.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
            pnlFormulas.WrapContents = False
            pnlFormulas.AutoSize = True
            pnlFormulas.Name = "pnlFormulas"
            ' Docking lays out the last added control first, so the labels take the top and the
            ' grid fills the rest.
            Me.Controls.Add(grdRows)
            Me.Controls.Add(pnlFormulas)
        End Sub

        ''' <summary>
        ''' The report to show (a ReportDocument); Nothing shows an empty viewer. The report is
        ''' read when it is set, so set it after its data and formula fields.
        ''' </summary>
        Public Property ReportSource() As Object
            Get
                Return m_ReportSource
            End Get
            Set(ByVal value As Object)
                m_ReportSource = value
                ShowReport(TryCast(value, ReportDocument))
            End Set
        End Property

        ''' <summary>
        ''' Kept for the screens; the stand-in has no group tree.
        ''' </summary>
        Public Property DisplayGroupTree() As Boolean
            Get
                Return m_DisplayGroupTree
            End Get
            Set(ByVal value As Boolean)
                m_DisplayGroupTree = value
            End Set
        End Property

        ''' <summary>
        ''' Kept for the screens; the stand-in has one view.
        ''' </summary>
        Public Property ActiveViewIndex() As Integer
            Get
                Return m_ActiveViewIndex
            End Get
            Set(ByVal value As Integer)
                m_ActiveViewIndex = value
            End Set
        End Property

        Private Sub ShowReport(ByVal report As ReportDocument)
            pnlFormulas.Controls.Clear()
            grdRows.DataSource = Nothing
            If report Is Nothing Then Return
            For Each field As FormulaFieldDefinition In report.DataDefinition.FormulaFields.Items
                Dim lbl As New System.Windows.Forms.Label()
                lbl.AutoSize = True
                lbl.UseMnemonic = False
                lbl.Name = "lbl" & field.Name
                lbl.Text = FormulaValue(field.Text)
                pnlFormulas.Controls.Add(lbl)
            Next
            If report.Database.Tables.Items.Count > 0 Then
                grdRows.DataSource = report.Database.Tables.Items(0).Data
            End If
        End Sub

        ''' <summary>
        ''' The value of a string-literal formula: the text without its surrounding single quotes,
        ''' a doubled quote inside read as one.
        ''' </summary>
        Private Shared Function FormulaValue(ByVal text As String) As String
            If text.Length >= 2 AndAlso text.StartsWith("'") AndAlso text.EndsWith("'") Then
                Return text.Substring(1, text.Length - 2).Replace("''", "'")
            End If
            Return text
        End Function

    End Class

End Namespace

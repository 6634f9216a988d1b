Partial Class frmDataEntry
    Inherits Common.frmGeneralForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer generated code
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tbrRecord = New System.Windows.Forms.ToolStrip
        Me.tbnNew = New System.Windows.Forms.ToolStripButton
        Me.tbnSave = New System.Windows.Forms.ToolStripButton
        Me.tbnDelete = New System.Windows.Forms.ToolStripButton
        Me.tbnFirst = New System.Windows.Forms.ToolStripButton
        Me.tbnPrevious = New System.Windows.Forms.ToolStripButton
        Me.tbnNext = New System.Windows.Forms.ToolStripButton
        Me.tbnLast = New System.Windows.Forms.ToolStripButton
        Me.tbnBrowse = New System.Windows.Forms.ToolStripButton
        Me.tbnPrint = New System.Windows.Forms.ToolStripButton
        Me.tbrRecord.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbrRecord
        '
        Me.tbrRecord.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbrRecord.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tbrRecord.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbnNew, Me.tbnSave, Me.tbnDelete, Me.tbnFirst, Me.tbnPrevious, Me.tbnNext, Me.tbnLast, Me.tbnBrowse, Me.tbnPrint})
        Me.tbrRecord.Location = New System.Drawing.Point(0, 0)
        Me.tbrRecord.Name = "tbrRecord"
        Me.tbrRecord.Size = New System.Drawing.Size(385, 25)
        Me.tbrRecord.TabIndex = 0
        '
        'tbnNew
        '
        Me.tbnNew.Name = "tbnNew"
        Me.tbnNew.Text = "جديد"
        '
        'tbnSave
        '
        Me.tbnSave.Name = "tbnSave"
        Me.tbnSave.Text = "حفظ"
        '
        'tbnDelete
        '
        Me.tbnDelete.Name = "tbnDelete"
        Me.tbnDelete.Text = "حذف"
        '
        'tbnFirst
        '
        Me.tbnFirst.Name = "tbnFirst"
        Me.tbnFirst.Text = "|<"
        Me.tbnFirst.ToolTipText = "الأول"
        '
        'tbnPrevious
        '
        Me.tbnPrevious.Name = "tbnPrevious"
        Me.tbnPrevious.Text = "<"
        Me.tbnPrevious.ToolTipText = "السابق"
        '
        'tbnNext
        '
        Me.tbnNext.Name = "tbnNext"
        Me.tbnNext.Text = ">"
        Me.tbnNext.ToolTipText = "التالي"
        '
        'tbnLast
        '
        Me.tbnLast.Name = "tbnLast"
        Me.tbnLast.Text = ">|"
        Me.tbnLast.ToolTipText = "الأخير"
        '
        'tbnBrowse
        '
        Me.tbnBrowse.Name = "tbnBrowse"
        Me.tbnBrowse.Text = "بحث"
        '
        'tbnPrint
        '
        Me.tbnPrint.Name = "tbnPrint"
        Me.tbnPrint.Text = "طباعة"
        '
        'frmDataEntry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(385, 112)
        Me.Controls.Add(Me.tbrRecord)
        Me.Name = "frmDataEntry"
        Me.tbrRecord.ResumeLayout(False)
        Me.tbrRecord.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents tbrRecord As System.Windows.Forms.ToolStrip
    Private WithEvents tbnNew As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnSave As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnDelete As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnFirst As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnPrevious As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnNext As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnLast As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnBrowse As System.Windows.Forms.ToolStripButton
    Private WithEvents tbnPrint As System.Windows.Forms.ToolStripButton

End Class

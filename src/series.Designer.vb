<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class series
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstSeriesInd = New System.Windows.Forms.ListBox
        Me.lstSeries = New System.Windows.Forms.ListBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.lstDesignsInd = New System.Windows.Forms.ListBox
        Me.lstDesigns = New System.Windows.Forms.ListBox
        Me.lblCBDescr = New System.Windows.Forms.Label
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstRowId = New System.Windows.Forms.ListBox
        Me.cmdNewSeries = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstSeriesInd
        '
        Me.lstSeriesInd.FormattingEnabled = True
        Me.lstSeriesInd.Location = New System.Drawing.Point(251, 282)
        Me.lstSeriesInd.Name = "lstSeriesInd"
        Me.lstSeriesInd.Size = New System.Drawing.Size(53, 17)
        Me.lstSeriesInd.TabIndex = 16
        Me.lstSeriesInd.Visible = False
        '
        'lstSeries
        '
        Me.lstSeries.FormattingEnabled = True
        Me.lstSeries.Location = New System.Drawing.Point(12, 12)
        Me.lstSeries.Name = "lstSeries"
        Me.lstSeries.Size = New System.Drawing.Size(292, 264)
        Me.lstSeries.TabIndex = 15
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(323, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(534, 264)
        Me.DataGridView1.TabIndex = 17
        '
        'lstDesignsInd
        '
        Me.lstDesignsInd.FormattingEnabled = True
        Me.lstDesignsInd.Location = New System.Drawing.Point(511, 499)
        Me.lstDesignsInd.Name = "lstDesignsInd"
        Me.lstDesignsInd.Size = New System.Drawing.Size(53, 17)
        Me.lstDesignsInd.TabIndex = 19
        Me.lstDesignsInd.Visible = False
        '
        'lstDesigns
        '
        Me.lstDesigns.FormattingEnabled = True
        Me.lstDesigns.Location = New System.Drawing.Point(323, 346)
        Me.lstDesigns.Name = "lstDesigns"
        Me.lstDesigns.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstDesigns.Size = New System.Drawing.Size(273, 147)
        Me.lstDesigns.TabIndex = 18
        '
        'lblCBDescr
        '
        Me.lblCBDescr.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCBDescr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.lblCBDescr.Location = New System.Drawing.Point(323, 322)
        Me.lblCBDescr.Name = "lblCBDescr"
        Me.lblCBDescr.Size = New System.Drawing.Size(232, 21)
        Me.lblCBDescr.TabIndex = 20
        Me.lblCBDescr.Text = "ΕΠΙΤΡΕΠΤΕΣ ΚΑΤΑΣΚΕΥΕΣ"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(106, 399)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(181, 71)
        Me.cmdUpdate.TabIndex = 21
        Me.cmdUpdate.Text = "ΕΝΗΜΕΡΩΣΗ ΕΠΙΤΡΕΠΤΩΝ ΚΑΤΑΣΚΕΥΩΝ"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(161, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 322)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(292, 21)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "ΣΥΝΔΕΣΗ ΣΕΙΡΩΝ ΜΕ ΚΑΤΑΣΚΕΥΕΣ"
        '
        'lstRowId
        '
        Me.lstRowId.FormattingEnabled = True
        Me.lstRowId.Location = New System.Drawing.Point(323, 499)
        Me.lstRowId.Name = "lstRowId"
        Me.lstRowId.Size = New System.Drawing.Size(53, 17)
        Me.lstRowId.TabIndex = 24
        Me.lstRowId.Visible = False
        '
        'cmdNewSeries
        '
        Me.cmdNewSeries.Location = New System.Drawing.Point(12, 282)
        Me.cmdNewSeries.Name = "cmdNewSeries"
        Me.cmdNewSeries.Size = New System.Drawing.Size(75, 23)
        Me.cmdNewSeries.TabIndex = 25
        Me.cmdNewSeries.Text = "Νέα Σειρά"
        Me.cmdNewSeries.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(119, 282)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(116, 23)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Διαγραφή σειράς"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'series
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(878, 550)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdNewSeries)
        Me.Controls.Add(Me.lstRowId)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.lblCBDescr)
        Me.Controls.Add(Me.lstDesignsInd)
        Me.Controls.Add(Me.lstDesigns)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lstSeriesInd)
        Me.Controls.Add(Me.lstSeries)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "series"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "series"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstSeriesInd As System.Windows.Forms.ListBox
    Friend WithEvents lstSeries As System.Windows.Forms.ListBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lstDesignsInd As System.Windows.Forms.ListBox
    Friend WithEvents lstDesigns As System.Windows.Forms.ListBox
    Friend WithEvents lblCBDescr As System.Windows.Forms.Label
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstRowId As System.Windows.Forms.ListBox
    Friend WithEvents cmdNewSeries As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class

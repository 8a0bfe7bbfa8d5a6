<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormations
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFormations))
    Me.cmboCountry = New System.Windows.Forms.ComboBox()
    Me.lblSelection = New System.Windows.Forms.Label()
    Me.lblFormations = New System.Windows.Forms.Label()
    Me.lblCountry = New System.Windows.Forms.Label()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.lblOR = New System.Windows.Forms.Label()
    Me.btnClearFormation = New System.Windows.Forms.Button()
    Me.btnExportFormation = New System.Windows.Forms.Button()
    Me.btnFilterView = New System.Windows.Forms.Button()
    Me.cmboGeolBasin = New System.Windows.Forms.ComboBox()
    Me.cmboGeogArea = New System.Windows.Forms.ComboBox()
    Me.lblGeolBasin = New System.Windows.Forms.Label()
    Me.lblGeogArea = New System.Windows.Forms.Label()
    Me.lblFormationName = New System.Windows.Forms.Label()
    Me.cmboFormationName = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.lblStoreUnits = New System.Windows.Forms.Label()
    Me.cmboStoreUnits = New System.Windows.Forms.ComboBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'cmboCountry
    '
    Me.cmboCountry.FormattingEnabled = True
    Me.cmboCountry.Location = New System.Drawing.Point(60, 40)
    Me.cmboCountry.Name = "cmboCountry"
    Me.cmboCountry.Size = New System.Drawing.Size(210, 21)
    Me.cmboCountry.Sorted = True
    Me.cmboCountry.TabIndex = 0
    '
    'lblSelection
    '
    Me.lblSelection.AutoSize = True
    Me.lblSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblSelection.Location = New System.Drawing.Point(12, 19)
    Me.lblSelection.Name = "lblSelection"
    Me.lblSelection.Size = New System.Drawing.Size(418, 20)
    Me.lblSelection.TabIndex = 1
    Me.lblSelection.Text = "Please choose from the options below to make a selection"
    '
    'lblFormations
    '
    Me.lblFormations.AutoSize = True
    Me.lblFormations.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFormations.ForeColor = System.Drawing.Color.Blue
    Me.lblFormations.Location = New System.Drawing.Point(7, 7)
    Me.lblFormations.Name = "lblFormations"
    Me.lblFormations.Size = New System.Drawing.Size(124, 19)
    Me.lblFormations.TabIndex = 2
    Me.lblFormations.Text = "Area of interest"
    '
    'lblCountry
    '
    Me.lblCountry.AutoSize = True
    Me.lblCountry.Location = New System.Drawing.Point(11, 43)
    Me.lblCountry.Name = "lblCountry"
    Me.lblCountry.Size = New System.Drawing.Size(43, 13)
    Me.lblCountry.TabIndex = 3
    Me.lblCountry.Text = "Country"
    '
    'Panel1
    '
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.Panel1.Controls.Add(Me.lblOR)
    Me.Panel1.Controls.Add(Me.btnClearFormation)
    Me.Panel1.Controls.Add(Me.btnExportFormation)
    Me.Panel1.Controls.Add(Me.btnFilterView)
    Me.Panel1.Controls.Add(Me.cmboGeolBasin)
    Me.Panel1.Controls.Add(Me.cmboGeogArea)
    Me.Panel1.Controls.Add(Me.lblGeolBasin)
    Me.Panel1.Controls.Add(Me.lblGeogArea)
    Me.Panel1.Controls.Add(Me.lblFormationName)
    Me.Panel1.Controls.Add(Me.cmboFormationName)
    Me.Panel1.Controls.Add(Me.lblCountry)
    Me.Panel1.Controls.Add(Me.lblFormations)
    Me.Panel1.Controls.Add(Me.cmboCountry)
    Me.Panel1.Location = New System.Drawing.Point(5, 50)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(610, 177)
    Me.Panel1.TabIndex = 4
    '
    'lblOR
    '
    Me.lblOR.AutoSize = True
    Me.lblOR.Enabled = False
    Me.lblOR.Location = New System.Drawing.Point(278, 95)
    Me.lblOR.Name = "lblOR"
    Me.lblOR.Size = New System.Drawing.Size(23, 13)
    Me.lblOR.TabIndex = 13
    Me.lblOR.Text = "OR"
    '
    'btnClearFormation
    '
    Me.btnClearFormation.Location = New System.Drawing.Point(396, 142)
    Me.btnClearFormation.Name = "btnClearFormation"
    Me.btnClearFormation.Size = New System.Drawing.Size(150, 22)
    Me.btnClearFormation.TabIndex = 12
    Me.btnClearFormation.Text = "Clear Formation Filters"
    Me.btnClearFormation.UseVisualStyleBackColor = True
    '
    'btnExportFormation
    '
    Me.btnExportFormation.Enabled = False
    Me.btnExportFormation.Location = New System.Drawing.Point(132, 129)
    Me.btnExportFormation.Name = "btnExportFormation"
    Me.btnExportFormation.Size = New System.Drawing.Size(101, 39)
    Me.btnExportFormation.TabIndex = 11
    Me.btnExportFormation.Text = "Export selected formation data"
    Me.btnExportFormation.UseVisualStyleBackColor = True
    '
    'btnFilterView
    '
    Me.btnFilterView.Enabled = False
    Me.btnFilterView.Location = New System.Drawing.Point(14, 129)
    Me.btnFilterView.Name = "btnFilterView"
    Me.btnFilterView.Size = New System.Drawing.Size(96, 39)
    Me.btnFilterView.TabIndex = 10
    Me.btnFilterView.Text = "filter and view selection on map"
    Me.btnFilterView.UseVisualStyleBackColor = True
    '
    'cmboGeolBasin
    '
    Me.cmboGeolBasin.Enabled = False
    Me.cmboGeolBasin.FormattingEnabled = True
    Me.cmboGeolBasin.Location = New System.Drawing.Point(396, 111)
    Me.cmboGeolBasin.Name = "cmboGeolBasin"
    Me.cmboGeolBasin.Size = New System.Drawing.Size(184, 21)
    Me.cmboGeolBasin.TabIndex = 9
    '
    'cmboGeogArea
    '
    Me.cmboGeogArea.Enabled = False
    Me.cmboGeogArea.FormattingEnabled = True
    Me.cmboGeogArea.Location = New System.Drawing.Point(396, 78)
    Me.cmboGeogArea.Name = "cmboGeogArea"
    Me.cmboGeogArea.Size = New System.Drawing.Size(184, 21)
    Me.cmboGeogArea.TabIndex = 8
    '
    'lblGeolBasin
    '
    Me.lblGeolBasin.AutoSize = True
    Me.lblGeolBasin.Enabled = False
    Me.lblGeolBasin.Location = New System.Drawing.Point(298, 108)
    Me.lblGeolBasin.Name = "lblGeolBasin"
    Me.lblGeolBasin.Size = New System.Drawing.Size(86, 13)
    Me.lblGeolBasin.TabIndex = 7
    Me.lblGeolBasin.Text = "Geological Basin"
    '
    'lblGeogArea
    '
    Me.lblGeogArea.AutoSize = True
    Me.lblGeogArea.Enabled = False
    Me.lblGeogArea.Location = New System.Drawing.Point(298, 77)
    Me.lblGeogArea.Name = "lblGeogArea"
    Me.lblGeogArea.Size = New System.Drawing.Size(87, 13)
    Me.lblGeogArea.TabIndex = 6
    Me.lblGeogArea.Text = "Geographic Area"
    '
    'lblFormationName
    '
    Me.lblFormationName.AutoSize = True
    Me.lblFormationName.Enabled = False
    Me.lblFormationName.Location = New System.Drawing.Point(298, 44)
    Me.lblFormationName.Name = "lblFormationName"
    Me.lblFormationName.Size = New System.Drawing.Size(84, 13)
    Me.lblFormationName.TabIndex = 5
    Me.lblFormationName.Text = "Formation Name"
    '
    'cmboFormationName
    '
    Me.cmboFormationName.Enabled = False
    Me.cmboFormationName.FormattingEnabled = True
    Me.cmboFormationName.Location = New System.Drawing.Point(396, 43)
    Me.cmboFormationName.Name = "cmboFormationName"
    Me.cmboFormationName.Size = New System.Drawing.Size(184, 21)
    Me.cmboFormationName.TabIndex = 4
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(12, 10)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(269, 65)
    Me.Label1.TabIndex = 5
    Me.Label1.Text = resources.GetString("Label1.Text")
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.lblStoreUnits)
    Me.Panel2.Controls.Add(Me.cmboStoreUnits)
    Me.Panel2.Controls.Add(Me.Label2)
    Me.Panel2.Controls.Add(Me.Label1)
    Me.Panel2.Location = New System.Drawing.Point(5, 239)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(337, 256)
    Me.Panel2.TabIndex = 6
    '
    'lblStoreUnits
    '
    Me.lblStoreUnits.AutoSize = True
    Me.lblStoreUnits.Location = New System.Drawing.Point(12, 130)
    Me.lblStoreUnits.Name = "lblStoreUnits"
    Me.lblStoreUnits.Size = New System.Drawing.Size(71, 13)
    Me.lblStoreUnits.TabIndex = 8
    Me.lblStoreUnits.Text = "Storage Units"
    '
    'cmboStoreUnits
    '
    Me.cmboStoreUnits.FormattingEnabled = True
    Me.cmboStoreUnits.Location = New System.Drawing.Point(92, 127)
    Me.cmboStoreUnits.Name = "cmboStoreUnits"
    Me.cmboStoreUnits.Size = New System.Drawing.Size(189, 21)
    Me.cmboStoreUnits.TabIndex = 7
    '
    'Label2
    '
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(12, 89)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(229, 32)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "Select a storage unit or leave blank to view all storage units related to the for" & _
        "mation filters "
    '
    'frmFormations
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(657, 538)
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.lblSelection)
    Me.Name = "frmFormations"
    Me.Text = "Filter and Export Data"
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents cmboCountry As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents lblFormations As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOR As System.Windows.Forms.Label
    Friend WithEvents btnClearFormation As System.Windows.Forms.Button
    Friend WithEvents btnExportFormation As System.Windows.Forms.Button
    Friend WithEvents btnFilterView As System.Windows.Forms.Button
    Friend WithEvents cmboGeolBasin As System.Windows.Forms.ComboBox
    Friend WithEvents cmboGeogArea As System.Windows.Forms.ComboBox
    Friend WithEvents lblGeolBasin As System.Windows.Forms.Label
    Friend WithEvents lblGeogArea As System.Windows.Forms.Label
    Friend WithEvents lblFormationName As System.Windows.Forms.Label
    Friend WithEvents cmboFormationName As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblStoreUnits As System.Windows.Forms.Label
    Friend WithEvents cmboStoreUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class

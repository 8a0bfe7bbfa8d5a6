<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Storage_TypeForm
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
        Me.lblStoragetype = New System.Windows.Forms.Label
        Me.rdFormations = New System.Windows.Forms.RadioButton
        Me.rdStorageUnits = New System.Windows.Forms.RadioButton
        Me.rdDaughterUnits = New System.Windows.Forms.RadioButton
        Me.GrpBoxStorageType = New System.Windows.Forms.GroupBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GrpBoxStorageType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStoragetype
        '
        Me.lblStoragetype.AutoSize = True
        Me.lblStoragetype.Location = New System.Drawing.Point(12, 26)
        Me.lblStoragetype.Name = "lblStoragetype"
        Me.lblStoragetype.Size = New System.Drawing.Size(266, 13)
        Me.lblStoragetype.TabIndex = 0
        Me.lblStoragetype.Text = "Please select which level of data you wish to work with"
        '
        'rdFormations
        '
        Me.rdFormations.AutoSize = True
        Me.rdFormations.Location = New System.Drawing.Point(7, 19)
        Me.rdFormations.Name = "rdFormations"
        Me.rdFormations.Size = New System.Drawing.Size(76, 17)
        Me.rdFormations.TabIndex = 0
        Me.rdFormations.TabStop = True
        Me.rdFormations.Text = "Formations"
        Me.rdFormations.UseVisualStyleBackColor = True
        '
        'rdStorageUnits
        '
        Me.rdStorageUnits.AutoSize = True
        Me.rdStorageUnits.Location = New System.Drawing.Point(7, 42)
        Me.rdStorageUnits.Name = "rdStorageUnits"
        Me.rdStorageUnits.Size = New System.Drawing.Size(89, 17)
        Me.rdStorageUnits.TabIndex = 1
        Me.rdStorageUnits.TabStop = True
        Me.rdStorageUnits.Text = "Storage Units"
        Me.rdStorageUnits.UseVisualStyleBackColor = True
        '
        'rdDaughterUnits
        '
        Me.rdDaughterUnits.AutoSize = True
        Me.rdDaughterUnits.Location = New System.Drawing.Point(7, 65)
        Me.rdDaughterUnits.Name = "rdDaughterUnits"
        Me.rdDaughterUnits.Size = New System.Drawing.Size(96, 17)
        Me.rdDaughterUnits.TabIndex = 2
        Me.rdDaughterUnits.TabStop = True
        Me.rdDaughterUnits.Text = "Daughter Units"
        Me.rdDaughterUnits.UseVisualStyleBackColor = True
        '
        'GrpBoxStorageType
        '
        Me.GrpBoxStorageType.Controls.Add(Me.rdDaughterUnits)
        Me.GrpBoxStorageType.Controls.Add(Me.rdStorageUnits)
        Me.GrpBoxStorageType.Controls.Add(Me.rdFormations)
        Me.GrpBoxStorageType.Location = New System.Drawing.Point(17, 57)
        Me.GrpBoxStorageType.Name = "GrpBoxStorageType"
        Me.GrpBoxStorageType.Size = New System.Drawing.Size(138, 100)
        Me.GrpBoxStorageType.TabIndex = 1
        Me.GrpBoxStorageType.TabStop = False
        Me.GrpBoxStorageType.Text = "Storage Type"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(193, 59)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(65, 35)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(194, 113)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(65, 35)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Storage_TypeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 176)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GrpBoxStorageType)
        Me.Controls.Add(Me.lblStoragetype)
        Me.Name = "Storage_TypeForm"
        Me.Text = "Storage_TypeForm"
        Me.GrpBoxStorageType.ResumeLayout(False)
        Me.GrpBoxStorageType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStoragetype As System.Windows.Forms.Label
    Friend WithEvents rdFormations As System.Windows.Forms.RadioButton
    Friend WithEvents rdStorageUnits As System.Windows.Forms.RadioButton
    Friend WithEvents rdDaughterUnits As System.Windows.Forms.RadioButton
    Friend WithEvents GrpBoxStorageType As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class

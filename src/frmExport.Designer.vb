<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExport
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkFormations = New System.Windows.Forms.CheckBox()
        Me.chkStorageUnits = New System.Windows.Forms.CheckBox()
        Me.chkAquifDaughterUnits = New System.Windows.Forms.CheckBox()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblFormationsInfo = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkHCDaughterUnits = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You have selected the following CO2Stop data. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'chkFormations
        '
        Me.chkFormations.AutoSize = True
        Me.chkFormations.Enabled = False
        Me.chkFormations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFormations.ForeColor = System.Drawing.Color.Blue
        Me.chkFormations.Location = New System.Drawing.Point(12, 153)
        Me.chkFormations.Name = "chkFormations"
        Me.chkFormations.Size = New System.Drawing.Size(87, 17)
        Me.chkFormations.TabIndex = 1
        Me.chkFormations.Text = "Formations"
        Me.chkFormations.UseVisualStyleBackColor = True
        '
        'chkStorageUnits
        '
        Me.chkStorageUnits.AutoSize = True
        Me.chkStorageUnits.Enabled = False
        Me.chkStorageUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStorageUnits.ForeColor = System.Drawing.Color.Green
        Me.chkStorageUnits.Location = New System.Drawing.Point(12, 126)
        Me.chkStorageUnits.Name = "chkStorageUnits"
        Me.chkStorageUnits.Size = New System.Drawing.Size(103, 17)
        Me.chkStorageUnits.TabIndex = 2
        Me.chkStorageUnits.Text = "Storage Units"
        Me.chkStorageUnits.UseVisualStyleBackColor = True
        '
        'chkAquifDaughterUnits
        '
        Me.chkAquifDaughterUnits.AutoSize = True
        Me.chkAquifDaughterUnits.Enabled = False
        Me.chkAquifDaughterUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAquifDaughterUnits.ForeColor = System.Drawing.Color.Red
        Me.chkAquifDaughterUnits.Location = New System.Drawing.Point(12, 72)
        Me.chkAquifDaughterUnits.Name = "chkAquifDaughterUnits"
        Me.chkAquifDaughterUnits.Size = New System.Drawing.Size(155, 17)
        Me.chkAquifDaughterUnits.TabIndex = 3
        Me.chkAquifDaughterUnits.Text = "Aquifer Daughter Units"
        Me.chkAquifDaughterUnits.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(5, 223)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(97, 42)
        Me.btnExport.TabIndex = 4
        Me.btnExport.Text = "Export selected data"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(140, 224)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 40)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel export"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblFormationsInfo
        '
        Me.lblFormationsInfo.AutoSize = True
        Me.lblFormationsInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormationsInfo.Location = New System.Drawing.Point(2, 175)
        Me.lblFormationsInfo.Name = "lblFormationsInfo"
        Me.lblFormationsInfo.Size = New System.Drawing.Size(205, 26)
        Me.lblFormationsInfo.TabIndex = 6
        Me.lblFormationsInfo.Text = "(please note that formations data can't be " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "used in the externa" & _
            "l data interogation tool)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(216, 26)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Please select which data you wish to export " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(you can select more than one)"
        '
        'chkHCDaughterUnits
        '
        Me.chkHCDaughterUnits.AutoSize = True
        Me.chkHCDaughterUnits.Enabled = False
        Me.chkHCDaughterUnits.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHCDaughterUnits.ForeColor = System.Drawing.Color.Red
        Me.chkHCDaughterUnits.Location = New System.Drawing.Point(12, 99)
        Me.chkHCDaughterUnits.Name = "chkHCDaughterUnits"
        Me.chkHCDaughterUnits.Size = New System.Drawing.Size(218, 17)
        Me.chkHCDaughterUnits.TabIndex = 8
        Me.chkHCDaughterUnits.Text = "Hydrocarbon Field Daughter Units"
        Me.chkHCDaughterUnits.UseVisualStyleBackColor = True
        '
        'frmExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 287)
        Me.Controls.Add(Me.chkHCDaughterUnits)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblFormationsInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.chkAquifDaughterUnits)
        Me.Controls.Add(Me.chkStorageUnits)
        Me.Controls.Add(Me.chkFormations)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmExport"
        Me.Text = "Export"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkFormations As System.Windows.Forms.CheckBox
    Friend WithEvents chkStorageUnits As System.Windows.Forms.CheckBox
    Friend WithEvents chkAquifDaughterUnits As System.Windows.Forms.CheckBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblFormationsInfo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkHCDaughterUnits As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RifleRange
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
        Me.components = New System.ComponentModel.Container
        Me.LblClue = New System.Windows.Forms.Label
        Me.Target1 = New System.Windows.Forms.Button
        Me.Target2 = New System.Windows.Forms.Button
        Me.Target3 = New System.Windows.Forms.Button
        Me.Target4 = New System.Windows.Forms.Button
        Me.TmrMove = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'LblClue
        '
        Me.LblClue.BackColor = System.Drawing.Color.Black
        Me.LblClue.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblClue.ForeColor = System.Drawing.Color.White
        Me.LblClue.Location = New System.Drawing.Point(0, 0)
        Me.LblClue.Name = "LblClue"
        Me.LblClue.Size = New System.Drawing.Size(589, 30)
        Me.LblClue.TabIndex = 0
        Me.LblClue.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Target1
        '
        Me.Target1.BackColor = System.Drawing.Color.Black
        Me.Target1.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Target1.FlatAppearance.BorderSize = 0
        Me.Target1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Target1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Target1.ForeColor = System.Drawing.Color.White
        Me.Target1.Location = New System.Drawing.Point(0, 60)
        Me.Target1.Name = "Target1"
        Me.Target1.Size = New System.Drawing.Size(144, 32)
        Me.Target1.TabIndex = 1
        Me.Target1.UseVisualStyleBackColor = False
        '
        'Target2
        '
        Me.Target2.BackColor = System.Drawing.Color.Black
        Me.Target2.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Target2.FlatAppearance.BorderSize = 0
        Me.Target2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Target2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Target2.ForeColor = System.Drawing.Color.White
        Me.Target2.Location = New System.Drawing.Point(150, 120)
        Me.Target2.Name = "Target2"
        Me.Target2.Size = New System.Drawing.Size(144, 32)
        Me.Target2.TabIndex = 2
        Me.Target2.UseVisualStyleBackColor = False
        '
        'Target3
        '
        Me.Target3.BackColor = System.Drawing.Color.Black
        Me.Target3.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Target3.FlatAppearance.BorderSize = 0
        Me.Target3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Target3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Target3.ForeColor = System.Drawing.Color.White
        Me.Target3.Location = New System.Drawing.Point(300, 180)
        Me.Target3.Name = "Target3"
        Me.Target3.Size = New System.Drawing.Size(144, 32)
        Me.Target3.TabIndex = 3
        Me.Target3.UseVisualStyleBackColor = False
        '
        'Target4
        '
        Me.Target4.BackColor = System.Drawing.Color.Black
        Me.Target4.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.Target4.FlatAppearance.BorderSize = 0
        Me.Target4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Target4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Target4.ForeColor = System.Drawing.Color.White
        Me.Target4.Location = New System.Drawing.Point(450, 240)
        Me.Target4.Name = "Target4"
        Me.Target4.Size = New System.Drawing.Size(144, 32)
        Me.Target4.TabIndex = 4
        Me.Target4.UseVisualStyleBackColor = False
        '
        'TmrMove
        '
        Me.TmrMove.Enabled = True
        Me.TmrMove.Interval = 50
        '
        'RifleRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(589, 324)
        Me.Controls.Add(Me.Target1)
        Me.Controls.Add(Me.Target2)
        Me.Controls.Add(Me.Target3)
        Me.Controls.Add(Me.Target4)
        Me.Controls.Add(Me.LblClue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "RifleRange"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Rifle Range! Hits:0 Misses:0"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblClue As System.Windows.Forms.Label
    Friend WithEvents Target1 As System.Windows.Forms.Button
    Friend WithEvents Target2 As System.Windows.Forms.Button
    Friend WithEvents Target3 As System.Windows.Forms.Button
    Friend WithEvents Target4 As System.Windows.Forms.Button
    Friend WithEvents TmrMove As System.Windows.Forms.Timer
End Class

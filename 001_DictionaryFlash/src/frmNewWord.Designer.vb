<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewWord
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
        Me.LblKanji = New System.Windows.Forms.Label()
        Me.TxtKanji = New System.Windows.Forms.TextBox()
        Me.LblKana = New System.Windows.Forms.Label()
        Me.TxtKana = New System.Windows.Forms.TextBox()
        Me.LblMeaning = New System.Windows.Forms.Label()
        Me.TxtMeaning = New System.Windows.Forms.TextBox()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LblKanji
        '
        Me.LblKanji.AutoSize = True
        Me.LblKanji.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblKanji.ForeColor = System.Drawing.Color.White
        Me.LblKanji.Location = New System.Drawing.Point(0, 4)
        Me.LblKanji.Name = "LblKanji"
        Me.LblKanji.TabIndex = 0
        Me.LblKanji.Text = "Kanji:"
        '
        'TxtKanji
        '
        Me.TxtKanji.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.TxtKanji.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtKanji.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKanji.ForeColor = System.Drawing.Color.White
        Me.TxtKanji.Location = New System.Drawing.Point(90, 4)
        Me.TxtKanji.Name = "TxtKanji"
        Me.TxtKanji.Size = New System.Drawing.Size(200, 31)
        Me.TxtKanji.TabIndex = 1
        '
        'LblKana
        '
        Me.LblKana.AutoSize = True
        Me.LblKana.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblKana.ForeColor = System.Drawing.Color.White
        Me.LblKana.Location = New System.Drawing.Point(0, 40)
        Me.LblKana.Name = "LblKana"
        Me.LblKana.TabIndex = 2
        Me.LblKana.Text = "Kana:"
        '
        'TxtKana
        '
        Me.TxtKana.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.TxtKana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtKana.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtKana.ForeColor = System.Drawing.Color.White
        Me.TxtKana.Location = New System.Drawing.Point(90, 40)
        Me.TxtKana.Name = "TxtKana"
        Me.TxtKana.Size = New System.Drawing.Size(200, 31)
        Me.TxtKana.TabIndex = 3
        '
        'LblMeaning
        '
        Me.LblMeaning.AutoSize = True
        Me.LblMeaning.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMeaning.ForeColor = System.Drawing.Color.White
        Me.LblMeaning.Location = New System.Drawing.Point(0, 76)
        Me.LblMeaning.Name = "LblMeaning"
        Me.LblMeaning.TabIndex = 4
        Me.LblMeaning.Text = "Meaning:"
        '
        'TxtMeaning
        '
        Me.TxtMeaning.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.TxtMeaning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMeaning.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMeaning.ForeColor = System.Drawing.Color.White
        Me.TxtMeaning.Location = New System.Drawing.Point(90, 76)
        Me.TxtMeaning.Name = "TxtMeaning"
        Me.TxtMeaning.Size = New System.Drawing.Size(260, 31)
        Me.TxtMeaning.TabIndex = 5
        '
        'BtnSave
        '
        Me.BtnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSave.ForeColor = System.Drawing.Color.White
        Me.BtnSave.Location = New System.Drawing.Point(296, 4)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(57, 46)
        Me.BtnSave.TabIndex = 6
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'frmNewWord
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(356, 112)
        Me.Controls.Add(Me.LblKanji)
        Me.Controls.Add(Me.TxtKanji)
        Me.Controls.Add(Me.LblKana)
        Me.Controls.Add(Me.TxtKana)
        Me.Controls.Add(Me.LblMeaning)
        Me.Controls.Add(Me.TxtMeaning)
        Me.Controls.Add(Me.BtnSave)
        Me.Name = "frmNewWord"
        Me.Text = "New Word"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblKanji As System.Windows.Forms.Label
    Friend WithEvents TxtKanji As System.Windows.Forms.TextBox
    Friend WithEvents LblKana As System.Windows.Forms.Label
    Friend WithEvents TxtKana As System.Windows.Forms.TextBox
    Friend WithEvents LblMeaning As System.Windows.Forms.Label
    Friend WithEvents TxtMeaning As System.Windows.Forms.TextBox
    Friend WithEvents BtnSave As System.Windows.Forms.Button
End Class

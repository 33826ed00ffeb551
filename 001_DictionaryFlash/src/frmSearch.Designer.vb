<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.BtnNameSearch = New System.Windows.Forms.Button()
        Me.btnClipBoard = New System.Windows.Forms.Button()
        Me.btnShow = New System.Windows.Forms.Button()
        Me.BtnEgSearch = New System.Windows.Forms.Button()
        Me.btnOnTop = New System.Windows.Forms.Button()
        Me.BtnAdd = New System.Windows.Forms.Button()
        Me.BtnFullSearch = New System.Windows.Forms.Button()
        Me.BtnSmartSearch = New System.Windows.Forms.Button()
        Me.LstResults = New System.Windows.Forms.ListBox()
        Me.TxtSearchFor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RtbAdvancedResults = New System.Windows.Forms.RichTextBox()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Timer2
        '
        Me.Timer2.Enabled = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Location = New System.Drawing.Point(4, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnNameSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnClipBoard)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnShow)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnEgSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnOnTop)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnFullSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.BtnSmartSearch)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LstResults)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TxtSearchFor)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Black
        Me.SplitContainer1.Panel2.Controls.Add(Me.RtbAdvancedResults)
        Me.SplitContainer1.Size = New System.Drawing.Size(687, 300)
        Me.SplitContainer1.SplitterDistance = 445
        Me.SplitContainer1.TabIndex = 11
        '
        'btnClipBoard
        '
        Me.btnClipBoard.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClipBoard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClipBoard.ForeColor = System.Drawing.Color.White
        Me.btnClipBoard.Location = New System.Drawing.Point(386, 98)
        Me.btnClipBoard.Name = "btnClipBoard"
        Me.btnClipBoard.Size = New System.Drawing.Size(57, 46)
        Me.btnClipBoard.TabIndex = 16
        Me.btnClipBoard.Text = "Copy"
        Me.btnClipBoard.UseVisualStyleBackColor = True
        '
        'btnShow
        '
        Me.btnShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShow.ForeColor = System.Drawing.Color.White
        Me.btnShow.Location = New System.Drawing.Point(386, 144)
        Me.btnShow.Name = "btnShow"
        Me.btnShow.Size = New System.Drawing.Size(57, 46)
        Me.btnShow.TabIndex = 17
        Me.btnShow.Text = "Show"
        Me.btnShow.UseVisualStyleBackColor = True
        '
        'BtnNameSearch
        '
        Me.BtnNameSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnNameSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnNameSearch.ForeColor = System.Drawing.Color.White
        Me.BtnNameSearch.Location = New System.Drawing.Point(386, 52)
        Me.BtnNameSearch.Name = "BtnNameSearch"
        Me.BtnNameSearch.Size = New System.Drawing.Size(57, 46)
        Me.BtnNameSearch.TabIndex = 21
        Me.BtnNameSearch.Text = "Name Search"
        Me.BtnNameSearch.UseVisualStyleBackColor = True
        '
        'BtnEgSearch
        '
        Me.BtnEgSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnEgSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnEgSearch.ForeColor = System.Drawing.Color.White
        Me.BtnEgSearch.Location = New System.Drawing.Point(386, 0)
        Me.BtnEgSearch.Name = "BtnEgSearch"
        Me.BtnEgSearch.Size = New System.Drawing.Size(57, 46)
        Me.BtnEgSearch.TabIndex = 20
        Me.BtnEgSearch.Text = "Eg Search"
        Me.BtnEgSearch.UseVisualStyleBackColor = True
        '
        'btnOnTop
        '
        Me.btnOnTop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOnTop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOnTop.ForeColor = System.Drawing.Color.White
        Me.btnOnTop.Location = New System.Drawing.Point(385, 191)
        Me.btnOnTop.Name = "btnOnTop"
        Me.btnOnTop.Size = New System.Drawing.Size(57, 46)
        Me.btnOnTop.TabIndex = 19
        Me.btnOnTop.Text = "Always On Top"
        Me.btnOnTop.UseVisualStyleBackColor = True
        '
        'BtnAdd
        '
        Me.BtnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnAdd.ForeColor = System.Drawing.Color.White
        Me.BtnAdd.Location = New System.Drawing.Point(385, 248)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(57, 46)
        Me.BtnAdd.TabIndex = 18
        Me.BtnAdd.Text = "Add To Wordlist"
        Me.BtnAdd.UseVisualStyleBackColor = True
        '
        'BtnFullSearch
        '
        Me.BtnFullSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnFullSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnFullSearch.ForeColor = System.Drawing.Color.White
        Me.BtnFullSearch.Location = New System.Drawing.Point(329, 0)
        Me.BtnFullSearch.Name = "BtnFullSearch"
        Me.BtnFullSearch.Size = New System.Drawing.Size(57, 46)
        Me.BtnFullSearch.TabIndex = 15
        Me.BtnFullSearch.Text = "Full Search"
        Me.BtnFullSearch.UseVisualStyleBackColor = True
        '
        'BtnSmartSearch
        '
        Me.BtnSmartSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSmartSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSmartSearch.ForeColor = System.Drawing.Color.White
        Me.BtnSmartSearch.Location = New System.Drawing.Point(271, 0)
        Me.BtnSmartSearch.Name = "BtnSmartSearch"
        Me.BtnSmartSearch.Size = New System.Drawing.Size(57, 46)
        Me.BtnSmartSearch.TabIndex = 14
        Me.BtnSmartSearch.Text = "Smart Search"
        Me.BtnSmartSearch.UseVisualStyleBackColor = True
        '
        'LstResults
        '
        Me.LstResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LstResults.BackColor = System.Drawing.Color.Black
        Me.LstResults.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LstResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstResults.ForeColor = System.Drawing.Color.White
        Me.LstResults.FormattingEnabled = True
        Me.LstResults.ItemHeight = 20
        Me.LstResults.Location = New System.Drawing.Point(4, 57)
        Me.LstResults.Name = "LstResults"
        Me.LstResults.Size = New System.Drawing.Size(376, 242)
        Me.LstResults.Sorted = True
        Me.LstResults.TabIndex = 13
        '
        'TxtSearchFor
        '
        Me.TxtSearchFor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSearchFor.BackColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer))
        Me.TxtSearchFor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSearchFor.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearchFor.ForeColor = System.Drawing.Color.White
        Me.TxtSearchFor.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TxtSearchFor.Location = New System.Drawing.Point(108, 4)
        Me.TxtSearchFor.Name = "TxtSearchFor"
        Me.TxtSearchFor.Size = New System.Drawing.Size(157, 31)
        Me.TxtSearchFor.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Search For:"
        '
        'RtbAdvancedResults
        '
        Me.RtbAdvancedResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RtbAdvancedResults.BackColor = System.Drawing.Color.Black
        Me.RtbAdvancedResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RtbAdvancedResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RtbAdvancedResults.ForeColor = System.Drawing.Color.White
        Me.RtbAdvancedResults.Location = New System.Drawing.Point(0, 0)
        Me.RtbAdvancedResults.Name = "RtbAdvancedResults"
        Me.RtbAdvancedResults.Size = New System.Drawing.Size(238, 304)
        Me.RtbAdvancedResults.TabIndex = 0
        Me.RtbAdvancedResults.Text = ""
        '
        'Timer3
        '
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(693, 307)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmSearch"
        Me.Text = "Search"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BtnNameSearch As System.Windows.Forms.Button
    Friend WithEvents btnClipBoard As System.Windows.Forms.Button
    Friend WithEvents btnShow As System.Windows.Forms.Button
    Friend WithEvents BtnEgSearch As System.Windows.Forms.Button
    Friend WithEvents btnOnTop As System.Windows.Forms.Button
    Friend WithEvents BtnAdd As System.Windows.Forms.Button
    Friend WithEvents BtnFullSearch As System.Windows.Forms.Button
    Friend WithEvents BtnSmartSearch As System.Windows.Forms.Button
    Friend WithEvents LstResults As System.Windows.Forms.ListBox
    Friend WithEvents TxtSearchFor As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RtbAdvancedResults As System.Windows.Forms.RichTextBox
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
End Class

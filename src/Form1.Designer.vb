<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.cboVersions = New System.Windows.Forms.ComboBox()
        Me.lblLastTape = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnDebug = New System.Windows.Forms.Button()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.lblLegislations = New System.Windows.Forms.Label()
        Me.lstLegislations = New System.Windows.Forms.ListBox()
        Me.lblClasses = New System.Windows.Forms.Label()
        Me.lstClasses = New System.Windows.Forms.ListBox()
        Me.lblIndex = New System.Windows.Forms.Label()
        Me.lstIndex = New System.Windows.Forms.ListBox()
        Me.lblAmendments = New System.Windows.Forms.Label()
        Me.lstAmendments = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'cboVersions
        '
        Me.cboVersions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVersions.Location = New System.Drawing.Point(12, 12)
        Me.cboVersions.Name = "cboVersions"
        Me.cboVersions.Size = New System.Drawing.Size(200, 28)
        Me.cboVersions.TabIndex = 0
        '
        'lblLastTape
        '
        Me.lblLastTape.AutoSize = True
        Me.lblLastTape.Location = New System.Drawing.Point(225, 8)
        Me.lblLastTape.Name = "lblLastTape"
        Me.lblLastTape.TabIndex = 1
        Me.lblLastTape.Text = ""
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(560, 10)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(100, 35)
        Me.btnOpen.TabIndex = 2
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnDebug
        '
        Me.btnDebug.Location = New System.Drawing.Point(666, 10)
        Me.btnDebug.Name = "btnDebug"
        Me.btnDebug.Size = New System.Drawing.Size(100, 35)
        Me.btnDebug.TabIndex = 3
        Me.btnDebug.Text = "Debug"
        Me.btnDebug.UseVisualStyleBackColor = True
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(772, 10)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(100, 35)
        Me.btnRegister.TabIndex = 4
        Me.btnRegister.Text = "Register"
        Me.btnRegister.UseVisualStyleBackColor = True
        '
        'lblLegislations
        '
        Me.lblLegislations.AutoSize = True
        Me.lblLegislations.Location = New System.Drawing.Point(12, 55)
        Me.lblLegislations.Name = "lblLegislations"
        Me.lblLegislations.TabIndex = 5
        Me.lblLegislations.Text = "Legislations"
        '
        'lstLegislations
        '
        Me.lstLegislations.Location = New System.Drawing.Point(12, 78)
        Me.lstLegislations.Name = "lstLegislations"
        Me.lstLegislations.Size = New System.Drawing.Size(560, 324)
        Me.lstLegislations.TabIndex = 6
        '
        'lblClasses
        '
        Me.lblClasses.AutoSize = True
        Me.lblClasses.Location = New System.Drawing.Point(584, 55)
        Me.lblClasses.Name = "lblClasses"
        Me.lblClasses.TabIndex = 7
        Me.lblClasses.Text = "Classes"
        '
        'lstClasses
        '
        Me.lstClasses.Location = New System.Drawing.Point(584, 78)
        Me.lstClasses.Name = "lstClasses"
        Me.lstClasses.Size = New System.Drawing.Size(288, 324)
        Me.lstClasses.TabIndex = 8
        '
        'lblIndex
        '
        Me.lblIndex.AutoSize = True
        Me.lblIndex.Location = New System.Drawing.Point(12, 412)
        Me.lblIndex.Name = "lblIndex"
        Me.lblIndex.TabIndex = 9
        Me.lblIndex.Text = "Index"
        '
        'lstIndex
        '
        Me.lstIndex.Location = New System.Drawing.Point(12, 435)
        Me.lstIndex.Name = "lstIndex"
        Me.lstIndex.Size = New System.Drawing.Size(426, 204)
        Me.lstIndex.TabIndex = 10
        '
        'lblAmendments
        '
        Me.lblAmendments.AutoSize = True
        Me.lblAmendments.Location = New System.Drawing.Point(446, 412)
        Me.lblAmendments.Name = "lblAmendments"
        Me.lblAmendments.TabIndex = 11
        Me.lblAmendments.Text = "Amendments"
        '
        'lstAmendments
        '
        Me.lstAmendments.Location = New System.Drawing.Point(446, 435)
        Me.lstAmendments.Name = "lstAmendments"
        Me.lstAmendments.Size = New System.Drawing.Size(426, 204)
        Me.lstAmendments.TabIndex = 12
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 651)
        Me.Controls.Add(Me.lstAmendments)
        Me.Controls.Add(Me.lblAmendments)
        Me.Controls.Add(Me.lstIndex)
        Me.Controls.Add(Me.lblIndex)
        Me.Controls.Add(Me.lstClasses)
        Me.Controls.Add(Me.lblClasses)
        Me.Controls.Add(Me.lstLegislations)
        Me.Controls.Add(Me.lblLegislations)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.btnDebug)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.lblLastTape)
        Me.Controls.Add(Me.cboVersions)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "KwtLegislations"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboVersions As ComboBox
    Friend WithEvents lblLastTape As Label
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnDebug As Button
    Friend WithEvents btnRegister As Button
    Friend WithEvents lblLegislations As Label
    Friend WithEvents lstLegislations As ListBox
    Friend WithEvents lblClasses As Label
    Friend WithEvents lstClasses As ListBox
    Friend WithEvents lblIndex As Label
    Friend WithEvents lstIndex As ListBox
    Friend WithEvents lblAmendments As Label
    Friend WithEvents lstAmendments As ListBox
End Class

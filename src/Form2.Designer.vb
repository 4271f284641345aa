<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.pnlToolbar = New System.Windows.Forms.Panel()
        Me.btnGoTo = New System.Windows.Forms.Button()
        Me.txtGoTo = New System.Windows.Forms.TextBox()
        Me.lblArticleCount = New System.Windows.Forms.Label()
        Me.lblArticleNum = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnLoadAll = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnPrev = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.lblSearchStatus = New System.Windows.Forms.Label()
        Me.btnFindNext = New System.Windows.Forms.Button()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.pnlArticle = New System.Windows.Forms.Panel()
        Me.rtbArticle = New System.Windows.Forms.RichTextBox()
        Me.pnlToolbar.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlArticle.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlToolbar
        '
        Me.pnlToolbar.BackColor = System.Drawing.Color.LightYellow
        Me.pnlToolbar.Controls.Add(Me.btnGoTo)
        Me.pnlToolbar.Controls.Add(Me.txtGoTo)
        Me.pnlToolbar.Controls.Add(Me.lblArticleCount)
        Me.pnlToolbar.Controls.Add(Me.lblArticleNum)
        Me.pnlToolbar.Controls.Add(Me.btnPrint)
        Me.pnlToolbar.Controls.Add(Me.btnLoadAll)
        Me.pnlToolbar.Controls.Add(Me.btnNext)
        Me.pnlToolbar.Controls.Add(Me.btnPrev)
        Me.pnlToolbar.Controls.Add(Me.btnClose)
        Me.pnlToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlToolbar.Location = New System.Drawing.Point(0, 0)
        Me.pnlToolbar.Name = "pnlToolbar"
        Me.pnlToolbar.Size = New System.Drawing.Size(1171, 100)
        Me.pnlToolbar.TabIndex = 0
        '
        'btnGoTo
        '
        Me.btnGoTo.BackColor = System.Drawing.SystemColors.Control
        Me.btnGoTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGoTo.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGoTo.Location = New System.Drawing.Point(710, 10)
        Me.btnGoTo.Name = "btnGoTo"
        Me.btnGoTo.Size = New System.Drawing.Size(80, 35)
        Me.btnGoTo.TabIndex = 8
        Me.btnGoTo.Text = "Go"
        Me.btnGoTo.UseVisualStyleBackColor = False
        '
        'txtGoTo
        '
        Me.txtGoTo.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGoTo.Location = New System.Drawing.Point(640, 10)
        Me.txtGoTo.Name = "txtGoTo"
        Me.txtGoTo.Size = New System.Drawing.Size(60, 30)
        Me.txtGoTo.TabIndex = 7
        '
        'lblArticleCount
        '
        Me.lblArticleCount.AutoSize = True
        Me.lblArticleCount.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArticleCount.Location = New System.Drawing.Point(550, 9)
        Me.lblArticleCount.Name = "lblArticleCount"
        Me.lblArticleCount.Size = New System.Drawing.Size(42, 23)
        Me.lblArticleCount.TabIndex = 6
        Me.lblArticleCount.Text = "of 0"
        '
        'lblArticleNum
        '
        Me.lblArticleNum.AutoSize = True
        Me.lblArticleNum.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArticleNum.Location = New System.Drawing.Point(438, 10)
        Me.lblArticleNum.Name = "lblArticleNum"
        Me.lblArticleNum.Size = New System.Drawing.Size(90, 23)
        Me.lblArticleNum.TabIndex = 5
        Me.lblArticleNum.Text = "Article: 0"
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrint.Location = New System.Drawing.Point(352, 5)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 35)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "🖨 Print"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnLoadAll
        '
        Me.btnLoadAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnLoadAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadAll.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadAll.Location = New System.Drawing.Point(266, 5)
        Me.btnLoadAll.Name = "btnLoadAll"
        Me.btnLoadAll.Size = New System.Drawing.Size(80, 35)
        Me.btnLoadAll.TabIndex = 3
        Me.btnLoadAll.Text = "Load All"
        Me.btnLoadAll.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(180, 5)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(80, 35)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = "Next ►"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrev
        '
        Me.btnPrev.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrev.Location = New System.Drawing.Point(94, 5)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(80, 35)
        Me.btnPrev.TabIndex = 1
        Me.btnPrev.Text = "◄ Prev"
        Me.btnPrev.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Times New Roman", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(5, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(80, 35)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "✖ Close"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.lblSearchStatus)
        Me.pnlSearch.Controls.Add(Me.btnFindNext)
        Me.pnlSearch.Controls.Add(Me.btnFind)
        Me.pnlSearch.Controls.Add(Me.txtSearch)
        Me.pnlSearch.Controls.Add(Me.lblSearch)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSearch.Location = New System.Drawing.Point(0, 642)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1171, 100)
        Me.pnlSearch.TabIndex = 1
        '
        'lblSearchStatus
        '
        Me.lblSearchStatus.AutoSize = True
        Me.lblSearchStatus.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchStatus.ForeColor = System.Drawing.Color.Red
        Me.lblSearchStatus.Location = New System.Drawing.Point(457, 12)
        Me.lblSearchStatus.Name = "lblSearchStatus"
        Me.lblSearchStatus.Size = New System.Drawing.Size(66, 20)
        Me.lblSearchStatus.TabIndex = 4
        Me.lblSearchStatus.Text = "(empty)"
        '
        'btnFindNext
        '
        Me.btnFindNext.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFindNext.Location = New System.Drawing.Point(357, 8)
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.Size = New System.Drawing.Size(88, 30)
        Me.btnFindNext.TabIndex = 3
        Me.btnFindNext.Text = "Find Next"
        Me.btnFindNext.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFind.Location = New System.Drawing.Point(280, 8)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 30)
        Me.btnFind.TabIndex = 2
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'txtSearch
        '
        Me.txtSearch.BackColor = System.Drawing.Color.LightYellow
        Me.txtSearch.Font = New System.Drawing.Font("Times New Roman", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(70, 8)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(100, 30)
        Me.txtSearch.TabIndex = 1
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.Location = New System.Drawing.Point(10, 12)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(62, 20)
        Me.lblSearch.TabIndex = 0
        Me.lblSearch.Text = "Search:"
        '
        'pnlArticle
        '
        Me.pnlArticle.BackColor = System.Drawing.Color.White
        Me.pnlArticle.Controls.Add(Me.rtbArticle)
        Me.pnlArticle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlArticle.Location = New System.Drawing.Point(0, 100)
        Me.pnlArticle.Name = "pnlArticle"
        Me.pnlArticle.Size = New System.Drawing.Size(1171, 542)
        Me.pnlArticle.TabIndex = 2
        '
        'rtbArticle
        '
        Me.rtbArticle.BackColor = System.Drawing.Color.White
        Me.rtbArticle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbArticle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbArticle.Location = New System.Drawing.Point(0, 0)
        Me.rtbArticle.Name = "rtbArticle"
        Me.rtbArticle.ReadOnly = True
        Me.rtbArticle.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbArticle.Size = New System.Drawing.Size(1171, 542)
        Me.rtbArticle.TabIndex = 0
        Me.rtbArticle.Text = ""
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1171, 742)
        Me.Controls.Add(Me.pnlArticle)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlToolbar)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Article Viewer"
        Me.pnlToolbar.ResumeLayout(False)
        Me.pnlToolbar.PerformLayout()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlArticle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlToolbar As Panel
    Friend WithEvents btnClose As Button
    Friend WithEvents btnPrev As Button
    Friend WithEvents btnLoadAll As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents lblArticleNum As Label
    Friend WithEvents btnPrint As Button
    Friend WithEvents txtGoTo As TextBox
    Friend WithEvents lblArticleCount As Label
    Friend WithEvents btnGoTo As Button
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents lblSearch As Label
    Friend WithEvents lblSearchStatus As Label
    Friend WithEvents btnFindNext As Button
    Friend WithEvents btnFind As Button
    Friend WithEvents pnlArticle As Panel
    Friend WithEvents rtbArticle As RichTextBox
End Class

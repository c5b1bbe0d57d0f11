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
        Me.components = New System.ComponentModel.Container
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.splitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtZipCode = New System.Windows.Forms.TextBox
        Me.lblZipCode = New System.Windows.Forms.Label
        Me.txtBusinessOrProduct = New System.Windows.Forms.TextBox
        Me.lblBusiness = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.dataGridView1 = New System.Windows.Forms.DataGridView
        Me.contextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mapURLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.businessURLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.detailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.splitContainer1.Panel1.SuspendLayout()
        Me.splitContainer1.Panel2.SuspendLayout()
        Me.splitContainer1.SuspendLayout()
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.contextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'splitContainer1
        '
        Me.splitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.splitContainer1.Name = "splitContainer1"
        '
        'splitContainer1.Panel1
        '
        Me.splitContainer1.Panel1.Controls.Add(Me.btnSearch)
        Me.splitContainer1.Panel1.Controls.Add(Me.txtZipCode)
        Me.splitContainer1.Panel1.Controls.Add(Me.lblZipCode)
        Me.splitContainer1.Panel1.Controls.Add(Me.txtBusinessOrProduct)
        Me.splitContainer1.Panel1.Controls.Add(Me.lblBusiness)
        Me.splitContainer1.Panel1.Controls.Add(Me.lblSearch)
        '
        'splitContainer1.Panel2
        '
        Me.splitContainer1.Panel2.Controls.Add(Me.dataGridView1)
        Me.splitContainer1.Size = New System.Drawing.Size(811, 500)
        Me.splitContainer1.SplitterDistance = 178
        Me.splitContainer1.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(97, 158)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'txtZipCode
        '
        Me.txtZipCode.Location = New System.Drawing.Point(16, 121)
        Me.txtZipCode.MaxLength = 5
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.Size = New System.Drawing.Size(156, 20)
        Me.txtZipCode.TabIndex = 4
        '
        'lblZipCode
        '
        Me.lblZipCode.AutoSize = True
        Me.lblZipCode.Location = New System.Drawing.Point(13, 104)
        Me.lblZipCode.Name = "lblZipCode"
        Me.lblZipCode.Size = New System.Drawing.Size(53, 13)
        Me.lblZipCode.TabIndex = 3
        Me.lblZipCode.Text = "Zip Code:"
        '
        'txtBusinessOrProduct
        '
        Me.txtBusinessOrProduct.Location = New System.Drawing.Point(16, 65)
        Me.txtBusinessOrProduct.MaxLength = 100
        Me.txtBusinessOrProduct.Name = "txtBusinessOrProduct"
        Me.txtBusinessOrProduct.Size = New System.Drawing.Size(156, 20)
        Me.txtBusinessOrProduct.TabIndex = 2
        '
        'lblBusiness
        '
        Me.lblBusiness.AutoSize = True
        Me.lblBusiness.Location = New System.Drawing.Point(13, 48)
        Me.lblBusiness.Name = "lblBusiness"
        Me.lblBusiness.Size = New System.Drawing.Size(135, 13)
        Me.lblBusiness.TabIndex = 1
        Me.lblBusiness.Text = "Business or Product Name:"
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Location = New System.Drawing.Point(13, 13)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(76, 13)
        Me.lblSearch.TabIndex = 0
        Me.lblSearch.Text = "Search Terms:"
        '
        'dataGridView1
        '
        Me.dataGridView1.AllowUserToAddRows = False
        Me.dataGridView1.AllowUserToDeleteRows = False
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        Me.dataGridView1.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dataGridView1.ContextMenuStrip = Me.contextMenuStrip1
        Me.dataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.dataGridView1.MultiSelect = False
        Me.dataGridView1.Name = "dataGridView1"
        Me.dataGridView1.ReadOnly = True
        Me.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dataGridView1.Size = New System.Drawing.Size(629, 500)
        Me.dataGridView1.TabIndex = 0
        '
        'contextMenuStrip1
        '
        Me.contextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mapURLToolStripMenuItem, Me.businessURLToolStripMenuItem, Me.detailsToolStripMenuItem})
        Me.contextMenuStrip1.Name = "contextMenuStrip1"
        Me.contextMenuStrip1.Size = New System.Drawing.Size(153, 92)
        '
        'mapURLToolStripMenuItem
        '
        Me.mapURLToolStripMenuItem.Image = CType(resources.GetObject("mapURLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.mapURLToolStripMenuItem.Name = "mapURLToolStripMenuItem"
        Me.mapURLToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.mapURLToolStripMenuItem.Text = "Map"
        '
        'businessURLToolStripMenuItem
        '
        Me.businessURLToolStripMenuItem.Image = CType(resources.GetObject("businessURLToolStripMenuItem.Image"), System.Drawing.Image)
        Me.businessURLToolStripMenuItem.Name = "businessURLToolStripMenuItem"
        Me.businessURLToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.businessURLToolStripMenuItem.Text = "Business"
        '
        'detailsToolStripMenuItem
        '
        Me.detailsToolStripMenuItem.Image = CType(resources.GetObject("detailsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.detailsToolStripMenuItem.Name = "detailsToolStripMenuItem"
        Me.detailsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.detailsToolStripMenuItem.Text = "Details"
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 500)
        Me.Controls.Add(Me.splitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Yahoo! Local Search"
        Me.splitContainer1.Panel1.ResumeLayout(False)
        Me.splitContainer1.Panel1.PerformLayout()
        Me.splitContainer1.Panel2.ResumeLayout(False)
        Me.splitContainer1.ResumeLayout(False)
        CType(Me.dataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.contextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents splitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents btnSearch As System.Windows.Forms.Button
    Private WithEvents txtZipCode As System.Windows.Forms.TextBox
    Private WithEvents lblZipCode As System.Windows.Forms.Label
    Private WithEvents txtBusinessOrProduct As System.Windows.Forms.TextBox
    Private WithEvents lblBusiness As System.Windows.Forms.Label
    Private WithEvents lblSearch As System.Windows.Forms.Label
    Private WithEvents dataGridView1 As System.Windows.Forms.DataGridView
    Private WithEvents contextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private WithEvents mapURLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents businessURLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents detailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

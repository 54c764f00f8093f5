<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class _RecycleBin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(_RecycleBin))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Col_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Size = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_PermanentlyDelete = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.Col_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Toggle_FileFolder = New ToggleSwitch()
        Me.B_emptyRecyclebin = New System.Windows.Forms.Button()
        Me.ProgressIndicator1 = New ISisTransitions.ProgressIndicator()
        Me.B_loadMore = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Col_Name
        '
        Me.Col_Name.HeaderText = "Name"
        Me.Col_Name.Name = "Col_Name"
        Me.Col_Name.ReadOnly = True
        '
        'Col_Size
        '
        Me.Col_Size.HeaderText = "Size"
        Me.Col_Size.Name = "Col_Size"
        Me.Col_Size.ReadOnly = True
        '
        'Col_Type
        '
        Me.Col_Type.HeaderText = "Type"
        Me.Col_Type.Name = "Col_Type"
        Me.Col_Type.ReadOnly = True
        '
        'Col_PermanentlyDelete
        '
        Me.Col_PermanentlyDelete.HeaderText = "Permanently delete"
        Me.Col_PermanentlyDelete.Name = "Col_PermanentlyDelete"
        '
        'Col_ID
        '
        Me.Col_ID.HeaderText = "ID"
        Me.Col_ID.Name = "Col_ID"
        Me.Col_ID.ReadOnly = True
        '
        'Toggle_FileFolder
        '
        Me.Toggle_FileFolder.AutoSize = True
        Me.Toggle_FileFolder.Checked = True
        Me.Toggle_FileFolder.Location = New System.Drawing.Point(71, 32)
        Me.Toggle_FileFolder.Name = "Toggle_FileFolder"
        Me.Toggle_FileFolder.OffText = "Folders"
        Me.Toggle_FileFolder.OnText = "Files"
        Me.Toggle_FileFolder.Size = New System.Drawing.Size(46, 22)
        Me.Toggle_FileFolder.TabIndex = 20
        Me.Toggle_FileFolder.UseVisualStyleBackColor = True
        '
        'B_emptyRecyclebin
        '
        Me.B_emptyRecyclebin.Location = New System.Drawing.Point(12, 32)
        Me.B_emptyRecyclebin.Name = "B_emptyRecyclebin"
        Me.B_emptyRecyclebin.Size = New System.Drawing.Size(53, 23)
        Me.B_emptyRecyclebin.TabIndex = 19
        Me.B_emptyRecyclebin.Text = "Clear"
        Me.B_emptyRecyclebin.UseVisualStyleBackColor = True
        '
        'ProgressIndicator1
        '
        Me.ProgressIndicator1.AllowTransparency = True
        Me.ProgressIndicator1.BackColor = System.Drawing.Color.Transparent
        Me.ProgressIndicator1.Location = New System.Drawing.Point(441, 14)
        Me.ProgressIndicator1.Name = "ProgressIndicator1"
        Me.ProgressIndicator1.ProgressIndicatorStyle = ISisTransitions.ProgressIndicatorStyles.Style3
        Me.ProgressIndicator1.Size = New System.Drawing.Size(48, 48)
        Me.ProgressIndicator1.TabIndex = 23
        Me.ProgressIndicator1.Text = "ProgressIndicator1"
        '
        'B_loadMore
        '
        Me.B_loadMore.Location = New System.Drawing.Point(406, 2)
        Me.B_loadMore.Name = "B_loadMore"
        Me.B_loadMore.Size = New System.Drawing.Size(35, 23)
        Me.B_loadMore.TabIndex = 25
        Me.B_loadMore.Text = "More"
        Me.B_loadMore.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Name, Me.Col_Size, Me.Col_Type, Me.Col_PermanentlyDelete, Me.Col_ID})
        Me.Col_PermanentlyDelete.Text = "Permanently delete"
        Me.DataGridView1.Location = New System.Drawing.Point(0, 61)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 20
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.ShowCellErrors = False
        Me.DataGridView1.ShowCellToolTips = False
        Me.DataGridView1.ShowEditingIcon = False
        Me.DataGridView1.ShowRowErrors = False
        Me.DataGridView1.Size = New System.Drawing.Size(496, 301)
        Me.DataGridView1.TabIndex = 24
        '
        '_RecycleBin
        '
        Me.AcceptButton = Me.B_emptyRecyclebin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 361)
        Me.Controls.Add(Me.B_loadMore)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ProgressIndicator1)
        Me.Controls.Add(Me.Toggle_FileFolder)
        Me.Controls.Add(Me.B_emptyRecyclebin)
        Me.Font = New System.Drawing.Font("Consolas", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "_RecycleBin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Recycle Bin"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents Col_Name As DataGridViewTextBoxColumn
    Private WithEvents Col_Size As DataGridViewTextBoxColumn
    Private WithEvents Col_Type As DataGridViewTextBoxColumn
    Private WithEvents Col_PermanentlyDelete As DataGridViewLinkColumn
    Private WithEvents Col_ID As DataGridViewTextBoxColumn
    Private WithEvents Toggle_FileFolder As ToggleSwitch
    Private WithEvents B_emptyRecyclebin As Button
    Private WithEvents ProgressIndicator1 As ISisTransitions.ProgressIndicator
    Private WithEvents B_loadMore As Button
    Private WithEvents DataGridView1 As DataGridView
    Private components As System.ComponentModel.IContainer
End Class

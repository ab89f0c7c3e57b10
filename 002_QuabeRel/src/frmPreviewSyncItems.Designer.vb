<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreviewSyncItems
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
        Me.ListItemsToBeDeleted = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.DeleteItems = New System.Windows.Forms.Button()
        Me.CancelDelete = New System.Windows.Forms.Button()
        Me.txtTotalItems = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ListItemsToBeDeleted
        '
        Me.ListItemsToBeDeleted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListItemsToBeDeleted.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListItemsToBeDeleted.FullRowSelect = True
        Me.ListItemsToBeDeleted.Location = New System.Drawing.Point(0, 0)
        Me.ListItemsToBeDeleted.Name = "ListItemsToBeDeleted"
        Me.ListItemsToBeDeleted.Size = New System.Drawing.Size(715, 471)
        Me.ListItemsToBeDeleted.TabIndex = 0
        Me.ListItemsToBeDeleted.UseCompatibleStateImageBehavior = False
        Me.ListItemsToBeDeleted.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Item Type "
        Me.ColumnHeader1.Width = 136
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Action"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Name/Regarding"
        Me.ColumnHeader2.Width = 108
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reason"
        Me.ColumnHeader3.Width = 163
        '
        'DeleteItems
        '
        Me.DeleteItems.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeleteItems.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DeleteItems.Location = New System.Drawing.Point(631, 471)
        Me.DeleteItems.Name = "DeleteItems"
        Me.DeleteItems.Size = New System.Drawing.Size(84, 36)
        Me.DeleteItems.TabIndex = 1
        Me.DeleteItems.Text = "Synchronize"
        Me.DeleteItems.UseVisualStyleBackColor = True
        '
        'CancelDelete
        '
        Me.CancelDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelDelete.Location = New System.Drawing.Point(399, 471)
        Me.CancelDelete.Name = "CancelDelete"
        Me.CancelDelete.Size = New System.Drawing.Size(232, 36)
        Me.CancelDelete.TabIndex = 2
        Me.CancelDelete.Text = "Do Not Synchronize and Continue"
        Me.CancelDelete.UseVisualStyleBackColor = True
        '
        'txtTotalItems
        '
        Me.txtTotalItems.Location = New System.Drawing.Point(1, 482)
        Me.txtTotalItems.Name = "txtTotalItems"
        Me.txtTotalItems.Size = New System.Drawing.Size(144, 20)
        Me.txtTotalItems.TabIndex = 3
        '
        'frmPreviewSyncItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 507)
        Me.Controls.Add(Me.txtTotalItems)
        Me.Controls.Add(Me.CancelDelete)
        Me.Controls.Add(Me.DeleteItems)
        Me.Controls.Add(Me.ListItemsToBeDeleted)
        Me.Name = "frmPreviewSyncItems"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Synchronization Options: Items to be Syncrhonized"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListItemsToBeDeleted As System.Windows.Forms.ListView
    Friend WithEvents DeleteItems As System.Windows.Forms.Button
    Friend WithEvents CancelDelete As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtTotalItems As System.Windows.Forms.TextBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlRoomSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents cbxRoomName As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cbxRoomName = New System.Windows.Forms.ComboBox
        Me.lblConnTo = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cbxRoomName
        '
        Me.cbxRoomName.FormattingEnabled = True
        Me.cbxRoomName.Location = New System.Drawing.Point(2, 16)
        Me.cbxRoomName.Name = "cbxRoomName"
        Me.cbxRoomName.Size = New System.Drawing.Size(370, 21)
        Me.cbxRoomName.TabIndex = 3
        '
        'lblConnTo
        '
        Me.lblConnTo.Location = New System.Drawing.Point(2, 0)
        Me.lblConnTo.Name = "lblConnTo"
        Me.lblConnTo.Size = New System.Drawing.Size(370, 13)
        Me.lblConnTo.TabIndex = 2
        Me.lblConnTo.Text = "lblConnTo"
        '
        'ctrlRoomSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxRoomName)
        Me.Controls.Add(Me.lblConnTo)
        Me.Name = "ctrlRoomSelector"
        Me.Size = New System.Drawing.Size(374, 40)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnTo As System.Windows.Forms.Label

End Class

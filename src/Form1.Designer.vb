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
        Me.components = New System.ComponentModel.Container()
        Me.tbvalue = New System.Windows.Forms.TrackBar()
        Me.pbPMV = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lbvalue = New System.Windows.Forms.Label()
        CType(Me.tbvalue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbvalue
        '
        Me.tbvalue.AutoSize = False
        Me.tbvalue.BackColor = System.Drawing.Color.White
        Me.tbvalue.LargeChange = 1
        Me.tbvalue.Location = New System.Drawing.Point(3, 3)
        Me.tbvalue.Maximum = 100
        Me.tbvalue.Name = "tbvalue"
        Me.tbvalue.Size = New System.Drawing.Size(429, 49)
        Me.tbvalue.TabIndex = 0
        '
        'pbPMV
        '
        Me.pbPMV.Location = New System.Drawing.Point(12, 36)
        Me.pbPMV.Name = "pbPMV"
        Me.pbPMV.Size = New System.Drawing.Size(410, 23)
        Me.pbPMV.TabIndex = 1
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'lbvalue
        '
        Me.lbvalue.AutoSize = True
        Me.lbvalue.Font = New System.Drawing.Font("Bradley Hand ITC", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbvalue.Location = New System.Drawing.Point(428, 14)
        Me.lbvalue.Name = "lbvalue"
        Me.lbvalue.Size = New System.Drawing.Size(61, 37)
        Me.lbvalue.TabIndex = 2
        Me.lbvalue.Text = "100"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(486, 65)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbvalue)
        Me.Controls.Add(Me.pbPMV)
        Me.Controls.Add(Me.tbvalue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.tbvalue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbvalue As System.Windows.Forms.TrackBar
    Friend WithEvents pbPMV As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lbvalue As System.Windows.Forms.Label

End Class

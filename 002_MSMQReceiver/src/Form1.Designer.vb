Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents msmqProductsIn As System.Messaging.MessageQueue
    Friend WithEvents lblProductsProcessed As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Timers.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblProductsProcessed = New System.Windows.Forms.Label
        Me.Timer1 = New System.Timers.Timer
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.msmqProductsIn = New System.Messaging.MessageQueue
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 22)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Products Processed:"
        '
        'lblProductsProcessed
        '
        Me.lblProductsProcessed.AutoSize = True
        Me.lblProductsProcessed.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductsProcessed.Location = New System.Drawing.Point(232, 16)
        Me.lblProductsProcessed.Name = "lblProductsProcessed"
        Me.lblProductsProcessed.Size = New System.Drawing.Size(17, 22)
        Me.lblProductsProcessed.TabIndex = 2
        Me.lblProductsProcessed.Text = "0"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        Me.Timer1.SynchronizingObject = Me
        '
        'txtOutput
        '
        Me.txtOutput.Location = New System.Drawing.Point(24, 80)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutput.Size = New System.Drawing.Size(776, 408)
        Me.txtOutput.TabIndex = 3
        Me.txtOutput.Text = ""
        '
        'msmqProductsIn
        '
        Me.msmqProductsIn.Path = "FormatName:DIRECT=OS:queuehost.example\private$\products"
        Me.msmqProductsIn.SynchronizingObject = Me
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(824, 510)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtOutput, Me.lblProductsProcessed, Me.Label1})
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.Timer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

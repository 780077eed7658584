Partial Public Class frmReceiver
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    Friend WithEvents flsyswtchrXML As System.IO.FileSystemWatcher
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents msmqProducts As System.Messaging.MessageQueue
    Friend WithEvents lblProductProcessMessage As System.Windows.Forms.Label
    Friend WithEvents lblProductProcessing As System.Windows.Forms.Label
    Friend WithEvents lblProcessMessage As System.Windows.Forms.Label
    Friend WithEvents lblProcessingFileName As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim configurationAppSettings As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblProcessingFileName = New System.Windows.Forms.Label()
        Me.flsyswtchrXML = New System.IO.FileSystemWatcher()
        Me.lblProcessMessage = New System.Windows.Forms.Label()
        Me.lblProductProcessing = New System.Windows.Forms.Label()
        Me.lblProductProcessMessage = New System.Windows.Forms.Label()
        Me.msmqProducts = New System.Messaging.MessageQueue()
        CType(Me.flsyswtchrXML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(0, 464)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 22)
        Me.lblStatus.TabIndex = 5
        '
        'lblProcessingFileName
        '
        Me.lblProcessingFileName.AutoSize = True
        Me.lblProcessingFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessingFileName.Location = New System.Drawing.Point(502, -155)
        Me.lblProcessingFileName.Name = "lblProcessingFileName"
        Me.lblProcessingFileName.Size = New System.Drawing.Size(0, 22)
        Me.lblProcessingFileName.TabIndex = 4
        '
        'flsyswtchrXML
        '
        Me.flsyswtchrXML.EnableRaisingEvents = True
        Me.flsyswtchrXML.Filter = "Products.xml"
        Me.flsyswtchrXML.Path = CType(configurationAppSettings.GetValue("flsyswtchrXML.Path", GetType(System.String)), String)
        Me.flsyswtchrXML.SynchronizingObject = Me
        '
        'lblProcessMessage
        '
        Me.lblProcessMessage.AutoSize = True
        Me.lblProcessMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessMessage.Location = New System.Drawing.Point(390, -155)
        Me.lblProcessMessage.Name = "lblProcessMessage"
        Me.lblProcessMessage.Size = New System.Drawing.Size(0, 22)
        Me.lblProcessMessage.TabIndex = 3
        '
        'lblProductProcessing
        '
        Me.lblProductProcessing.AutoSize = True
        Me.lblProductProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductProcessing.Location = New System.Drawing.Point(168, 24)
        Me.lblProductProcessing.Name = "lblProductProcessing"
        Me.lblProductProcessing.Size = New System.Drawing.Size(0, 22)
        Me.lblProductProcessing.TabIndex = 7
        '
        'lblProductProcessMessage
        '
        Me.lblProductProcessMessage.AutoSize = True
        Me.lblProductProcessMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProductProcessMessage.Location = New System.Drawing.Point(56, 24)
        Me.lblProductProcessMessage.Name = "lblProductProcessMessage"
        Me.lblProductProcessMessage.Size = New System.Drawing.Size(0, 22)
        Me.lblProductProcessMessage.TabIndex = 6
        '
        'msmqProducts
        '
        Me.msmqProducts.Path = "FormatName:DIRECT=OS:queuehost.example\private$\products"
        Me.msmqProducts.SynchronizingObject = Me
        '
        'frmReceiver
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(648, 486)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblProductProcessing, Me.lblProductProcessMessage, Me.lblStatus, Me.lblProcessingFileName, Me.lblProcessMessage})
        Me.Name = "frmReceiver"
        Me.Text = "Products Watcher -- feeds msmq"
        CType(Me.flsyswtchrXML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

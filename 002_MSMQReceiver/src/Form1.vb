Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private iTotal As Integer

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer1_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles Timer1.Elapsed
        ' Runs on the UI thread via SynchronizingObject. The timer stops while ProcessProductsQueue
        ' empties the queue, and looks again 2000 ms later, unless the form was closed meanwhile.
        Timer1.Enabled = False
        ProcessProductsQueue()
        Timer1.Enabled = Not IsDisposed
    End Sub

    Public Sub ProcessProductsQueue()
        Dim msgWaiting As System.Messaging.Message
        Do
            ' Receive removes the message; with none waiting it throws IOTimeout at once, which
            ' ends the loop and leaves the form free.
            Try
                msgWaiting = msmqProductsIn.Receive(TimeSpan.Zero)
            Catch ex As System.Messaging.MessageQueueException When ex.MessageQueueErrorCode = System.Messaging.MessageQueueErrorCode.IOTimeout
                Exit Do
            End Try
            ' Set the formatter before reading Body, or the body cannot be deserialized as
            ' clsProduct.
            msgWaiting.Formatter = New System.Messaging.XmlMessageFormatter(New Type() {GetType(Products.clsProduct)})
            Dim Product As Products.clsProduct
            Product = CType(msgWaiting.Body, Products.clsProduct)
            iTotal = iTotal + 1
            With txtOutput
                .Text = .Text & Product.ProductID & vbTab & _
                                Product.ProductName & vbTab & _
                                Product.UnitPrice & vbCrLf
            End With
            lblProductsProcessed.Text = iTotal.ToString
            ' Lets the form repaint between messages, since this loop runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()
            Product = Nothing
        Loop
    End Sub

    Public Sub GetProducts()
        Dim msgWaiting As System.Messaging.Message
        Dim iCount As Integer
        Dim xmltypformProducts As New System.Messaging.XmlMessageFormatter( _
            New Type() {GetType(Products.clsProduct)})

        ' Messages stay in the queue, and iTotal is not changed here.
        Dim msgIn() As System.Messaging.Message = msmqProductsIn.GetAllMessages()
        For iCount = 0 To msgIn.Length - 1
            msgIn(iCount).Formatter = xmltypformProducts
            msgWaiting = msgIn(iCount)
            Dim Product As Products.clsProduct
            Product = CType(msgWaiting.Body, Products.clsProduct)
            With txtOutput
                .Text = .Text & Product.ProductID & vbTab & _
                                Product.ProductName & vbTab & _
                                Product.UnitPrice & vbCrLf
            End With
            Product = Nothing
        Next

    End Sub

    Private Sub msmqProductsIn_ReceiveCompleted(ByVal sender As Object, ByVal e As System.Messaging.ReceiveCompletedEventArgs) Handles msmqProductsIn.ReceiveCompleted

    End Sub
End Class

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
        ' Stop the timer first: ProcessProductsQueue loops forever, so this handler runs only
        ' once, about 2000 ms after the form opens, on the UI thread via SynchronizingObject.
        Timer1.Enabled = False
        ProcessProductsQueue()
    End Sub

    Public Sub ProcessProductsQueue()
        Dim msgWaiting As System.Messaging.Message
        Do
            ' Receive removes the message and waits with no timeout until one arrives.
            msgWaiting = msmqProductsIn.Receive
            ' Set the formatter before reading Body, or the body cannot be deserialized as
            ' clsProduct.
            msgWaiting.Formatter = New System.Messaging.XmlMessageFormatter(New Type() {GetType(Products.clsProduct)})
            Dim Product As Products.clsProduct
            Product = CType(msgWaiting.Body, Products.clsProduct)
            iTotal = iTotal + 1
            lblProductsProcessed.Text = CStr(iTotal)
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

    Private Sub msmqProductsIn1_ReceiveCompleted(ByVal sender As Object, ByVal e As System.Messaging.ReceiveCompletedEventArgs) Handles msmqProductsIn.ReceiveCompleted

    End Sub
End Class

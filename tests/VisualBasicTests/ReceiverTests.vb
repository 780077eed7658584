Imports System.Threading

<Collection("products queue")>
Public Class ReceiverTests
    Inherits QueueTest

    Private Const Lines As String = "1" & vbTab & "Chai" & vbTab & "18" & vbCrLf & "2" & vbTab & "Chang" & vbTab & "19" & vbCrLf

    ''' <summary>
    ''' The base constructor has already emptied the queue, so each test starts with exactly these
    ''' two products waiting.
    ''' </summary>
    Public Sub New()
        queue.Send(New Products.clsProduct With {.ProductID = "1", .ProductName = "Chai", .UnitPrice = "18"})
        queue.Send(New Products.clsProduct With {.ProductID = "2", .ProductName = "Chang", .UnitPrice = "19"})
    End Sub

    <Fact>
    Public Sub A_shown_form_takes_each_product_off_the_queue()
        Dim ui As Thread = Nothing
        Dim form As MSMQReceiver.Form1 = Show(Function() New MSMQReceiver.Form1(), ui)
        ' WaitFor gives up silently after 30 seconds; a form that never reaches the count fails
        ' the later assertions instead.
        WaitFor(Function() form.lblProductsProcessed.Text = "2")
        ' With the queue empty the form is free: it takes a product sent later, and closes.
        queue.Send(New Products.clsProduct With {.ProductID = "3", .ProductName = "Aniseed Syrup", .UnitPrice = "10"})
        WaitFor(Function() form.lblProductsProcessed.Text = "3")
        ' The form belongs to the ui thread, so Close is posted to it; closing ends
        ' Application.Run, which lets the thread finish within the Join.
        form.BeginInvoke(New Action(AddressOf form.Close))
        Assert.True(ui.Join(10000))
        Assert.Equal("3", form.lblProductsProcessed.Text)
        Assert.Equal(Lines & "3" & vbTab & "Aniseed Syrup" & vbTab & "10" & vbCrLf, form.txtOutput.Text)
        Assert.Empty(queue.GetAllMessages())
    End Sub

    <Fact>
    Public Sub GetProducts_lists_the_waiting_products_and_leaves_them_there()
        Using form As New MSMQReceiver.Form1()
            ' Timer1 would start ProcessProductsQueue, which takes the messages.
            form.Timer1.Enabled = False
            ' The form is never shown here, so GetProducts runs on the test thread, and its
            ' listing leaves both messages queued and the count at "0".
            form.GetProducts()
            Assert.Equal(Lines, form.txtOutput.Text)
            Assert.Equal("0", form.lblProductsProcessed.Text)
        End Using
        Assert.Equal(2, queue.GetAllMessages().Length)
    End Sub
End Class

Imports System.Messaging
Imports System.Threading

''' <summary>
''' The queue both programs use. Its tests share it, so they are of one collection and run one at
''' a time, each starting on an empty queue.
''' </summary>
Public MustInherit Class QueueTest
    Protected ReadOnly queue As New MessageQueue With {.Path = "FormatName:DIRECT=OS:queuehost.example\private$\products"}

    Protected Sub New()
        For Each waiting As Message In queue.GetAllMessages()
            queue.Receive(TimeSpan.Zero)
        Next
    End Sub

    Protected Function WaitingProducts() As String
        Dim text As String = ""
        For Each waiting As Message In queue.GetAllMessages()
            waiting.Formatter = New XmlMessageFormatter(New Type() {GetType(Products.clsProduct)})
            Dim product As Products.clsProduct = CType(waiting.Body, Products.clsProduct)
            text &= waiting.Label & "," & product.ProductName & "," & product.UnitPrice & "," & product.UnitsInStock & "," & product.UnitsOnOrder & ";"
        Next
        Return text
    End Function

    ''' <summary>Shows the form that create makes, on a thread of its own with its own message loop.</summary>
    Protected Shared Function Show(Of T As System.Windows.Forms.Form)(ByVal create As Func(Of T), ByRef ui As Thread) As T
        Dim form As T = Nothing
        Dim shown As New ManualResetEvent(False)
        ui = New Thread(Sub()
                            form = create()
                            AddHandler form.Shown, Sub() shown.Set()
                            System.Windows.Forms.Application.Run(form)
                        End Sub)
        ui.IsBackground = True
        ui.Start()
        Assert.True(shown.WaitOne(30000))
        Return form
    End Function

    Protected Shared Sub WaitFor(ByVal condition As Func(Of Boolean))
        Dim deadline As DateTime = DateTime.Now.AddSeconds(30)
        Do Until condition() OrElse DateTime.Now > deadline
            Thread.Sleep(100)
        Loop
    End Sub
End Class

Imports System.IO
Imports System.Threading

''' <summary>
''' Sharing the collection with the other queue tests keeps them from running at once on the one
''' queue folder, and QueueTest's constructor empties that queue before each test.
''' </summary>
<Collection("products queue")>
Public Class LoaderTests
    Inherits QueueTest

    Private Const Chai As String = "<Product><ProductID>1</ProductID><ProductName>Chai</ProductName><UnitPrice>18</UnitPrice><UnitsInStock>39</UnitsInStock><UnitsOnOrder>0</UnitsOnOrder></Product>"

    ''' <summary>Saves Products.xml into the watched folder of a shown frmReceiver and waits for the form to finish it.</summary>
    Private Shared Function Load(ByVal products As String) As MSMQFSLoader.frmReceiver
        Directory.CreateDirectory("xml")
        ' The old file is deleted before the form is shown, and the new one is written only after,
        ' so the form's folder watcher sees it as a fresh change.
        File.Delete("xml/Products.xml")
        Dim ui As Thread = Nothing
        Dim form As MSMQFSLoader.frmReceiver = Show(Function() New MSMQFSLoader.frmReceiver(), ui)
        File.WriteAllText("xml/Products.xml", "<Products>" & products & "</Products>")
        WaitFor(Function() form.lblProductProcessing.Text = "Completed Product Processing")
        form.Invoke(Sub()
                        ' Watcher events are switched off on the form's own thread before it
                        ' closes, so no late file event reaches a closing form.
                        form.flsyswtchrXML.EnableRaisingEvents = False
                        form.Close()
                    End Sub)
        Return form
    End Function

    <Fact>
    Public Sub Each_product_saved_in_the_folder_is_sent_to_the_queue()
        Load(Chai & "<Product><ProductID>2</ProductID><ProductName>Chang</ProductName><UnitPrice>19</UnitPrice><UnitsInStock>17</UnitsInStock><UnitsOnOrder>40</UnitsOnOrder></Product>")
        ' Each queued message reads as its label, then name, price, units in stock and units on
        ' order, so product 2 gives "ID= 2,Chang,19,17,40;".
        Assert.Equal("ID= 1,Chai,18,39,0;ID= 2,Chang,19,17,40;", WaitingProducts())
    End Sub

    <Fact>
    Public Sub A_row_that_fails_shows_the_error_and_stops_the_rows_after_it()
        ' Row 2 has no UnitsOnOrder: row 1 is queued, row 2 fails with a DBNull error shown in
        ' lblStatus, and the Chai after it is never sent.
        Dim form As MSMQFSLoader.frmReceiver = Load(Chai & "<Product><ProductID>2</ProductID><ProductName>Chang</ProductName><UnitPrice>19</UnitPrice><UnitsInStock>17</UnitsInStock></Product>" & Chai)
        Assert.Contains("DBNull", form.lblStatus.Text)
        Assert.Equal("ID= 1,Chai,18,39,0;", WaitingProducts())
    End Sub
End Class

' Watches for XML files to change, reads each one into a DataSet, and sends every row of its first
' table as a product object on the msmqProducts queue. Labels on the form show the file name,
' progress and any error.
Imports System.Messaging
Partial Public Class frmReceiver

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub flsyswtchrXML_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles flsyswtchrXML.Changed

        Dim dst As New DataSet
        Dim dr As DataRow

        lblProcessMessage.Text = e.Name
        lblProductProcessing.Text = "Processing Products..."
        ' DoEvents lets the labels repaint before the loop runs on the UI thread.
        Application.DoEvents()

        Try
            dst.ReadXml(e.FullPath)

            ' Each row must have all five named columns; a missing column or an unconvertible
            ' value jumps to the outer Catch and ends the loop.
            For Each dr In dst.Tables(0).Rows


                ProcessProduct(dr("ProductID"), dr("ProductName"), dr("UnitPrice"), dr("UnitsInStock"), dr("UnitsOnOrder"))
                Debug.WriteLine("ProductID = " & dr("ProductID"))

            Next dr
        Catch ex As Exception
            lblStatus.Text = ex.Message
        End Try

        lblProductProcessing.Text = "Completed Product Processing"


    End Sub
    ''' <summary>
    ''' Errors are shown in the status label and not rethrown, so one failed send does not stop
    ''' later rows.
    ''' </summary>
    Sub ProcessProduct(ByVal ProductID As String, ByVal ProductName As String, ByVal UnitPrice As String _
         , ByVal UnitsInStock As String, ByVal UnitsOnOrder As String)


        Dim Mess As New System.Messaging.Message
        Dim Product As New Products.clsProduct

        Try
            Product.ProductID = ProductID
            Product.ProductName = ProductName
            Product.UnitsInStock = UnitsInStock
            Product.UnitsOnOrder = UnitsOnOrder
            Product.UnitPrice = UnitPrice

            Mess.Priority = MessagePriority.Lowest
            Mess.Body = Product
            ' For example, ProductID "7" gives the label "ID= 7".
            Mess.Label = "ID= " & ProductID
            msmqProducts.Send(Mess)

        Catch ex As Exception
            lblStatus.Text = "Error occured in ProcessProduct -- " & ex.Message
        Finally
            Product = Nothing
        End Try
    End Sub

    Private Sub frmReceiver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub msmqProducts_ReceiveCompleted(ByVal sender As Object, ByVal e As System.Messaging.ReceiveCompletedEventArgs) Handles msmqProducts.ReceiveCompleted

    End Sub
End Class

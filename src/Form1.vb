Public Class Form1


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim oApplication As Object
        Dim oDocument As Object
        ' Attaches to a running CATIA instance; GetObject throws when none is running.
        oApplication = GetObject(, "CATIA.application")
        oDocument = oApplication.ActiveDocument
        ' The active document must contain an item with this exact name.
        oDocument.GetItem("Neuer Koerper").PartNumber = TextBox1.Text
        oDocument = oApplication.ActiveDocument
        oDocument.SaveAs("C:\Catia_DBWork\" + (TextBox1.Text) + ".CATPart")

    End Sub
End Class

Public Class Form1


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim oApplication As Object
        Dim oDocument As Object
        ' The name becomes a file name in C:\Catia_DBWork, so it may hold no folder and no character that Windows bars there.
        If TextBox1.Text.IndexOfAny("\/:*?""<>|".ToCharArray()) >= 0 Then Throw New ArgumentException("The name may hold none of \ / : * ? "" < > |")
        ' Attaches to a running CATIA instance; GetObject throws when none is running.
        oApplication = GetObject(, "CATIA.application")
        oDocument = oApplication.ActiveDocument
        ' The active document must contain an item with this exact name.
        oDocument.GetItem("Neuer Koerper").PartNumber = TextBox1.Text
        oDocument = oApplication.ActiveDocument
        oDocument.SaveAs("C:\Catia_DBWork\" + (TextBox1.Text) + ".CATPart")

    End Sub
End Class

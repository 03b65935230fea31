' Stand-in for CATIA, the CAD system, which can't be had here: only what Form1 calls.
' The active document is the text file that the setting CATIA_ACTIVE_DOCUMENT (an
' environment variable) names, one item a line as Name=PartNumber.
<Runtime.InteropServices.ProgId("CATIA.Application")>
Public Class CatiaApplication

    Public ReadOnly Property ActiveDocument As New CatiaDocument(Environment.GetEnvironmentVariable("CATIA_ACTIVE_DOCUMENT"))

End Class

Public Class CatiaDocument

    Private ReadOnly items As New List(Of CatiaItem)

    Public Sub New(ByVal path As String)
        For Each line As String In IO.File.ReadAllLines(path)
            Dim parts As String() = line.Split(New Char() {"="c}, 2)
            items.Add(New CatiaItem With {.Name = parts(0), .PartNumber = parts(1)})
        Next
    End Sub

    Public Function GetItem(ByVal name As String) As CatiaItem
        Dim item As CatiaItem = items.Find(Function(i) i.Name = name)
        If item Is Nothing Then Throw New ArgumentException("The document has no item " & name)
        Return item
    End Function

    ' The drive C: stands for a folder C under the current directory; like CATIA, no missing folder is created.
    Public Sub SaveAs(ByVal path As String)
        IO.File.WriteAllLines(path.Replace("C:", "C").Replace("\"c, "/"c), items.Select(Function(i) i.Name & "=" & i.PartNumber))
    End Sub

End Class

Public Class CatiaItem
    Public Property Name As String
    Public Property PartNumber As String
End Class

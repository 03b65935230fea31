''' <summary>
''' Checks Form1 by running it against a CatiaDocument read from a text file. Each SaveAs test
''' builds a fresh temporary folder with C/Catia_DBWork and a document, points CATIA_ACTIVE_DOCUMENT
''' at it and makes it the current directory. It then sets TextBox1, clicks Button1 and checks the
''' saved file's lines or that nothing was saved. Environment variable and current directory are
''' shared by the whole process.
''' </summary>
Public Class SaveasTests

    <Fact>
    Public Sub StartOpensTheWindowUntilItIsClosed()
        Using program As Process = Process.Start("mono", """" & GetType(Form1).Assembly.Location & """")
            ' False means the program was still running after 5000 ms, so its window stayed up.
            Assert.False(program.WaitForExit(5000), "The program ended before its window was up.")
            program.Kill()
        End Using
    End Sub

    ' Makes a new folder the current directory, with C/Catia_DBWork in it and an active document
    ' holding these items; gives that folder.
    Private Function FolderWithActiveDocument(ByVal ParamArray items As String()) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "C", "Catia_DBWork"))
        IO.File.WriteAllLines(IO.Path.Combine(folder, "document.txt"), items)
        Environment.SetEnvironmentVariable("CATIA_ACTIVE_DOCUMENT", IO.Path.Combine(folder, "document.txt"))
        ' CatiaDocument.SaveAs turns C: into the folder C below the current directory, so saved
        ' files land here.
        Environment.CurrentDirectory = folder
        Return folder
    End Function

    Private Sub ClickSaveAsWith(ByVal name As String)
        Using form As New Form1()
            form.Show()
            form.Controls("TextBox1").Text = name
            DirectCast(form.Controls("Button1"), Button).PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsRenamesNeuerKoerperAndSavesTheDocument()
        Dim folder As String = FolderWithActiveDocument("Neuer Koerper=Neuer Koerper", "Schraube=S-100")
        ClickSaveAsWith("Teil1")
        Assert.Equal({"Neuer Koerper=Teil1", "Schraube=S-100"}, IO.File.ReadAllLines(IO.Path.Combine(folder, "C", "Catia_DBWork", "Teil1.CATPart")))
    End Sub

    <Fact>
    Public Sub SaveAsFailsAndSavesNothingWithoutNeuerKoerper()
        Dim folder As String = FolderWithActiveDocument("Schraube=S-100")
        Assert.ThrowsAny(Of Exception)(Sub() ClickSaveAsWith("Teil1"))
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(folder, "C", "Catia_DBWork")))
    End Sub

    <Fact>
    Public Sub SaveAsFailsAndSavesNothingForANameThatLeavesTheFolder()
        Dim folder As String = FolderWithActiveDocument("Neuer Koerper=Neuer Koerper")
        Assert.ThrowsAny(Of Exception)(Sub() ClickSaveAsWith("..\Teil1"))
        ' Searching all of C, subfolders included, also catches a file written outside
        ' Catia_DBWork.
        Assert.Empty(IO.Directory.GetFiles(IO.Path.Combine(folder, "C"), "*", IO.SearchOption.AllDirectories))
    End Sub

End Class

' Stand-in for the Visual Basic run-time's GetObject, whose form with the path left out
' can't attach to a running program under Mono: it hands on to the run-time's
' GetObject("", Class), which makes a new object of the class with that ProgId.
Module GetObjectStandIn

    Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        Return Interaction.GetObject(If(PathName, ""), [Class])
    End Function

End Module

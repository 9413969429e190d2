' Small file helpers shared by the controls and their host programs.
Public Module pelritoUtils

    Public Function ReadCompleteFile(ByVal fileName As String) As String
        Return IO.File.ReadAllText(fileName)
    End Function

    Public Sub WriteCompleteFile(ByVal fileName As String, ByVal text As String)
        IO.File.WriteAllText(fileName, text)
    End Sub
End Module

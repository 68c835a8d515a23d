''' <summary>Every test class drives the one running program, so they share this collection.</summary>
<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

Public Class ProgramFixture
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseProgram()
        Directory.Delete(Path.Combine(Path.GetTempPath(), "ea-tests"), True)
    End Sub
End Class

<TestFixture>
Public Class Smoke
    <Test>
    Public Sub Placeholder()
        Assert.Pass()
    End Sub
End Class

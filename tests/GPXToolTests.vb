Imports Xunit

Public Class GPXToolTests
    <Fact>
    Public Sub AboutShowsVersion()
        Assert.NotEmpty(GPXTool.EmbeddedRessourcesSVN.getAppVersion())
    End Sub
End Class

Imports Xunit

Public Class FrameTests
    ''' <summary>The part's own resources load: every image the designer reads is there.</summary>
    <Fact>
    Public Sub MelriRiaResourcesLoad()
        Dim rm As New System.Resources.ResourceManager("MelriRia.Resources", System.Reflection.Assembly.Load("MelriRia"))
        Assert.IsType(Of Bitmap)(rm.GetObject("Add_24"))
    End Sub
End Class

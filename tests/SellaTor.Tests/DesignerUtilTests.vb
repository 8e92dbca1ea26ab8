Imports Xunit

Public Class DesignerUtilTests

    <Fact>
    Public Sub TellsTheDesktopFrameworkByItsCoreLibrary()
        ' Under the test host the two checks must disagree: design time true, run time false.
        Assert.True(SellaTor.SettingsUtil.DesignerUtil.IsDesignTime())
        Assert.False(SellaTor.SettingsUtil.DesignerUtil.IsRunTime())
    End Sub

End Class

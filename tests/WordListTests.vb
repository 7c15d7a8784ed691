Public Class WordListTests

    <Fact>
    Public Sub ReadWordsLoadsTheEnglishListThatCheckListSearches()
        Language = "English"
        ReadWords()
        Assert.True(CheckList("HOUSE"))
        Assert.False(CheckList("HOUSEZ"))
    End Sub

End Class

Public Class WordListTests

    <Fact>
    Public Sub ReadWordsLoadsTheEnglishListThatCheckListSearches()
        Language = "English"
        ReadWords()
        Assert.True(CheckList("HOUSE"))
        Assert.False(CheckList("HOUSEZ"))
        ' Names and abbreviations, capitalised in the source list, are not words.
        Assert.False(CheckList("ELIZA"))
        Assert.False(CheckList("DJ"))
    End Sub

End Class

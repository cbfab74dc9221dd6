Imports com.sap.bi.et.wad.WADTokenSearch

Public Class TokenSearchTests
    ' A listed name in other case and with underscores; no candidate; a sole candidate; a strong
    ' one beside a weak one; a strong one far ahead of the next.
    <Theory>
    <InlineData("bordeR_Width", "BORDER_WIDTH")>
    <InlineData("Item_Type", "ITEM_TYPE")>
    <InlineData("queryview", "QUERY_VIEW")>
    <InlineData("xyz", "xyz")>
    <InlineData("hight", "HEIGHT")>
    <InlineData("border", "BORDER_WIDTH")>
    <InlineData("tmplate_id", "TEMPLATE_ID")>
    Public Sub TermIsAnsweredWithoutDialog(ByVal iTerm As String, ByVal iExpected As String)
        Dim lIgnoreAll As Boolean
        Assert.Equal(iExpected, Correct(iTerm, lIgnoreAll))
        ' An opened dialog would be answered with Ignore All.
        Assert.False(lIgnoreAll)
    End Sub

    <Fact>
    Public Sub EmptyNameReturnsEmpty()
        Assert.Equal(String.Empty, WADsTokenSearch.BestApproximation(String.Empty, Nothing, False))
    End Sub

    <Fact>
    Public Sub DeferredTagsLeaveSharedAliasToVisibleTag()
        Dim lIgnoreAll As Boolean
        ' TEMPLATEID is a hidden param listed before TEMPLATE_ID.
        Assert.Equal("TEMPLATE_ID", Correct("TemplateId", lIgnoreAll))
        ' Deferred tags whose alias is free are still listed.
        Assert.Equal("DEBUG_MODE", Correct("debugmode", lIgnoreAll))
        Assert.Equal("RESET_TEMPLATE", Correct("reset_template", lIgnoreAll))
        Assert.False(lIgnoreAll)
    End Sub

    <Fact>
    Public Sub WordDistanceRanksWords()
        Assert.Equal(1000, WADsTokenSearch.WordDistance("WIDTH", "width"))
        Assert.True(WADsTokenSearch.WordDistance("widht", "WIDTH") > WADsTokenSearch.WordDistance("widht", "HEIGHT"))
        Assert.Equal(0, WADsTokenSearch.WordDistance("xyz", "WIDTH"))
    End Sub
End Class

Imports com.sap.bi.et.wad.WADTokenSearch

''' "templat" has two strong candidates, TEMPLATE and TEMPLATE_ID, so the dialog opens.
Public Class DialogTests
    ''' <summary>
    ''' Host.Find takes the first control named lsvParameters at any depth, and First throws if no
    ''' row has exactly this token text, which fails the test. The test of shown details reads the
    ''' labels right after this, so it relies on selecting a row alone to update them.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal iDialog As Form, ByVal iToken As String)
        Find(Of ListView)(iDialog, "lsvParameters").Items.Cast(Of ListViewItem).First(Function(i) i.Text = iToken).Selected = True
    End Sub

    <Fact>
    Public Sub ChangeReturnsSelectedTerm()
        Dim lIgnoreAll As Boolean
        ' Correct runs BestApproximation, and a timer hands this lambda the visible dialog while
        ' it is shown modally.
        Assert.Equal("TEMPLATE_ID", Correct("templat", lIgnoreAll,
            Sub(lDialog)
                SelectRow(lDialog, "TEMPLATE_ID")
                Press(lDialog, "btnCorrect")
            End Sub))
        ' Change leaves the ByRef flag false, so later terms would still be offered.
        Assert.False(lIgnoreAll)
    End Sub

    <Fact>
    Public Sub IgnoreReturnsTermUnchanged()
        Dim lIgnoreAll As Boolean
        ' Ignore gives back the term as typed, in lower case, not any candidate.
        Assert.Equal("templat", Correct("templat", lIgnoreAll, Sub(lDialog) Press(lDialog, "btnIgnore")))
        Assert.False(lIgnoreAll)
    End Sub

    <Fact>
    Public Sub IgnoreAllReturnsTermUnchangedAndSetsIgnoreAll()
        Dim lIgnoreAll As Boolean
        Assert.Equal("templat", Correct("templat", lIgnoreAll, Sub(lDialog) Press(lDialog, "btnIgnoreAll")))
        ' The flag comes back through Correct's ByRef parameter; Program.Main uses it to skip all
        ' later terms.
        Assert.True(lIgnoreAll)
    End Sub

    ' Two strong candidates list only weights above 300; otherwise every candidate is listed.
    <Theory>
    <InlineData("templat", "TEMPLATE Template 83%|TEMPLATE_ID Template ID 83%|RESET_TEMPLATE Reset Template 65%")>
    <InlineData("item", "ITEM_TYPE Item Type 77%|SET_ITEM_PARAMETERS Set Item Parameters 64%|" &
        "TEMPLATE Template 41%|RESET_TEMPLATE Reset Template 41%|TEMPLATE_ID Template ID 41%|" &
        "SET_DATA_PROVIDER_PARAMETERS Set Data Provider Parameters 9%|VISIBILITY Visibility 9%")>
    Public Sub DialogListsCandidatesAboveThreshold(ByVal iTerm As String, ByVal iRows As String)
        Dim lRows As String = Nothing
        ' A literal passed ByRef goes through a temporary, so the Ignore All flag is discarded
        ' here.
        Correct(iTerm, False,
            Sub(lDialog)
                ' Each row is read as token, caption and weight, from sub-items 1 and 2, while the
                ' dialog is still open.
                lRows = String.Join("|", Find(Of ListView)(lDialog, "lsvParameters").Items.Cast(Of ListViewItem).Select(
                    Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.SubItems(2).Text))
                ' The dialog must be closed, or the modal call inside Correct never returns.
                Press(lDialog, "btnIgnore")
            End Sub)
        ' Both sides are sorted, so only the rows and their count must match, not the list order.
        Assert.Equal(iRows.Split("|"c).OrderBy(Function(r) r), lRows.Split("|"c).OrderBy(Function(r) r))
    End Sub

    <Fact>
    Public Sub SelectedRowShowsCaptionTermDescriptionAndHelpByType()
        Dim lShown As New List(Of String)
        Correct("templat", False,
            Sub(lDialog)
                For Each lToken As String In {"TEMPLATE", "TEMPLATE_ID"}
                    SelectRow(lDialog, lToken)
                    ' The Boolean Enabled state is joined as "True" or "False".
                    lShown.Add(Find(Of Label)(lDialog, "txtObjectInfo").Text & " / " &
                               Find(Of Label)(lDialog, "txtObjectLongText").Text & " / " &
                               Find(Of Button)(lDialog, "btnHelp").Enabled)
                Next
                Press(lDialog, "btnIgnore")
            End Sub)
        ' Keywords have no documentation, so help stays disabled for them.
        Assert.Equal({"Template [TEMPLATE] / Marks the template's root element. / False",
                      "Template ID [TEMPLATE_ID] / Name under which the template is stored. / True"}, lShown)
    End Sub
End Class

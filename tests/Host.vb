Imports com.sap.bi.et.wad.WADTokenSearch

' The dialogs are modal and share the process's forms, so one test runs at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' Calls BestApproximation as the host does, while a timer hands the dialog it opens to a user.
Friend Module Host
    Friend Function Correct(ByVal iTerm As String, ByRef oIgnoreAll As Boolean,
                            Optional ByVal iUser As Action(Of WADdlgBestMatch) = Nothing) As String
        ' Where no dialog is expected, an opened one is answered with Ignore All for the test to see.
        If iUser Is Nothing Then iUser = Sub(lDialog) Press(lDialog, "btnIgnoreAll")
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick,
            Sub()
                Dim lDialog As WADdlgBestMatch = Application.OpenForms.OfType(Of WADdlgBestMatch).FirstOrDefault(Function(f) f.Visible)
                If lDialog Is Nothing Then Return
                lTimer.Stop()
                iUser(lDialog)
            End Sub
        lTimer.Start()
        Try
            Return WADsTokenSearch.BestApproximation(iTerm, Nothing, oIgnoreAll)
        Finally
            lTimer.Dispose()
        End Try
    End Function

    Friend Function Find(Of T As Control)(ByVal iDialog As Form, ByVal iName As String) As T
        Return CType(iDialog.Controls.Find(iName, True)(0), T)
    End Function

    Friend Sub Press(ByVal iDialog As Form, ByVal iName As String)
        Find(Of Button)(iDialog, iName).PerformClick()
    End Sub
End Module

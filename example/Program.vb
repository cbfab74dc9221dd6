Imports com.sap.bi.et.wad.WADTokenSearch

''' Corrects each term of the command line as the host does, without a parent form.
Module Program
    Sub Main(ByVal iArgs() As String)
        Dim lIgnoreAll As Boolean = False
        For Each lTerm As String In iArgs
            Dim lResult As String = lTerm
            ' Once the user has pressed Ignore All, no term is offered for correction.
            If Not lIgnoreAll Then
                lResult = WADsTokenSearch.BestApproximation(lTerm, Nothing, lIgnoreAll)
            End If
            Console.WriteLine(lTerm & " -> " & lResult & " (" & WADsTokenSearch.WordDistance(lTerm, lResult) & ")")
        Next
    End Sub
End Module

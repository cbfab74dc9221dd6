' Ranks the blank-separated words of a token list by how closely each one resembles a search
' string, using n-gram overlap. Both strings are first normalized to lowercase, with most
' punctuation turned into blanks. The search string is then cut into n-grams of two lengths, and
' every place an n-gram occurs in the blank-padded token list adds that n-gram's length as weight
' at that character position. The positions are folded into word indices, and each word's total is
' scaled against the largest attainable n-gram weight to a score capped at 1000. Results come back
' in the ByRef list, best first, together with a word-to-score table.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Collections
Imports System.Text
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Friend Class WADsLooseMatch
#Region "Member Variables and Declarations"
    ''' <summary>
    ''' A token list of MaxParLen - 2 characters or more is not matched, and FuzzyMatching returns
    ''' without assigning the result arguments.
    ''' </summary>
    Friend Const MaxParLen As Int32 = 30000
#End Region

    Friend Shared Sub GetBestApproximation(ByVal iToken As String, ByVal iValidtokens As String, _
          ByRef cResultTokens As ArrayList, ByRef cResultWeights As Hashtable)
        ' Results are filtered only by the score floor of 20 inside FuzzyMatching, not by this
        ' value.
        Dim cThreshold As Integer = 600   'cCalibThreshold
        ' The argument order is swapped: the valid tokens come first, the search token second.
        FuzzyMatching(iValidtokens, iToken, cThreshold, cResultTokens, cResultWeights)
    End Sub

#Region "Converting routines"
    ''' <summary>
    ''' Writes exactly one character per input character, so the result has the same length as
    ''' OriginStr and positions stay aligned. For example, "%Foo.Bar%" becomes "%foo bar%", length
    ''' 9.
    ''' </summary>
    Private Shared Function PrepareTheString(ByRef ConvStr As String, ByVal OriginStr As String) As Integer
        Dim lWR As New IO.StringWriter(New StringBuilder)
        Dim c As Char

        For i As Integer = 0 To OriginStr.Length - 1
            c = OriginStr.Chars(i)
            c = Char.ToLowerInvariant(c)

            If c = "%"c Then
                'allow % char
            ElseIf c = "_"c Then
                'allow _ char
            ElseIf c < "0"c Then
                'block everything apart from numbers and letters
                c = " "c
            Else
                Dim ci As Integer = AscW(c)
                Select Case ci
                    Case 196
                        c = ChrW(228)
                    Case 214
                        c = ChrW(246)
                    Case 220
                        c = ChrW(252)
                    Case 142
                        c = ChrW(132)
                    Case 153
                        c = ChrW(148)
                    Case 154
                        c = ChrW(129)
                End Select

                ' These characters sort above '0', so they need their own check.
                If (c = ":"c OrElse c = ";"c OrElse _
                    c = "<"c OrElse c = "="c OrElse _
                  c = ">"c OrElse c = "?"c OrElse _
                  c = "["c OrElse c = "]"c) Then
                    c = " "c
                End If
            End If

            lWR.Write(c)
        Next

        ConvStr = lWR.GetStringBuilder.ToString()
        Return ConvStr.Length
    End Function

#End Region
    'Search the occurrence of the N-Grams of the search string in the text parameter
    'Every N-Gram which occurs in the text parameter increases the number of found N-Grams and
    'the total position number of this first N-Gram is appended to.
    'Only the best position is allowed to be computed for every N-Gram
    'Return value is the weighted sum of the found N-Grams
    Private Shared Function NGramMatch(ByVal TextPara As String, ByVal SearchStr As String, _
                                ByVal SearchStrLen As Integer, ByVal NGramLen As Integer, _
                                ByRef MaxMatch As Integer, _
                                ByVal hshPosition As Hashtable _
                                ) As Integer
        ' NGramLen must be at most 8, or Substring throws.
        Dim CurrNGram As String = "        " 'fill current N-Gram with 8 blanks
        CurrNGram = CurrNGram.Substring(0, NGramLen)   'cut to the given length
        ' This is the number of start positions. It is zero or less when the search string is
        ' shorter than NGramLen, which leaves MaxMatch and the result at 0.
        Dim N_SearchStrLen As Integer = SearchStrLen - NGramLen + 1
        Dim i As Integer = 0
        Dim FoundNGramNo As Integer = 0
        MaxMatch = 0

        Do While (i < N_SearchStrLen)
            CurrNGram = SearchStr.Substring(i, NGramLen)

            ' This skips n-grams whose blank is second to last. For "%foo bar%" with length 5,
            ' "foo b" at i=1 jumps i to 4, so "oo ba" and "o bar" are never counted. With length 2
            ' the test compares character 0 with itself and never fires.
            If ((CurrNGram.Chars(NGramLen - 2) = " "c) AndAlso _
               (CurrNGram.Chars(0) <> " "c)) Then
                i = i + (NGramLen - 3)
            Else
                ' Skipped n-grams do not raise the attainable maximum, so they never lower the
                ' score.
                MaxMatch = MaxMatch + NGramLen
                If (TextPara.IndexOf(CurrNGram) > -1) Then
                    FoundNGramNo = FoundNGramNo + 1
                    ' Every occurrence adds weight at its own position, but the n-gram counts only
                    ' once in FoundNGramNo.
                    Dim pPos As Integer = TextPara.IndexOf(CurrNGram)
                    Do While (pPos > -1)     ' if it occure more than once then decrease pos
                        AddHash(hshPosition, pPos, NGramLen)
                        pPos = TextPara.IndexOf(CurrNGram, pPos + 1)
                    Loop
                End If
            End If
            i = i + 1
        Loop

        Return (FoundNGramNo * NGramLen)
    End Function

    'Adds the weight iWeight to position iPos in hashtable iHash.
    'If the position does not yet exist, it is added
    Private Shared Sub AddHash(ByVal iHash As Hashtable, ByVal iPos As Integer, ByVal iWeight As Integer)
        ' Sums the weights per position or word key.
        If (iHash.ContainsKey(iPos)) Then
            iHash(iPos) = (CInt(iHash(iPos)) + iWeight)
        Else
            iHash(iPos) = iWeight
        End If
    End Sub


    Private Shared Function FuzzyMatching(ByVal iValidTokens As String, ByVal SearchStr As String, _
            ByVal Threshold As Integer, _
            ByRef cResultMatches As ArrayList, _
            ByRef cResultWeights As Hashtable) As Integer


        Dim ConvStr As String = " "
        Dim SearchStrLen As Integer
        Dim MaxMatchSmall As Integer
        Dim TextParaSmall As String

        ' Replaces the local SearchStr with its normalized form.
        SearchStrLen = PrepareTheString(SearchStr, SearchStr)
        'To find word variants the n-gram length should be small, but for more
        'than 6 characters larger n-gramms are preffered
        Dim sNGL As Integer = 3
        ' For "%abc%" (length 5) the lengths are 3 and 2. For "%abcdef%" they are 3 and 5.
        Dim bNGL As Integer = If(SearchStrLen < 7, 2, 5)

        TextParaSmall = iValidTokens
        Dim TextParaLen As Integer = PrepareTheString(ConvStr, TextParaSmall)
        ' The leading blank makes Countword's field count match GetWord's index. In " %abc%
        ' %def%", position 7 gives " %abc% ", which has 3 fields, and GetWord(...,3) returns
        ' "%def%".
        ConvStr = " " & ConvStr

        Dim MaxMatchBig As Integer


        Dim FoundNGramWSumSmall As Integer
        Dim FoundNGramWSumBig As Integer

        Dim hshPositionssmall As New Hashtable

        If (TextParaLen < (MaxParLen - 2)) Then

            ' Both passes write into the same position table, so a word's weight is the sum of its
            ' hits from both n-gram lengths.
            FoundNGramWSumSmall = NGramMatch(ConvStr, SearchStr, SearchStrLen, sNGL, MaxMatchSmall, hshPositionssmall)
            FoundNGramWSumBig = NGramMatch(ConvStr, SearchStr, SearchStrLen, bNGL, MaxMatchBig, hshPositionssmall)

            Dim MatchVal As Double = 1000 * (FoundNGramWSumSmall + FoundNGramWSumBig) / (MaxMatchSmall + MaxMatchBig)
            If MatchVal >= Threshold Then
#If TRACE = 1 Then
                Trace.Write("Match found: " & MatchVal & " - ParaMType: " & ConvStr)
#End If
            End If
        Else
            If Log.TraceLevel = Log.Level.Debug Then
                Log.Debug.Fail("END OF STORY", "")
            End If
            Return 1
        End If

        Dim hshWords As Hashtable = hshPositionToHshWords(ConvStr, hshPositionssmall)
        Dim alPositions As New ArrayList(hshWords.Values)
        ' The sort and reverse put the weights in descending order, so the results are added best
        ' first.
        alPositions.Sort()
        alPositions.Reverse()
        cResultWeights = New Hashtable(alPositions.Count)
        cResultMatches = New ArrayList(alPositions.Count)

        Dim iValue As Integer
        Dim iValueLast As Integer = -1
        For Each iValue In alPositions
            If iValue <> iValueLast Then
                Dim iKey As Integer
                Dim alKeys As New ArrayList(hshWords.Keys)
                For Each iKey In alKeys
                    If CType(hshWords.Item(iKey), Integer) = iValue Then
                        Dim cWeight As Integer
                        ' For "%abc%", MaxMatchSmall=9 and MaxMatchBig=8. An exact word collects
                        ' 9+8=17, and 17*1000\17 gives 1000. Repeated n-grams inside a word can
                        ' push the weight past the total, which is why it is capped.
                        cWeight = Math.Min(iValue * 1000 \ (MaxMatchSmall + MaxMatchBig), 1000)
                        If cWeight > 20 Then
                            ' A word can be reached more than once, through equal weights or a
                            ' word that occurs twice in the text. Only its first score is kept.
                            If Not cResultWeights.ContainsKey(GetWord(ConvStr, iKey)) Then
                                cResultMatches.Add(GetWord(ConvStr, iKey))
                                cResultWeights.Add(GetWord(ConvStr, iKey), cWeight)
                            Else
                                Log.Debug.Assert(CType(cResultWeights(GetWord(ConvStr, iKey)), Integer) = cWeight, "No information provided", "")
                            End If
                        End If
                    End If
                Next
            End If
        Next

        Return 0
    End Function

    Private Shared Function GetWord(ByVal iStr As String, _
            ByVal ipos As Int32) As String
        ' ipos is a 1-based field index.
        Return iStr.Split(" "c)(ipos - 1)
    End Function

    Private Shared Function hshPositionToHshWords(ByVal str As String, ByVal hshposition As Hashtable) As Hashtable
        Dim hshStringToHshWord As New Hashtable
        Dim i As Integer
        For Each i In hshposition.Keys
            Dim iKeyNew As Integer = WADsLooseMatch.Countword(str, i)
            WADsLooseMatch.AddHash(hshStringToHshWord, iKeyNew, CType(hshposition(i), Integer))
        Next
        Return hshStringToHshWord
    End Function

    ''' <summary>
    ''' Counts the blank-separated fields before position ipos.
    ''' </summary>
    Private Shared Function Countword(ByVal str As String, _
        ByVal ipos As Int32) As Int32
        ' Example: " %abc% %d" gives 3 fields, so positions inside the second word map to 3.
        Return str.Substring(0, ipos).Split(" "c).Length
    End Function

End Class

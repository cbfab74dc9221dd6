' A dialog that lists ranked replacements for a term the caller could not recognize and returns
' the one the user picks. The caller runs Init with candidate tokens and their raw weights; Init
' clears the shared weight table, keeps candidates above the threshold and adds one
' TokenListViewItem each, whose constructor fills icon, caption and description from metadata.
' Selecting a row fills the info panel and enables help. Double-click or Change stores the row's
' Tag in ResultXParam with OK, Ignore stores an empty string with Cancel, and both hide the form
' so the caller can still read ResultXParam.
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.common

Public Class WADdlgBestMatch


#Region " Type-Declarations"


    ''' <summary>
    ''' One list row per candidate: Text is the plain token, Tag keeps the X-token given to the
    ''' constructor, and SubItems 1 to 3 hold caption, quality percentage and description.
    ''' </summary>
    Friend Class TokenListViewItem
        Inherits System.Windows.Forms.ListViewItem

        ''' <summary>
        ''' Distinct weights seen since the last Reset, keyed by the weight's string form; its Count
        ''' picks the row background.
        ''' </summary>
        Private Shared sHshQuality      As Hashtable = New Hashtable
        ''' <summary>
        ''' Caption cache keyed by token and filled together with the description cache, so a key
        ''' here implies one there; Reset does not clear either cache, so texts persist across uses
        ''' of the dialog.
        ''' </summary>
        Private Shared sHshCaptionTexts As Hashtable = New Hashtable
        Private Shared sHshDescriptionTexts As Hashtable = New Hashtable

        ''' <summary>
        ''' Clears only the weight table; call it before adding a new list so colouring starts again
        ''' at the first band.
        ''' </summary>
        Friend Shared Sub Reset()
            sHshQuality = New Hashtable
        End Sub

        Friend Sub New(ByVal iXToken As String, ByVal iWeight As Double)
            Dim lToken As String
            lToken = WADsTokenSearch.getTokenFromXToken(iXToken)

            Text = lToken
            Dim type As WADsTokenSearch.EnumTokenType = WADsTokenSearch.getTokenTypeFromToken(Text)
            Tag = iXToken

            'set image for token type
            Select Case type
                Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                    ImageIndex = Resources.WADImages.IconIndex_bicommand
                Case WADsTokenSearch.EnumTokenType.DPTYPE
                    ImageIndex = Resources.WADImages.IconIndex_bidata_provider
                Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                    ImageIndex = Resources.WADImages.IconIndex_biitem
                Case WADsTokenSearch.EnumTokenType.KEYWORD
                    ImageIndex = Resources.WADImages.IconIndex_bikeyword
                ' Parameter rows keep the default ImageIndex, so they show no icon and the
                ' selection handler clears the logo for them.
                Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                    'do nothing
            End Select


            Dim tmpCaption As String
            Dim tmpDescription As String
            ' A cached token skips the metadata lookup entirely.
            If sHshCaptionTexts.ContainsKey(lToken) Then
                tmpCaption = CStr(sHshCaptionTexts.Item(lToken))
                tmpDescription = CStr(sHshDescriptionTexts.Item(lToken))
            Else
                Select Case type
                    Case WADsTokenSearch.EnumTokenType.COMMANDTYPE,
                         WADsTokenSearch.EnumTokenType.ITEMTYPE,
                         WADsTokenSearch.EnumTokenType.DPTYPE
                        With WADcMetadata.getMItem(lToken.ToUpperInvariant)
                            tmpCaption = .Caption
                            tmpDescription = .Description
                        End With
                    Case WADsTokenSearch.EnumTokenType.KEYWORD
                        With WADcMetadata.getNonMItem(lToken.ToUpperInvariant)
                            tmpCaption = .Caption
                            tmpDescription = .Description
                        End With
                    Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                        With WADcMetadata.getParameter(lToken.ToUpperInvariant)
                            tmpCaption = .Caption
                            tmpDescription = .Description
                        End With
                End Select
                ' In Visual Basic, Nothing compares equal to String.Empty, so a missing text or an
                ' unmatched type also falls back to the token itself.
                If tmpCaption = String.Empty Then tmpCaption = lToken
                If tmpDescription = String.Empty Then tmpDescription = lToken

                sHshCaptionTexts.Add(lToken, tmpCaption)
                sHshDescriptionTexts.Add(lToken, tmpDescription)
            End If

            'add the quality to hashtable
            If Not sHshQuality.Contains(iWeight.ToString()) Then
                sHshQuality.Add(iWeight.ToString(), iWeight)
            End If

            'set background color of the row according to the amount of different weights
            Select Case sHshQuality.Count
                Case 1
                    BackColor = Color.Honeydew

                Case 3
                    BackColor = Color.Azure

                Case 2
                    BackColor = Color.LightYellow

                Case 4
                    BackColor = Color.LavenderBlush

            End Select

            'the item text
            SubItems.Add(New ListViewSubItem(Me, tmpCaption))

            'the quality
            Dim lQual As Integer = CInt(iWeight)
            ' CInt rounds half to even, so 87.5 shows as 88% and 86.5 as 86%.
            SubItems.Add(New ListViewSubItem(Me, CStr(lQual) & "%"))

            'the description text
            SubItems.Add(New ListViewSubItem(Me, tmpDescription))

        End Sub

    End Class

#End Region

    ''' <summary>
    ''' Load Event of the dialog
    ''' </summary>
    ''' <remarks>
    ''' Translates the buttons and column headers and clears the object info
    ''' </remarks>
    Private Sub WADdlgBestMatch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
 
        'translate buttons
        Me.btnCorrect.Text = WADR3Text.WADText("834", "Change")
        Me.btnIgnore.Text = WADR3Text.WADText("801", "Ignore")
        Me.btnIgnoreAll.Text = WADR3Text.WADText("805", "Ignore All")

        Me.lcoParameter.Text = WADR3Text.WADText("803", "BI-Term")
        Me.lcoCaption.Text = WADR3Text.WADText("434", "Caption")
        Me.lcoQual.Text = WADR3Text.WADText("800", "Probability")
        Me.txtObjectInfo.Text = String.Empty
        Me.txtObjectLongText.Text = String.Empty
        Me.pctObjectLogo.Image = Nothing

    End Sub

    ''' <summary>
    ''' Nothing until the user first acts, and Init does not reset it, so a reused instance keeps
    ''' its earlier result.
    ''' </summary>
    Private mResultXParam As String
    Public ReadOnly Property ResultXParam() As String
        Get
            Return mResultXParam
        End Get
    End Property
    ''' <summary>
    ''' X-token of the single selected row; cleared when the selection is not exactly one row.
    ''' </summary>
    Private mSelToken As String

    ''' <summary>
    ''' Raw weights are integers in tenths of a percent: a candidate shows only if its raw weight is
    ''' strictly greater than iThreshhold, then displays raw/10, e.g. raw 875 with threshold 500
    ''' shows as 88%.
    ''' </summary>
    Friend Sub Init(ByVal iQuest As String, ByVal iResultArray As ArrayList, ByVal iResultWeights As Hashtable, ByVal iThreshhold As Integer)
        Me.Text = WADR3Text.WADText("835", "BI Term Correction Assistant")
        Me.txtTopName.Text = WADR3Text.WADText("836", "Unrecognized Term '&1'", iQuest)
        Me.txtTopDescription.Text = WADR3Text.WADText("837", "Choose an alternative for this term or press '&1' to leave it unchanged.", Me.btnIgnore.Text)
        Me.lsvParameters.LargeImageList = BExSharedImageList.SmallImageList
        Me.lsvParameters.SmallImageList = BExSharedImageList.SmallImageList

        Dim lToken As String

        ' Must run before the loop so colour bands start fresh for this list.
        TokenListViewItem.Reset()
        For Each lToken In iResultArray
            ' A token with no entry in iResultWeights yields Nothing, which CInt turns into 0, so
            ' it is skipped unless the threshold is negative.
            If CInt(iResultWeights(lToken)) > iThreshhold Then
                Dim lTokenWeight As Double = CInt(iResultWeights.Item(lToken)) / 10
                Dim lNewLVI As New TokenListViewItem(lToken, lTokenWeight)
                Me.lsvParameters.Items.Add(lNewLVI)
            End If
        Next
        ' Runs once rows exist so the caption column width accounts for a vertical scrollbar.
        Call Me.lsvParameters_Resize(Nothing, Nothing)
    End Sub

    Private Sub lsvParameters_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.DoubleClick
        ' With no selection nothing happens and the dialog stays open.
        If Not Me.lsvParameters.SelectedItems Is Nothing AndAlso Me.lsvParameters.SelectedItems.Count <> 0 Then
            Me.mResultXParam = CStr(Me.lsvParameters.SelectedItems(0).Tag)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        Me.mResultXParam = String.Empty
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnCorrect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorrect.Click
        ' Change reuses the double-click path so both give the same result.
        Me.lsvParameters_DoubleClick1(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The caption column gets whatever width the BI-term and probability columns leave over.
    ''' </summary>
    Private Sub lsvParameters_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvParameters.Resize
        Dim lCalculatedWidth As Integer
        lCalculatedWidth = Me.lsvParameters.Width

        Dim lSpaceForScrollbar As Double = 5
        ' Estimates the list's content height as (font height + 5) per row, e.g. font 13 and 10
        ' rows give 180; above the control height, 19 pixels are kept for the scrollbar.
        Dim vHeight As Double = (Me.lsvParameters.Font.Height + lSpaceForScrollbar) * Me.lsvParameters.Items.Count
        If vHeight > Me.lsvParameters.Height Then lCalculatedWidth -= 19
        lCalculatedWidth -= (Me.lcoParameter.Width)
        lCalculatedWidth -= (Me.lcoQual.Width)
        Me.lcoCaption.Width = lCalculatedWidth
    End Sub

    Private Sub lsvParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal eargs As System.EventArgs) Handles lsvParameters.SelectedIndexChanged

        Dim lItem As TokenListViewItem

        ' With zero or several rows selected, help is disabled and the info panel keeps its last
        ' text.
        If (Me.lsvParameters.SelectedItems Is Nothing) OrElse (Me.lsvParameters.SelectedItems.Count <> 1) Then
            Me.btnHelp.Enabled = False
            Me.mSelToken = ""
            Exit Sub
        End If

        ' The cast holds because Init adds only TokenListViewItem rows.
        lItem = CType(Me.lsvParameters.SelectedItems(0), TokenListViewItem)

        ' Shows the caption followed by the token in brackets.
        Me.txtObjectInfo.Text = lItem.SubItems(1).Text & " [" & lItem.Text & "]"
        Me.txtObjectLongText.Text = lItem.SubItems(3).Text
        ' Parameter rows carry ImageIndex -1, so the range check leaves the logo empty for them.
        If lItem.ImageIndex > -1 AndAlso lItem.ImageIndex < lItem.ImageList.Images.Count Then
            Me.pctObjectLogo.Image = lItem.ImageList.Images(lItem.ImageIndex)
        Else
            Me.pctObjectLogo.Image = Nothing
        End If
        Dim lToken As String = CStr(lItem.Tag)
        Select Case WADsTokenSearch.getTokenTypeFromXToken(lToken)
            Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                Me.btnHelp.Enabled = True
            Case WADsTokenSearch.EnumTokenType.DPTYPE
                Me.btnHelp.Enabled = True
            Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                Me.btnHelp.Enabled = True
            ' Keywords have no help and leave the handler before mSelToken is assigned, matching
            ' the help button that does nothing for keywords.
            Case WADsTokenSearch.EnumTokenType.KEYWORD
                Me.btnHelp.Enabled = False
                Exit Sub
            Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                Me.btnHelp.Enabled = True
        End Select
        Me.mSelToken = lToken
    End Sub

    ''' <summary>
    ''' Parameter names open the parameter help type; commands, data providers and items open
    ''' unstructured help.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal ex As System.EventArgs) Handles btnHelp.Click
        If Not Me.lsvParameters.SelectedItems Is Nothing AndAlso Me.lsvParameters.SelectedItems.Count <> 0 Then
            Dim lToken As String = CStr(Me.lsvParameters.SelectedItems(0).Tag)
            Dim lTokenType As WADsTokenSearch.EnumTokenType = WADsTokenSearch.getTokenTypeFromXToken(lToken)
            lToken = WADsTokenSearch.getTokenFromXToken(lToken)
            Select Case lTokenType
                Case WADsTokenSearch.EnumTokenType.KEYWORD
                    'do nothing
                Case WADsTokenSearch.EnumTokenType.COMMANDTYPE
                    WADBackend.WADBackendServices.LaunchBIDocu(lToken, WADBackend.WADBackendServices.EnumHelpServiceType.unstructured)
                Case WADsTokenSearch.EnumTokenType.DPTYPE
                    WADBackend.WADBackendServices.LaunchBIDocu(lToken, WADBackend.WADBackendServices.EnumHelpServiceType.unstructured)
                Case WADsTokenSearch.EnumTokenType.ITEMTYPE
                    WADBackend.WADBackendServices.LaunchBIDocu(lToken, WADBackend.WADBackendServices.EnumHelpServiceType.unstructured)
                Case WADsTokenSearch.EnumTokenType.PARAMETERNAME
                    WADBackend.WADBackendServices.LaunchBIDocu(lToken, WADBackend.WADBackendServices.EnumHelpServiceType.parameter)
            End Select
        End If
    End Sub
End Class

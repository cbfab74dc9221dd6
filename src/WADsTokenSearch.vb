Option Strict On
Option Explicit On 
Option Infer Off
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.wadconst

Imports System.Windows.Forms
Imports System.Xml
Imports System.Collections


''' The Class is used to find the best approximation to a given 
''' name of parameters within the wad. Its difficult to find the best approximation,
''' to avoid an exhaustive search, it uses a cleaver search based on token.  
''' For furter information see Requirements About XParameter
Public Class WADsTokenSearch

    'there are different types of "tokens".
    'e.g.: paramname, keyword, commandtype, itemtype
    'every token can have its synonym
    Friend Enum EnumTokenType
        PARAMETERNAME
        KEYWORD
        COMMANDTYPE
        ITEMTYPE
        DPTYPE
    End Enum

    ''' <summary>
    ''' Both thresholds are on the matcher's 0–1000 weight scale. cThreshholdBlind is 700.
    ''' </summary>
    Friend Const cThreshhold As Int32 = 300 'ab dem Schwellwert wird ein Ergebnis 
    'als relevant in Betracht gezogen
    Friend Const cThreshholdBlind As Int32 = cThreshhold + 400 'ab dem Schwellwert wird ein Ergebnis als ein 
    'sehr starker "Kandidat" angesehen.
    Private Const cSafeDelta As Int32 = 300 ' wenn der Treffer um diesen Wert schlechter ist als der beste, 
    'dann soll kein weiterer Dialog gestartet werden

    Private Shared mSSB As New System.IO.StringWriter
    Private Shared pMDInfo As BExXMLServices.BExXMLDoc
    Private Shared pMDXmlElement As XmlElement
    ''' <summary>
    ''' Tag elements held back during Init so they can only take aliases that visible tags left
    ''' free.
    ''' </summary>
    Private Shared pRestTagList As ArrayList


    'Pair of X-Token to T-Token
    Private Shared smHshXTokenToToken As Hashtable
    'Pair of XToken to tokentype
    Private Shared smHshTokenToTokenType As Hashtable

    ''' returns the best alternative to a given iParamName
    Public Overloads Shared Function BestApproximation( _
                    ByVal iParamName As String, _
                    ByVal iParentForm As Form, _
                    ByRef iIgnoreAll As Boolean _
                        ) As String

        If iParamName = String.Empty Then
            Return String.Empty
        End If
        ' Uses the same form as Try2AddTag, e.g. "My_Param" becomes "%myparam%". That lets an
        ' exact name be found as a substring of the list.
        Dim iXParam As String = "%" & iParamName.Replace("_", "").ToLowerInvariant & "%"
        Dim lResult As String = BestApproximationList(iParamName, iXParam, iParentForm, iIgnoreAll)
        ' If no choice is made, the caller gets the original name back unchanged.
        If lResult = String.Empty Then
            Return iParamName
        End If

        Return getTokenFromXToken(lResult)
    End Function

    Private Shared Function BestApproximationList( _
            ByVal iQuest As String, _
            ByVal iXParam As String, _
            ByVal iParentForm As Form, _
            ByRef iIgnoreAll As Boolean _
            ) As String

        Dim lXParamList As String = GetXParamList()

        'If Token is a perfect match, then return the iToken
        If lXParamList.IndexOf(iXParam) > -1 Then
            Return iXParam
        End If

        Dim lResult As ArrayList
        Dim lResultWeight As Hashtable
        WADsLooseMatch.GetBestApproximation(iXParam, lXParamList, _
            lResult, lResultWeight)

        ' This also covers a list too long to match, where the results stay Nothing.
        If lResult Is Nothing OrElse lResult.Count = 0 Then
            Return String.Empty
        End If

        If lResult.Count = 1 Then
            Return CType(lResult(0), String)
        End If

        ' These checks run from the strictest to the broadest, so their order decides which one
        ' returns. This one lets a sole perfect score win.
        If CType(lResultWeight(lResult(0)), Int32) = 1000 _
            AndAlso CType(lResultWeight(lResult(1)), Int32) < 1000 Then
            Return CType(lResult(0), String)
        End If

        'If the the deltas of the highest value and the value before is too large,
        'then assume that only one result is relevant
        If CType(lResultWeight(lResult(0)), Int32) > cThreshholdBlind _
            AndAlso CType(lResultWeight(lResult(1)), Int32) < cThreshhold Then
            Return CType(lResult(0), String) 'return the only sensefool result
        End If

        'If the highest value is situated in the area of a strong candidate,
        'and if the delta to the following best lies beyond the threshhold of 
        'a strong candidate, then ...
        If CType(lResultWeight(lResult(0)), Int32) > cThreshholdBlind _
            AndAlso CType(lResultWeight(lResult(1)), Int32) + cThreshhold < _
            CType(lResultWeight(lResult(0)), Int32) Then
            Return CType(lResult(0), String) 'return the only sensefool result
        End If

        'if there are still two blind candidates,
        'then ask user
        If CType(lResultWeight(lResult(0)), Int32) > cThreshholdBlind AndAlso _
            CType(lResultWeight(lResult(1)), Int32) > cThreshholdBlind Then
            ' The dialog gets threshold 300 when two strong candidates compete, and 0 otherwise.
            Return PromptRequestUser(iQuest, lResult, lResultWeight, _
                            cThreshhold, _
                            iParentForm, _
                            iIgnoreAll)
        End If

        'otherwise ask user
        Return PromptRequestUser(iQuest, lResult, lResultWeight, _
                            0, _
                            iParentForm, _
                            iIgnoreAll)

    End Function


    ''' Return a list of all names, which can be adressed by the enduser
    ''' The names consists of a token and its synonym
    ''' e.g.: (token, synonym1, synonym2, ..., synonym(n))
    Private Shared Function GetXParamList() As String
        Return mSSB.GetStringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Builds the alias list and lookup tables once, on first use of the class.
    ''' </summary>
    Shared Sub New()
        Init()
    End Sub
    Public Shared Sub Init()

        smHshXTokenToToken = New Hashtable
        smHshTokenToTokenType = New Hashtable
        Dim xmlTagListFile As BExXMLServices.BExXMLDoc = Resources.TagListFile.TagListFileDoc

        Dim lList As XmlNodeList = xmlTagListFile.SelectNodes("//bi:TAG", BINamespaceManager.xmlnsmgr)
        Dim lElement As XmlElement

        pRestTagList = New ArrayList
        For Each lElement In lList
            Dim iGenericName As String = lElement.GetAttribute("genericname")
            Dim ipName As String = lElement.GetAttribute("name")

            ' Hidden or unassigned tags are deferred so visible tags and keywords claim their
            ' aliases first. Try2AddTag keeps the first owner of an alias. Other genericname
            ' values are ignored.
            Select Case iGenericName
                Case "param"
                    Dim lParam As WADcMetadata.ParamEntry = WADcMetadata.getParameter(ipName)
                    Dim lParamtype As String = lParam.ParamType
                    Dim Paramgroupname As String = lParam.Groupname
                    ' AndAlso binds tighter than OrElse, so this means HIDDEN type or
                    ' PGR_UNASSIGNED group.
                    If lParamtype IsNot Nothing AndAlso lParamtype.Equals("HIDDEN") _
                        OrElse Paramgroupname IsNot Nothing AndAlso Paramgroupname.Equals("PGR_UNASSIGNED") Then
                        'Rememer for processing
                        pRestTagList.Add(lElement)
                        Continue For
                    End If
                    Try2AddTag(ipName, ipName, EnumTokenType.PARAMETERNAME)
                Case "command"
                    Dim lCommandGroupname As String = WADcMetadata.getMItem(ipName).Groupname
                    If lCommandGroupname.Equals("CGR_HIDDEN") Then
                        'Rememer for processing
                        pRestTagList.Add(lElement)
                        Continue For
                    End If
                    Try2AddTag(ipName, ipName, EnumTokenType.COMMANDTYPE)
                Case "item"
                    Dim lCommandGroupname As String = WADcMetadata.getMItem(ipName).Groupname
                    If lCommandGroupname.Equals("CGR_HIDDEN") Then
                        'Rememer for processing
                        pRestTagList.Add(lElement)
                        Continue For
                    End If
                    Try2AddTag(ipName, ipName, EnumTokenType.ITEMTYPE)
                Case "data_provider"
                    Dim lDPGroupname As String = WADcMetadata.getMItem(ipName).Groupname
                    If lDPGroupname.Equals("CGR_HIDDEN") Then
                        'Rememer for processing
                        pRestTagList.Add(lElement)
                        Continue For
                    End If
                    Try2AddTag(ipName, ipName, EnumTokenType.DPTYPE)
            End Select
        Next

        ' Keywords are added after the visible tags but before the deferred ones.
        lList = xmlTagListFile.SelectNodes("//bi:METATAG", BINamespaceManager.xmlnsmgr)
        For Each lElement In lList
            Try2AddTag(lElement.GetAttribute("name"), _
                    lElement.GetAttribute("name"), _
                    EnumTokenType.KEYWORD)
        Next

        ' Deferred tags go last; an alias that is already taken is only traced.
        Try2ProcessRestTags()
    End Sub

    Private Shared Sub Try2ProcessRestTags()
        For Each iElement As XmlElement In pRestTagList
            Dim iGenericName As String = iElement.GetAttribute("genericname")
            Dim ipName As String = iElement.GetAttribute("name")
            Dim lSuccess As Boolean
            Select Case iGenericName
                Case "param"
                    lSuccess = Try2AddTag(ipName, ipName, EnumTokenType.PARAMETERNAME)
                Case "command"
                    lSuccess = Try2AddTag(ipName, ipName, EnumTokenType.COMMANDTYPE)
                Case "item"
                    lSuccess = Try2AddTag(ipName, ipName, EnumTokenType.ITEMTYPE)
                Case "data_provider"
                    lSuccess = Try2AddTag(ipName, ipName, EnumTokenType.DPTYPE)
            End Select
            If Not lSuccess Then
                BExTrace.WriteLineADMIN("Keyword could not be added without conflicts: ", ipName)
            End If
        Next
    End Sub

    ''' Add the new alias to extended parameter name list
    ''' if not already exists
    ''' A name consists of alias name and the real parameter name
    ''' Update the Hashtables which provide the translation from xtoken to token
    ''' and from token to tokentype
    Private Shared Function Try2AddTag( _
            ByVal iAlias As String, _
        ByVal iParamname As String, _
            ByVal iTokenType As EnumTokenType _
            ) As Boolean
        ' Example: "Item_Type" becomes "%itemtype%". Names that differ only in case or underscores
        ' share one alias, and the first one added keeps it.
        Dim iXalias As String = "%" & iAlias.Replace("_", "").ToLowerInvariant & "%"
        If Not smHshXTokenToToken.ContainsKey(iXalias) Then
            smHshXTokenToToken.Add(iXalias, iParamname)
            'Type can only be added if not already less specific
            If Not smHshTokenToTokenType.ContainsKey(iParamname) Then
                smHshTokenToTokenType.Add(iParamname, iTokenType)
            End If
            ' Entries are separated by single blanks, which the matcher splits words on.
            If mSSB.GetStringBuilder.ToString.Length > 0 Then
                mSSB.Write(" ")
            End If
            mSSB.Write(iXalias)
            Return True
        End If
        Return False
    End Function

    ''' Convert the given XToken (which ends with a % char) to the complete name (in wad.iPD-file)
    ''' (Convert x-token to token)
    Friend Shared Function getTokenFromXToken( _
            ByVal iXToken As String _
            ) As String
        ' Returns Nothing for an unknown X-token.
        Return CType(smHshXTokenToToken.Item(iXToken), String)
    End Function

    Friend Shared Function getTokenTypeFromXToken( _
        ByVal iXToken As String _
        ) As EnumTokenType
        ' For an unknown X-token, the empty token is not found, and Nothing converts to 0, which is PARAMETERNAME.
        Return CType(smHshTokenToTokenType(If(getTokenFromXToken(iXToken), String.Empty)), EnumTokenType)
    End Function

    Friend Shared Function getTokenTypeFromToken( _
            ByVal iToken As String _
            ) As EnumTokenType
        Return CType(smHshTokenToTokenType(iToken), EnumTokenType)
    End Function

    ''' Ask the correct parameter.
    Private Shared Function PromptRequestUser( _
                ByVal iQuest As String, _
                ByVal iResultArray As ArrayList, _
                ByVal iResultWeights As Hashtable, _
                ByVal iThreshhold As Int32, _
                ByVal iParentForm As Form, _
                ByRef iIgnoreAll As Boolean _
                ) As String

        Dim lBestmatchDlg As New WADdlgBestMatch
        lBestmatchDlg.Init(iQuest, iResultArray, iResultWeights, iThreshhold)
        Dim lReturn As DialogResult = WADDialogStarter.ShowDialog(lBestmatchDlg, iParentForm)

        If lReturn = DialogResult.OK Then
            Return lBestmatchDlg.ResultXParam
        ElseIf lReturn = DialogResult.Abort Then
            ' Abort and Cancel both return empty, so the caller keeps the original name.
            Return String.Empty 'user wants to skip this bestmatch and handle it manually
        ElseIf lReturn = DialogResult.Cancel Then
            Return String.Empty 'only take this bestmatch
        ElseIf lReturn = DialogResult.Ignore Then
            ' Tells the caller not to offer a match for any remaining tokens.
            iIgnoreAll = True
            Return String.Empty 'the user doesn't want to process any remaining tokens
            'for bestMatch
        Else
            Log.Trace.Fail("Unallowed dialog return value" & CInt(lReturn), "")
            Return String.Empty
        End If
    End Function

    ''' Returns the difference of two given names in %
    Public Shared Function WordDistance(ByVal iWordA As String, ByVal iWordB As String) As Double
        ' Unlike BestApproximation, underscores are kept. Lowercasing happens inside the matcher.
        iWordA = "%" & iWordA & "%"
        iWordB = "%" & iWordB & "%"

        Dim lResult As ArrayList
        Dim lResultHash As Hashtable
        ' iWordB is the whole candidate list. If it contains blanks or separators, it is split
        ' into several words.
        WADsLooseMatch.GetBestApproximation(iWordA, iWordB, lResult, lResultHash)

        If lResult Is Nothing OrElse lResult.Count = 0 Then
            Return 0
        End If

        If lResult.Count > 0 Then
            ' Returns the top weight from 0 to 1000 as a whole number. The result is 0 when no
            ' word scores above 20.
            Return CInt(lResultHash.Item(lResult(0)))
        End If
        Return 0
    End Function

End Class

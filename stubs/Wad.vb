' Stand-in for the host designer application: its tag list, metadata server, texts, dialogs and
' documentation server.

Namespace com.sap.bi.et.wad.Resources
    Public Class TagListFile
        ' Loaded once from the embedded TagList.xml.
        Public Shared ReadOnly TagListFileDoc As com.sap.bi.et.common.BExXMLServices.BExXMLDoc = Load()

        Private Shared Function Load() As com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            Dim lDoc As New com.sap.bi.et.common.BExXMLServices.BExXMLDoc
            lDoc.Load(GetType(TagListFile).Assembly.GetManifestResourceStream("TagList.xml"))
            Return lDoc
        End Function
    End Class

    Public Class WADImages
        Public Const IconIndex_bicommand As Integer = 0
        Public Const IconIndex_bidata_provider As Integer = 1
        Public Const IconIndex_biitem As Integer = 2
        Public Const IconIndex_bikeyword As Integer = 3
    End Class
End Namespace

Namespace com.sap.bi.et.wad.WADBackend
    Public Class WADBackendServices
        Public Enum EnumHelpServiceType
            unstructured
            parameter
        End Enum

        ' The documentation server can't be had: the request is traced.
        Public Shared Sub LaunchBIDocu(ByVal iTerm As String, ByVal iType As EnumHelpServiceType)
            System.Diagnostics.Trace.WriteLine("LaunchBIDocu " & iTerm & " " & iType.ToString())
        End Sub
    End Class
End Namespace

Namespace com.sap.bi.et.wad
    ''' <summary>
    ''' The metadata the host gets from its server, read from the attributes of TagList.xml.
    ''' Names are compared without case; a missing name or attribute gives empty strings.
    ''' </summary>
    Public Class WADcMetadata
        Public Class MItemEntry
            Public Groupname, Caption, Description As String

            Friend Sub New(ByVal iElement As XmlElement)
                Groupname = iElement.GetAttribute("groupname")
                Caption = iElement.GetAttribute("caption")
                Description = iElement.GetAttribute("description")
            End Sub
        End Class

        Public Class ParamEntry
            Inherits MItemEntry
            Public ParamType As String

            Friend Sub New(ByVal iElement As XmlElement)
                MyBase.New(iElement)
                ParamType = iElement.GetAttribute("paramtype")
            End Sub
        End Class

        Public Shared Function getParameter(ByVal iName As String) As ParamEntry
            Return New ParamEntry(Find("//bi:TAG[@genericname='param']", iName))
        End Function

        Public Shared Function getMItem(ByVal iName As String) As MItemEntry
            Return New MItemEntry(Find("//bi:TAG[@genericname!='param']", iName))
        End Function

        Public Shared Function getNonMItem(ByVal iName As String) As MItemEntry
            Return New MItemEntry(Find("//bi:METATAG", iName))
        End Function

        Private Shared Function Find(ByVal iXPath As String, ByVal iName As String) As XmlElement
            Dim lDoc As XmlDocument = Resources.TagListFile.TagListFileDoc
            For Each lElement As XmlElement In lDoc.SelectNodes(iXPath, com.sap.bi.et.common.BINamespaceManager.xmlnsmgr)
                If String.Equals(lElement.GetAttribute("name"), iName, StringComparison.OrdinalIgnoreCase) Then
                    Return lElement
                End If
            Next
            Return lDoc.CreateElement("TAG")
        End Function
    End Class

    Public Class WADDialogStarter
        Public Shared Function ShowDialog(ByVal iForm As Form, ByVal iParent As Form) As DialogResult
            If iParent Is Nothing Then
                Return iForm.ShowDialog()
            End If
            Return iForm.ShowDialog(iParent)
        End Function
    End Class

    Public Class WADR3Text
        ' The host's translated text; here the default text with &1, &2, ... replaced by iArgs.
        Public Shared Function WADText(ByVal iId As String, ByVal iDefaultText As String, ByVal ParamArray iArgs() As Object) As String
            Dim lText As String = iDefaultText
            For i As Integer = iArgs.Length To 1 Step -1
                lText = lText.Replace("&" & i, CStr(iArgs(i - 1)))
            Next
            Return lText
        End Function
    End Class
End Namespace

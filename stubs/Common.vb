' Stand-in for the host application's common services (XML, tracing, shared images).

Namespace com.sap.bi.et.common.BExXMLServices
    Public Class BExXMLDoc
        Inherits XmlDocument
    End Class
End Namespace

Namespace com.sap.bi.et.common
    Public Class BINamespaceManager
        ' The namespace of the tag list file.
        Public Shared ReadOnly xmlnsmgr As XmlNamespaceManager = CreateManager()

        Private Shared Function CreateManager() As XmlNamespaceManager
            Dim lManager As New XmlNamespaceManager(New NameTable)
            lManager.AddNamespace("bi", "urn:bi:taglist")
            Return lManager
        End Function
    End Class

    Public Class BExTrace
        Public Shared Sub WriteLineADMIN(ByVal iText As String, ByVal iName As String)
            System.Diagnostics.Trace.WriteLine(iText & iName)
        End Sub
    End Class

    Public Class Log
        Public Enum Level
            None
            Debug
        End Enum

        Public Shared TraceLevel As Level = Level.None
        Public Shared ReadOnly Trace As New Channel
        Public Shared ReadOnly Debug As New Channel

        Public Class Channel
            Public Sub Fail(ByVal iMessage As String, ByVal iDetail As String)
                System.Diagnostics.Trace.WriteLine(iMessage & " " & iDetail)
            End Sub

            Public Sub Assert(ByVal iCondition As Boolean, ByVal iMessage As String, ByVal iDetail As String)
                If Not iCondition Then Fail(iMessage, iDetail)
            End Sub
        End Class
    End Class

    Public Class BExSharedImageList
        ' A blank placeholder image at each index of com.sap.bi.et.wad.Resources.WADImages.
        Public Shared ReadOnly SmallImageList As ImageList = CreateList()

        Private Shared Function CreateList() As ImageList
            Dim lList As New ImageList
            For i As Integer = 0 To com.sap.bi.et.wad.Resources.WADImages.IconIndex_bikeyword
                lList.Images.Add(New Bitmap(16, 16))
            Next
            Return lList
        End Function
    End Class
End Namespace

' Replacement for the maker's KB_Utilities assembly, which can't be had here: the members that
' frmIndexMgr calls, written from their callers, doing the real work on the KB server's folder.
Namespace KB_Utilities

    Public Class CRegistry
        Private Const msKEY As String = "HKEY_CURRENT_USER\Software\KB"
        Private Const msVALUE As String = "KBServer"

        ''' <summary>
        ''' The KB server's root folder, ending in a separator, as the registry holds it.
        ''' </summary>
        Public Function GetKBServer() As String
            Return CStr(Microsoft.Win32.Registry.GetValue(msKEY, msVALUE, Nothing))
        End Function
    End Class

    Public Class CKBContentRepositories
        Private Const msDOCSLASH As String = "Docs\"
        Private Const msKBLINKIDFILE As String = "KB_LinkID.xml"

        ''' <summary>
        ''' The names of the product folders under the KB server's Docs folder, in name order.
        ''' </summary>
        Public Function GetAvailableProducts() As Collection
            Dim colProducts As New Collection
            Dim astrProducts() As String
            Dim strProduct As String
            astrProducts = System.IO.Directory.GetDirectories(New CRegistry().GetKBServer & msDOCSLASH)
            Array.Sort(astrProducts)
            For Each strProduct In astrProducts
                colProducts.Add(System.IO.Path.GetFileName(strProduct))
            Next
            Return colProducts
        End Function

        ''' <summary>
        ''' Removes every ID whose LinkID, as the index manager lists it, equals strLinkID from each
        ''' product's KB_LinkID.xml and saves the files it changed.
        ''' </summary>
        Public Sub DeleteLinkID(ByVal strLinkID As String)
            Dim oTasks As New KB_GeneralTasks.CTasks
            Dim strServer As String = New CRegistry().GetKBServer
            Dim strProduct As String
            Dim strFile As String
            Dim xmlDoc As System.Xml.XmlDocument
            Dim xmlNode As System.Xml.XmlNode
            Dim xmlLinkID As System.Xml.XmlNode
            Dim bChanged As Boolean
            For Each strProduct In GetAvailableProducts()
                strFile = strServer & msDOCSLASH & strProduct & "\" & msKBLINKIDFILE
                If System.IO.File.Exists(strFile) Then
                    xmlDoc = New System.Xml.XmlDocument
                    xmlDoc.Load(strFile)
                    bChanged = False
                    ' A copy of the list, since a SelectNodes result is undefined once the document changes.
                    For Each xmlNode In xmlDoc.SelectNodes("LINKS/IBD/ID").Cast(Of System.Xml.XmlNode).ToArray()
                        xmlLinkID = xmlNode.SelectSingleNode("LinkID")
                        If Not xmlLinkID Is Nothing AndAlso oTasks.mstrReplaceSpecialCharecters(Trim(xmlLinkID.InnerText)) = strLinkID Then
                            xmlNode.ParentNode.RemoveChild(xmlNode)
                            bChanged = True
                        End If
                    Next
                    If bChanged Then xmlDoc.Save(strFile)
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' The logger; frmIndexMgr only imports it and calls none of its members.
    ''' </summary>
    Public Class CLogger
    End Class

End Namespace

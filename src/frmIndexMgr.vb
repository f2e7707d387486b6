' A maintenance form that gathers link records from a KB_LinkID.xml file in each available product
' folder under the KB server's Docs folder and lists them in a list view. Selecting a row, or
' searching for an ID, previews the linked file in the browser control. A right-click menu copies
' the ID, plain or wrapped in IBS tags, or deletes it, and Reload rebuilds the list.
' ReadLinkIDfile packs each record as one "@@@"-joined string, and PopulateGrid splits it into a
' visible ID column and two hidden columns. The field miSelectedRow is shared by the handlers so
' that only one row at a time keeps the dark highlight.
Imports KB_Utilities.CLogger
Imports KB_GeneralTasks.CTasks

Public Class frmIndexMgr
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These names are compared with the child element names of each ID node; the full path is
    ''' built as server &amp; "Docs\" &amp; product &amp; "\" &amp; KB_LinkID.xml.
    ''' </summary>
    Private Const msLINKID As String = "LinkID"
    Private Const msLINKSOURCEFILE As String = "LinkIDSourceFile"
    Private Const msFULLLINK As String = "FullLink"
    ''' <summary>
    ''' ReadLinkIDfile joins ID, full link and file path with this delimiter, and PopulateGrid
    ''' splits on it and reads parts 0, 1 and 2 in that order.
    ''' </summary>
    Private Const msDELIM As String = "@@@"
    Private Const msKBLINKIDFILE As String = "KB_LinkID.xml"
    Private Const msDOCSLASH As String = "Docs\"
    Private Const msSLASH As String = "\"
    ''' <summary>
    ''' Index of the row currently painted dark blue, or -1 when none is; the click handler repaints
    ''' that row white and black before a new row is shown.
    ''' </summary>
    Private miSelectedRow As Integer
    ''' <summary>
    ''' Holds the selected file path with any anchor after the last "#" removed; it is used only to
    ''' test that the file exists, while the browser gets the full path.
    ''' </summary>
    Private mstrLinkIDFile As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' STAThread is needed for Windows Forms and for the clipboard calls in the context menu
    ''' handlers.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New frmIndexMgr)
    End Sub

#Region " Form Events "
    Private Sub frmIndexMgr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim astrLinkIDData() As String
        Try
            ' Captions come from IndexManagerConstants.LoadString using the g-prefixed resource
            ' IDs, so the visible text is set here rather than in the designer.
            Me.Text = IndexManagerConstants.LoadString(gID_FORM_CAPTION)
            Me.cmdSearch.Text = IndexManagerConstants.LoadString(gID_SEARCH)
            Me.cmdReload.Text = IndexManagerConstants.LoadString(gID_RELOAD)
            Me.lblFullLink.Text = IndexManagerConstants.LoadString(gID_LABEL_FULLLINK)
            Me.lblFileName.Text = IndexManagerConstants.LoadString(gID_LABEL_FILEPATH)
            Me.lblLinkID.Text = IndexManagerConstants.LoadString(gID_ENTERLINKID)

            miSelectedRow = -1   'ensuring that when a new row is selected the original row's colors are changed back
            Me.LViewReport.Clear()
            Me.LViewReport.MultiSelect = False
            astrLinkIDData = ReadLinkIDfile()
            If Not astrLinkIDData Is Nothing Then
                ' UBound 0 means no ID was read, because ReadLinkIDfile always leaves one empty
                ' slot after the last record; Nothing comes back only when ReadLinkIDfile caught
                ' an exception.
                If UBound(astrLinkIDData) > 0 Then
                    PopulateGrid(astrLinkIDData)
                Else
                    MsgBox(IndexManagerConstants.LoadString(gID_NO_LINKID), CType(MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, MsgBoxStyle))
                End If
            End If
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::frmIndexMgr_Load : " & ex.Message)
        End Try
    End Sub
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Try
            ' Whitespace-only input is not searched; the box is cleared and given focus again
            ' instead.
            If Len(Trim(txtLinkID.Text)) > 0 Then
                FocustoLink(Trim(txtLinkID.Text))
            Else
                Me.txtLinkID.Text = Nothing
                Me.txtLinkID.Focus()
            End If
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::cmdSearch_Click : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Walks every product returned by GetAvailableProducts, loads that product's KB_LinkID.xml if
    ''' it exists, and turns each ID element into one delimited record string; products with no file
    ''' are skipped silently.
    ''' </summary>
    Private Function ReadLinkIDfile() As String()
        Dim oGeneralTasks As KB_GeneralTasks.CTasks
        Dim oRegistry As KB_Utilities.CRegistry
        Dim oKBContentRepositories As KB_Utilities.CKBContentRepositories
        Dim colAvailableProducts As Collection
        Dim iProducts As Integer
        Dim strAllLinkIDData() As String
        Dim xmlDoc As System.Xml.XmlDocument
        Dim xmlNode As System.Xml.XmlNode
        Dim XmlNodeL As System.Xml.XmlNodeList
        Dim iCount As Integer
        Dim strServer As String
        Dim strKBLinkIDFile As String
        Dim iCounter As Integer
        Dim strLinkID As String
        Dim strFullLink As String
        Dim strFilename As String
        Try
            oGeneralTasks = New KB_GeneralTasks.CTasks
            oRegistry = New KB_Utilities.CRegistry
            oKBContentRepositories = New KB_Utilities.CKBContentRepositories
            strServer = oRegistry.GetKBServer
            colAvailableProducts = oKBContentRepositories.GetAvailableProducts
            iCount = 0
            ' The array starts with one empty slot; each record fills the slot at iCount and then
            ' grows the array by one, so N records give N+1 elements with the last one empty.
            ReDim strAllLinkIDData(0)
            For iProducts = 1 To colAvailableProducts.Count
                strKBLinkIDFile = strServer & msDOCSLASH _
                                    & colAvailableProducts.Item(iProducts) & msSLASH & msKBLINKIDFILE
                If (System.IO.File.Exists(strKBLinkIDFile)) Then
                    xmlDoc = New System.Xml.XmlDocument
                    xmlDoc.Load(strKBLinkIDFile)
                    ' Only ID elements directly under LINKS/IBD are read; their child elements can
                    ' appear in any order.
                    XmlNodeL = xmlDoc.SelectNodes("LINKS/IBD/ID")
                    For iCounter = 0 To XmlNodeL.Count - 1
                        With XmlNodeL.Item(iCounter)
                            ' Each ID starts empty, so a missing child takes no value from the
                            ' previous ID.
                            strLinkID = Nothing
                            strFullLink = Nothing
                            strFilename = Nothing
                            For Each xmlNode In .ChildNodes
                                If (xmlNode.Name = msLINKID) Then
                                    strLinkID = Trim(xmlNode.InnerText)
                                    ' The ID is trimmed and then passed through
                                    ' mstrReplaceSpecialCharecters before it is stored.
                                    strLinkID = oGeneralTasks.mstrReplaceSpecialCharecters(strLinkID)
                                ElseIf (xmlNode.Name = msFULLLINK) Then
                                    strFullLink = Trim(xmlNode.InnerText)
                                ElseIf (xmlNode.Name = msLINKSOURCEFILE) Then
                                    ' The source file path is relative to the server's Docs
                                    ' folder, not to the product folder the XML came from, and may
                                    ' carry a "#anchor" suffix.
                                    strFilename = strServer & msDOCSLASH & Trim(xmlNode.InnerText)
                                End If
                            Next
                            ' For example LinkID "A1", FullLink "F" and LinkIDSourceFile
                            ' "p\a.htm#x" with server "S:\" give "A1@@@F@@@S:\Docs\p\a.htm#x"; a
                            ' missing child leaves its field empty.
                            strAllLinkIDData(iCount) = strLinkID _
                                                    & msDELIM _
                                                    & strFullLink _
                                                    & msDELIM _
                                                    & strFilename
                            ReDim Preserve strAllLinkIDData(UBound(strAllLinkIDData) + 1)
                            iCount = iCount + 1
                        End With
                    Next
                End If
            Next
            ' On an exception the message is shown and the function falls through, returning
            ' Nothing, which both callers test for.
            Return strAllLinkIDData
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::ReadLinkIDfile : " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the three columns, adds one row per record, and previews and highlights the first
    ''' record; callers clear the list view first, because Clear removes columns as well as rows.
    ''' </summary>
    Private Sub PopulateGrid(ByRef strArray() As String)
        Dim aItems() As String
        Dim strFilePath As String
        Dim arrCharStr As Char()
        Dim iCount As Integer
        Dim iLoop As Integer

        Me.LViewReport.Visible = True
        Me.LViewReport.FullRowSelect = False
        Me.LViewReport.CausesValidation = False
        Me.LViewReport.View = View.Details
        Me.LViewReport.Scrollable = True
        Me.lblFullLinkText.Text = Nothing
        Me.lblFileNameText.Text = Nothing
        Me.LViewReport.Columns.Add(msLINKID, 162, HorizontalAlignment.Left)
        ' Width 1 keeps the full link and file path columns effectively hidden while they still
        ' hold SubItems(1) and SubItems(2), which the click and search code read.
        Me.LViewReport.Columns.Add("Fulllink", 1, HorizontalAlignment.Left)
        Me.LViewReport.Columns.Add("Filename", 1, HorizontalAlignment.Left)
        'these columns are to keep the subitem indexing so the subitems can be got properly from the control
        Try
            If UBound(strArray) > 0 Then
                For iLoop = 0 To UBound(strArray)
                    ' This test skips the empty trailing slot, so row positions match iLoop; the
                    ' second argument of Items.Add is an image index, not a position.
                    If Trim(strArray(iLoop)) <> Nothing Then
                        aItems = Split(strArray(iLoop), msDELIM)
                        Me.LViewReport.Items.Add(aItems(0), iLoop)
                        Me.LViewReport.Items(iLoop).SubItems.Add(aItems(1))
                        Me.LViewReport.Items(iLoop).SubItems.Add(aItems(2))
                    End If
                    ' Only the first record is previewed and highlighted when the list is loaded,
                    ' and miSelectedRow is set to 0 to match.
                    If iLoop = 0 Then
                        'when the app is loading will point to first linkID
                        Me.lblFullLinkText.Text = aItems(1)
                        Me.lblFileNameText.Text = aItems(2)

                        ' When the path itself is not a file, any anchor is cut off at the last
                        ' "#"; for "C:\Docs\a.htm#x" the "#" is at 0-based index 13, and Mid(s, 1,
                        ' 13) gives "C:\Docs\a.htm".
                        If (System.IO.File.Exists(aItems(2))) Then
                            strFilePath = aItems(2)
                        Else
                            arrCharStr = aItems(2).ToCharArray
                            For iCount = arrCharStr.Length - 1 To 0 Step -1
                                If arrCharStr(iCount) = "#" Then
                                    Exit For
                                End If
                            Next
                            ' A For loop that runs to the end without Exit For leaves iCount at
                            ' -1, which means no "#" was found and the path is used unchanged.
                            If iCount <> -1 Then
                                strFilePath = Mid(aItems(2), 1, iCount)
                            Else
                                strFilePath = aItems(2)
                            End If
                        End If

                        If System.IO.File.Exists(strFilePath) Then
                            ' The browser gets the original path with its anchor, so the page
                            ' scrolls to that anchor; the anchor-free path is used only for the
                            ' existence test.
                            Me.wbFileContentArea.Navigate(aItems(2))
                        Else
                            Me.wbFileContentArea.Navigate(gDRCKB_BLANKFILE)
                        End If
                        Me.LViewReport.Items(iLoop).BackColor = System.Drawing.Color.DarkBlue
                        Me.LViewReport.Items(iLoop).ForeColor = System.Drawing.Color.White
                        'on click of a row, we reset the color to default and store the clicked row
                        miSelectedRow = 0
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::PopulateGrid : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the clicked row's link and path, unhighlights the previously tracked row, and previews
    ''' the file, or shows a blank page and an error message when no file is found.
    ''' </summary>
    Private Sub LViewReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LViewReport.Click
        Dim strLinkFile As String
        Dim arrCharStr As Char()
        Dim iCount As Integer
        Try
            Me.cmdSearch.Enabled = False   ' to avoid user to cause some weird situation where he can click focus to link while he has also selected a row on list view opp...
            Me.lblFileNameText.Text = Nothing
            Me.lblFullLinkText.Text = Nothing
            Me.txtLinkID.Text = Nothing
            ' MultiSelect is off, so SelectedItems(0) is the single clicked row; SubItems(2) is
            ' the hidden file path column.
            strLinkFile = Me.LViewReport.SelectedItems(0).SubItems(2).Text
            Me.lblFileNameText.Text = strLinkFile
            Me.lblFullLinkText.Text = Me.LViewReport.SelectedItems(0).SubItems(1).Text
            If miSelectedRow > -1 Then
                'the previously selected row color needs to be changed to the diff color of unselected row
                Me.LViewReport.Items(miSelectedRow).BackColor = System.Drawing.Color.White
                Me.LViewReport.Items(miSelectedRow).ForeColor = System.Drawing.Color.Black
            End If

            If (System.IO.File.Exists(strLinkFile)) Then
                'to handle for HTML page extensions in URL having . in the file name
                mstrLinkIDFile = strLinkFile
            Else
                arrCharStr = strLinkFile.ToCharArray
                ' Same last-"#" search as in PopulateGrid: the 0-based index of "#" equals the
                ' number of characters before it, which is the length Mid needs.
                For iCount = arrCharStr.Length - 1 To 0 Step -1
                    If arrCharStr(iCount) = "#" Then
                        Exit For
                    End If
                Next
                If iCount <> -1 Then
                    'means IBL link
                    mstrLinkIDFile = Mid(strLinkFile, 1, iCount)
                Else
                    'HTML file if extension has a "." within
                    mstrLinkIDFile = strLinkFile
                End If
            End If
            ' Existence is checked on the path without its anchor, but navigation uses strLinkFile
            ' so that any anchor is kept.
            If System.IO.File.Exists(mstrLinkIDFile) Then
                Me.wbFileContentArea.Navigate(strLinkFile)
            Else
                Me.wbFileContentArea.Navigate(gDRCKB_BLANKFILE)
                MsgBox(IndexManagerConstants.LoadString(gID_NO_FILE), CType(MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, MsgBoxStyle))
            End If

        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::LViewReport_Click : " & ex.Message)
        End Try
    End Sub
    Private Sub LViewReport_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LViewReport.MouseDown
        Try
            ' The context menu opens only when the right-click lands on an item, so the menu
            ' handlers always have an item under the pointer.
            If (e.Button = MouseButtons.Right AndAlso Not (Me.LViewReport.GetItemAt(e.X, e.Y) Is Nothing)) Then
                Me.mnuRightClick.Show(Me.LViewReport, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::LViewReport_MouseDown : " & ex.Message)
        End Try
    End Sub
    Private Sub smnuLinkID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuLinkID.Click
        Try
            'copy selected LinkID to Clipboard
            Clipboard.SetDataObject(Trim(Me.LViewReport.SelectedItems(0).Text))
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::smnuLinkID_Click : " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the ID wrapped as a tag, for example "A1" becomes
    ''' "&lt;IBS&gt;&lt;A1&gt;&lt;/IBS&gt;".
    ''' </summary>
    Private Sub smnuIBSID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuIBSID.Click
        Try
            'copy selected LinkID to Clipboard
            Clipboard.SetDataObject("<IBS><" & Trim(Me.LViewReport.SelectedItems(0).Text) & "></IBS>")
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::smnuIBSID_Click : " & ex.Message)
        End Try
    End Sub
    Private Sub txtLinkID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLinkID.TextChanged
        Try
            ' Re-enables Search, which the list view click disables.
            Me.cmdSearch.Enabled = True
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::txtLinkID_TextChanged : " & ex.Message)
        End Try
    End Sub
    Private Sub cmdReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReload.Click
        Dim astrLinkIDData() As String
        Try
            ' Clear drops the columns too, and PopulateGrid adds them back; miSelectedRow returns
            ' to -1 because the old row indexes no longer apply.
            Me.LViewReport.Clear()
            Me.LViewReport.Refresh()
            Me.LViewReport.MultiSelect = False
            miSelectedRow = -1
            Me.txtLinkID.Text = Nothing
            Me.lblFullLinkText.Text = Nothing
            Me.lblFileNameText.Text = Nothing
            astrLinkIDData = ReadLinkIDfile()
            If Not astrLinkIDData Is Nothing Then
                If UBound(astrLinkIDData) > 0 Then
                    PopulateGrid(astrLinkIDData)
                Else
                    MsgBox(IndexManagerConstants.LoadString(gID_NO_LINKID), CType(MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, MsgBoxStyle))
                End If
            End If
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::cmdReload_Click : " & ex.Message)
        End Try
    End Sub
#End Region
#Region " Private procedures "
    ''' <summary>
    ''' Searches for a row whose trimmed text equals the given ID exactly, stops at the first match,
    ''' shows its link and path, previews the file, and moves the dark highlight and selection to
    ''' that row.
    ''' </summary>
    Private Sub FocustoLink(ByVal strLinkID As String)
        Dim iLoop As Integer
        Dim bExactIDFound As Boolean
        Me.lblFullLinkText.Text = Nothing
        Me.lblFileNameText.Text = Nothing
        bExactIDFound = False
        Try
            For iLoop = 0 To LViewReport.Items.Count - 1
                If strLinkID = Trim(LViewReport.Items(iLoop).Text) Then
                    Me.lblFullLinkText.Text = Trim(LViewReport.Items(iLoop).SubItems(1).Text)
                    Me.lblFileNameText.Text = Trim(LViewReport.Items(iLoop).SubItems(2).Text)
                    LViewReport.Items(iLoop).BackColor = System.Drawing.Color.LightCyan
                    ' Here the path is cut at the first "#" using Split, whereas the other
                    ' handlers cut at the last "#"; the two agree when the path holds at most one
                    ' "#".
                    If System.IO.File.Exists(Split(Trim(LViewReport.Items(iLoop).SubItems(2).Text), "#", -1, CompareMethod.Text)(0)) Then
                        Me.wbFileContentArea.Navigate(Trim(LViewReport.Items(iLoop).SubItems(2).Text))
                    Else
                        Me.wbFileContentArea.Navigate(gDRCKB_BLANKFILE)
                    End If
                    ' Unhighlights the row tracked in miSelectedRow before the found row takes the
                    ' highlight and becomes the new tracked row.
                    LViewReport.Items(miSelectedRow).BackColor = System.Drawing.Color.White
                    LViewReport.Items(miSelectedRow).ForeColor = System.Drawing.Color.Black
                    LViewReport.Items(iLoop).BackColor = System.Drawing.Color.DarkBlue
                    LViewReport.Items(iLoop).ForeColor = System.Drawing.Color.White
                    'on click of a row, we reset the color to default and store the clicked row
                    miSelectedRow = iLoop
                    LViewReport.Items(iLoop).Selected = True
                    LViewReport.EnsureVisible(iLoop)
                    bExactIDFound = True
                    Exit For
                End If
            Next
            ' A failed search clears the input box and reports the ID together with the not-found
            ' message.
            If Not bExactIDFound Or lblFullLinkText Is Nothing Or lblFileNameText Is Nothing Then
                Me.txtLinkID.Text = Nothing
                MsgBox(strLinkID & "-" & IndexManagerConstants.LoadString(gID_NO_LINKID))
            End If
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::FocustoLink : " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Removes the selected ID through CKBContentRepositories.DeleteLinkID and then rebuilds the
    ''' list by calling the Reload handler directly, so the view reflects the files on disk.
    ''' </summary>
    Private Sub smnuDeleteID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smnuDeleteID.Click
        Dim strLinkID As String
        Dim oKBContentRepositories As KB_Utilities.CKBContentRepositories
        Try
            oKBContentRepositories = New KB_Utilities.CKBContentRepositories
            'get the selected LinkID
            strLinkID = Trim(Me.LViewReport.SelectedItems(0).Text)
            'delete that LinkID in the XML file in the doc folder in the content repository
            oKBContentRepositories.DeleteLinkID(strLinkID)
            'reload the grid
            Me.cmdReload_Click(Nothing, Nothing)
        Catch ex As Exception
            MsgBox("IBLIndexManager - frmIndexMgr::smnuDeleteID_Click : " & ex.Message)
        End Try
    End Sub

#End Region

End Class

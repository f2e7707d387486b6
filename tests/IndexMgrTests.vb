''' <summary>
''' Each job of the IBL Index Manager window, through a shown frmIndexMgr on a KB folder that the
''' test makes and points the registry at.
''' </summary>
Public Class IndexMgrTests
    Implements IDisposable

    ''' <summary>
    ''' The form and the KB_Utilities classes read the KB server folder from this same registry
    ''' value, so pointing it at a temp folder redirects the whole window.
    ''' </summary>
    Private Const msKEY As String = "HKEY_CURRENT_USER\Software\KB"
    ''' <summary>
    ''' Read before the constructor overwrites it; Nothing means the value did not exist, so Dispose
    ''' deletes it instead of restoring it.
    ''' </summary>
    Private ReadOnly moOldServer As Object = Microsoft.Win32.Registry.GetValue(msKEY, "KBServer", Nothing)
    ''' <summary>
    ''' A fresh random folder ending in a separator, so names can be appended directly, as in
    ''' mstrServer &amp; "Docs\".
    ''' </summary>
    Private ReadOnly mstrServer As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), System.IO.Path.GetRandomFileName()) & "/"
    Private ReadOnly moForm As KB_IBLIndexMgr.frmIndexMgr

    ''' <summary>
    ''' The files and the registry value must exist before the form is created, because the start
    ''' test expects the IDs already listed and the first one shown.
    ''' </summary>
    Public Sub New()
        WriteLinks("Guide", "Intro", "Setup")
        ' The XML parser reads A&amp;B as A&B, and the ampersand replacement in
        ' mstrReplaceSpecialCharecters turns it into the listed A_B.
        WriteLinks("Reference", "Commands", "A&amp;B")
        ' Only Guide's page exists on disk; the search test expects about:blank in the browser
        ' pane for Reference's row.
        System.IO.File.WriteAllText(mstrServer & "Docs/Guide/intro.htm", "<html></html>")
        Microsoft.Win32.Registry.SetValue(msKEY, "KBServer", mstrServer)
        moForm = New KB_IBLIndexMgr.frmIndexMgr
        moForm.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moForm.Dispose()
        If moOldServer Is Nothing Then
            ' The key is opened writable, since DeleteValue fails on a read-only key.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\KB", True).DeleteValue("KBServer")
        Else
            Microsoft.Win32.Registry.SetValue(msKEY, "KBServer", moOldServer)
        End If
        System.IO.Directory.Delete(mstrServer, True)
    End Sub

    ''' <summary>
    ''' Writes a product's KB_LinkID.xml; each ID's page is the product's first ID in lower case.
    ''' </summary>
    Private Sub WriteLinks(ByVal strProduct As String, ByVal ParamArray astrIDs() As String)
        Dim strXml As String = "<LINKS><IBD>"
        For Each strID As String In astrIDs
            ' Example: WriteLinks("Guide", "Intro", "Setup") gives Guide\intro.htm#Intro and
            ' Guide\intro.htm#Setup.
            Dim strLink As String = strProduct & "\" & LCase(astrIDs(0)) & ".htm#" & strID
            ' The spaces around each ID check that the ID is trimmed before it is listed or
            ' matched.
            strXml &= "<ID><LinkID> " & strID & " </LinkID><FullLink>" & strLink & "</FullLink><LinkIDSourceFile>" & strLink & "</LinkIDSourceFile></ID>"
        Next
        ' This also creates the server and Docs folders, and a second call for the same product
        ' simply overwrites the file.
        System.IO.Directory.CreateDirectory(mstrServer & "Docs/" & strProduct)
        System.IO.File.WriteAllText(mstrServer & "Docs/" & strProduct & "/KB_LinkID.xml", strXml & "</IBD></LINKS>")
    End Sub

    Private Function ListedIDs() As String()
        Return moForm.LViewReport.Items.Cast(Of ListViewItem).Select(Function(oItem) oItem.Text).ToArray()
    End Function

    ''' <summary>
    ''' The labels show the link and its file, and the browser pane that file, anchor included.
    ''' </summary>
    Private Sub AssertShows(ByVal strLink As String)
        Assert.Equal(mstrServer & "Docs\" & strLink, moForm.lblFileNameText.Text)
        Assert.Equal(strLink, moForm.lblFullLinkText.Text)
        Assert.Equal(mstrServer & "Docs\" & strLink, moForm.wbFileContentArea.Text)
    End Sub

    <Fact>
    Public Sub StartListsEveryProductsIDsAndShowsTheFirst()
        ' Guide comes before Reference because GetAvailableProducts sorts the product names.
        Assert.Equal({"Intro", "Setup", "Commands", "A_B"}, ListedIDs())
        AssertShows("Guide\intro.htm#Intro")
    End Sub

    <Fact>
    Public Sub ClickingARowShowsAndNavigatesToItsFile()
        moForm.LViewReport.Items(1).Selected = True
        ' ListView has no PerformClick, so the protected OnClick is invoked to raise Click.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(moForm.LViewReport, {EventArgs.Empty})
        AssertShows("Guide\intro.htm#Setup")
    End Sub

    <Fact>
    Public Sub SearchSelectsAnExactIDAndIgnoresABlankBox()
        moForm.txtLinkID.Text = "Commands"
        moForm.cmdSearch.PerformClick()
        Assert.True(moForm.LViewReport.Items(2).Selected)
        Assert.Equal(Drawing.Color.DarkBlue, moForm.LViewReport.Items(2).BackColor)
        Assert.Equal(mstrServer & "Docs\Reference\commands.htm#Commands", moForm.lblFileNameText.Text)
        Assert.Equal("about:blank", moForm.wbFileContentArea.Text)

        moForm.txtLinkID.Text = "   "
        moForm.cmdSearch.PerformClick()
        ' A blank search only clears the box, and the earlier selection stays shown.
        Assert.Equal("", moForm.txtLinkID.Text)
        Assert.Equal(mstrServer & "Docs\Reference\commands.htm#Commands", moForm.lblFileNameText.Text)
    End Sub

    <Fact>
    Public Sub CopyPutsTheSelectedIDOnTheClipboard()
        moForm.LViewReport.Items(1).Selected = True
        moForm.smnuLinkID.PerformClick()
        Assert.Equal("Setup", Clipboard.GetText())
        moForm.smnuIBSID.PerformClick()
        Assert.Equal("<IBS><Setup></IBS>", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheIDFromItsFileAndTheList()
        ' Row 3 is A_B, which DeleteLinkID matches only after replacing the ampersand.
        moForm.LViewReport.Items(3).Selected = True
        moForm.smnuDeleteID.PerformClick()
        Assert.DoesNotContain("A&amp;B", System.IO.File.ReadAllText(mstrServer & "Docs/Reference/KB_LinkID.xml"))
        Assert.Equal({"Intro", "Setup", "Commands"}, ListedIDs())
    End Sub

    <Fact>
    Public Sub ReloadListsIDsAddedSinceStart()
        ' Guide's file is rewritten while the form is open, so only a reload can list Install.
        WriteLinks("Guide", "Intro", "Setup", "Install")
        moForm.cmdReload.PerformClick()
        Assert.Equal({"Intro", "Setup", "Install", "Commands", "A_B"}, ListedIDs())
    End Sub

End Class

Partial Class frmIndexMgr

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents txtLinkID As System.Windows.Forms.TextBox
    Friend WithEvents lblLinkID As System.Windows.Forms.Label
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents lblFullLink As System.Windows.Forms.Label
    Friend WithEvents lblFullLinkText As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblFileNameText As System.Windows.Forms.Label
    Friend WithEvents mnuRightClick As System.Windows.Forms.ContextMenu
    Friend WithEvents smnuLinkID As System.Windows.Forms.MenuItem
    Friend WithEvents smnuIBSID As System.Windows.Forms.MenuItem
    Public WithEvents LinkID As System.Windows.Forms.ColumnHeader
    Public WithEvents FullLink As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdReload As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents SourceFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents LViewReport As System.Windows.Forms.ListView
    Friend WithEvents wbFileContentArea As AxSHDocVw.AxWebBrowser
    Friend WithEvents smnuDeleteID As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmIndexMgr))
        Me.txtLinkID = New System.Windows.Forms.TextBox
        Me.lblLinkID = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.lblFullLink = New System.Windows.Forms.Label
        Me.lblFullLinkText = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.lblFileNameText = New System.Windows.Forms.Label
        Me.mnuRightClick = New System.Windows.Forms.ContextMenu
        Me.smnuLinkID = New System.Windows.Forms.MenuItem
        Me.smnuIBSID = New System.Windows.Forms.MenuItem
        Me.smnuDeleteID = New System.Windows.Forms.MenuItem
        Me.cmdReload = New System.Windows.Forms.Button
        Me.wbFileContentArea = New AxSHDocVw.AxWebBrowser
        Me.LViewReport = New System.Windows.Forms.ListView
        Me.LinkID = New System.Windows.Forms.ColumnHeader
        Me.SourceFile = New System.Windows.Forms.ColumnHeader
        Me.FullLink = New System.Windows.Forms.ColumnHeader
        Me.Panel1 = New System.Windows.Forms.Panel
        CType(Me.wbFileContentArea, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLinkID
        '
        Me.txtLinkID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtLinkID.Location = New System.Drawing.Point(188, 9)
        Me.txtLinkID.Name = "txtLinkID"
        Me.txtLinkID.Size = New System.Drawing.Size(152, 20)
        Me.txtLinkID.TabIndex = 2
        Me.txtLinkID.Text = ""
        '
        'lblLinkID
        '
        Me.lblLinkID.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLinkID.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkID.Location = New System.Drawing.Point(76, 16)
        Me.lblLinkID.Name = "lblLinkID"
        Me.lblLinkID.Size = New System.Drawing.Size(96, 16)
        Me.lblLinkID.TabIndex = 3
        Me.lblLinkID.Text = "Enter Link ID"
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdSearch.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.Location = New System.Drawing.Point(377, 8)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(67, 20)
        Me.cmdSearch.TabIndex = 3
        Me.cmdSearch.Text = "&Search"
        '
        'lblFullLink
        '
        Me.lblFullLink.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFullLink.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullLink.Location = New System.Drawing.Point(20, 459)
        Me.lblFullLink.Name = "lblFullLink"
        Me.lblFullLink.Size = New System.Drawing.Size(56, 19)
        Me.lblFullLink.TabIndex = 7
        Me.lblFullLink.Text = "Full Link:"
        '
        'lblFullLinkText
        '
        Me.lblFullLinkText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFullLinkText.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFullLinkText.Location = New System.Drawing.Point(84, 461)
        Me.lblFullLinkText.Name = "lblFullLinkText"
        Me.lblFullLinkText.Size = New System.Drawing.Size(612, 27)
        Me.lblFullLinkText.TabIndex = 8
        '
        'lblFileName
        '
        Me.lblFileName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFileName.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileName.Location = New System.Drawing.Point(16, 431)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(72, 21)
        Me.lblFileName.TabIndex = 9
        Me.lblFileName.Text = "File Name:"
        '
        'lblFileNameText
        '
        Me.lblFileNameText.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblFileNameText.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileNameText.Location = New System.Drawing.Point(84, 432)
        Me.lblFileNameText.Name = "lblFileNameText"
        Me.lblFileNameText.Size = New System.Drawing.Size(612, 24)
        Me.lblFileNameText.TabIndex = 10
        '
        'mnuRightClick
        '
        Me.mnuRightClick.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.smnuLinkID, Me.smnuIBSID, Me.smnuDeleteID})
        '
        'smnuLinkID
        '
        Me.smnuLinkID.Index = 0
        Me.smnuLinkID.Text = "Copy Link ID"
        '
        'smnuIBSID
        '
        Me.smnuIBSID.Index = 1
        Me.smnuIBSID.Text = "Copy as IBS tag"
        '
        'smnuDeleteID
        '
        Me.smnuDeleteID.Index = 2
        Me.smnuDeleteID.Text = "Delete LinkID"
        '
        'cmdReload
        '
        Me.cmdReload.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdReload.Location = New System.Drawing.Point(465, 8)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(67, 20)
        Me.cmdReload.TabIndex = 12
        Me.cmdReload.Text = "&Reload"
        '
        'wbFileContentArea
        '
        Me.wbFileContentArea.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.wbFileContentArea.ContainingControl = Me
        Me.wbFileContentArea.Enabled = True
        Me.wbFileContentArea.Location = New System.Drawing.Point(171, 40)
        Me.wbFileContentArea.OcxState = CType(resources.GetObject("wbFileContentArea.OcxState"), System.Windows.Forms.AxHost.State)
        Me.wbFileContentArea.Size = New System.Drawing.Size(532, 384)
        Me.wbFileContentArea.TabIndex = 11
        '
        'LViewReport
        '
        Me.LViewReport.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LViewReport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LinkID, Me.SourceFile, Me.FullLink})
        Me.LViewReport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LViewReport.GridLines = True
        Me.LViewReport.Location = New System.Drawing.Point(7, 40)
        Me.LViewReport.Name = "LViewReport"
        Me.LViewReport.Size = New System.Drawing.Size(160, 384)
        Me.LViewReport.TabIndex = 4
        '
        'LinkID
        '
        Me.LinkID.Text = ""
        Me.LinkID.Width = 100
        '
        'SourceFile
        '
        Me.SourceFile.Text = ""
        Me.SourceFile.Width = 40
        '
        'FullLink
        '
        Me.FullLink.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.wbFileContentArea)
        Me.Panel1.Controls.Add(Me.LViewReport)
        Me.Panel1.Controls.Add(Me.lblLinkID)
        Me.Panel1.Controls.Add(Me.txtLinkID)
        Me.Panel1.Controls.Add(Me.cmdSearch)
        Me.Panel1.Controls.Add(Me.lblFileName)
        Me.Panel1.Controls.Add(Me.lblFileNameText)
        Me.Panel1.Controls.Add(Me.lblFullLinkText)
        Me.Panel1.Controls.Add(Me.lblFullLink)
        Me.Panel1.Controls.Add(Me.cmdReload)
        Me.Panel1.Location = New System.Drawing.Point(0, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 496)
        Me.Panel1.TabIndex = 13
        '
        'frmIndexMgr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(705, 509)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(713, 536)
        Me.MinimumSize = New System.Drawing.Size(713, 536)
        Me.Name = "frmIndexMgr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IBL Index Manager"
        CType(Me.wbFileContentArea, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

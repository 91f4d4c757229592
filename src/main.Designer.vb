<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.goBack = New System.Windows.Forms.Button()
        Me.goForward = New System.Windows.Forms.Button()
        Me.urlBar = New System.Windows.Forms.TextBox()
        Me.stopLoadingPage = New System.Windows.Forms.Button()
        Me.reloadPage = New System.Windows.Forms.Button()
        Me.navigatePage = New System.Windows.Forms.Button()
        Me.webBrowser = New System.Windows.Forms.WebBrowser()
        Me.ugoViewMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.downloadWork = New System.Windows.Forms.ToolStripMenuItem()
        Me.downloadWorkAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.downloadAsFlv = New System.Windows.Forms.ToolStripMenuItem()
        Me.downloadAs3gp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.exitUgoView = New System.Windows.Forms.ToolStripMenuItem()
        Me.goBackCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.goForwardCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.urlBarCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.navigatePageCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.reloadPageCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.stopLoadingPageCap = New System.Windows.Forms.ToolTip(Me.components)
        Me.ugoViewMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'goBack
        '
        Me.goBack.FlatAppearance.BorderSize = 0
        Me.goBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.goBack.Image = CType(resources.GetObject("goBack.Image"), System.Drawing.Image)
        Me.goBack.Location = New System.Drawing.Point(12, 12)
        Me.goBack.Name = "goBack"
        Me.goBack.Size = New System.Drawing.Size(33, 35)
        Me.goBack.TabIndex = 0
        Me.goBackCap.SetToolTip(Me.goBack, "前のページに戻ります。")
        Me.goBack.UseVisualStyleBackColor = True
        '
        'goForward
        '
        Me.goForward.FlatAppearance.BorderSize = 0
        Me.goForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.goForward.Image = CType(resources.GetObject("goForward.Image"), System.Drawing.Image)
        Me.goForward.Location = New System.Drawing.Point(51, 12)
        Me.goForward.Name = "goForward"
        Me.goForward.Size = New System.Drawing.Size(33, 35)
        Me.goForward.TabIndex = 1
        Me.goForwardCap.SetToolTip(Me.goForward, "次のページに進みます。")
        Me.goForward.UseVisualStyleBackColor = True
        '
        'urlBar
        '
        Me.urlBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.urlBar.Location = New System.Drawing.Point(90, 20)
        Me.urlBar.Name = "urlBar"
        Me.urlBar.Size = New System.Drawing.Size(347, 19)
        Me.urlBar.TabIndex = 2
        Me.urlBarCap.SetToolTip(Me.urlBar, "この欄にURLを入れて、右横の雷のボタンを押すとURLの示すページへ飛びます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'stopLoadingPage
        '
        Me.stopLoadingPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.stopLoadingPage.FlatAppearance.BorderSize = 0
        Me.stopLoadingPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.stopLoadingPage.Image = CType(resources.GetObject("stopLoadingPage.Image"), System.Drawing.Image)
        Me.stopLoadingPage.Location = New System.Drawing.Point(521, 12)
        Me.stopLoadingPage.Name = "stopLoadingPage"
        Me.stopLoadingPage.Size = New System.Drawing.Size(33, 35)
        Me.stopLoadingPage.TabIndex = 3
        Me.stopLoadingPageCap.SetToolTip(Me.stopLoadingPage, "ページの読み込みを中断します。")
        Me.stopLoadingPage.UseVisualStyleBackColor = True
        '
        'reloadPage
        '
        Me.reloadPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.reloadPage.FlatAppearance.BorderSize = 0
        Me.reloadPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.reloadPage.Image = CType(resources.GetObject("reloadPage.Image"), System.Drawing.Image)
        Me.reloadPage.Location = New System.Drawing.Point(482, 12)
        Me.reloadPage.Name = "reloadPage"
        Me.reloadPage.Size = New System.Drawing.Size(33, 35)
        Me.reloadPage.TabIndex = 4
        Me.reloadPageCap.SetToolTip(Me.reloadPage, "ページを更新します。")
        Me.reloadPage.UseVisualStyleBackColor = True
        '
        'navigatePage
        '
        Me.navigatePage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.navigatePage.FlatAppearance.BorderSize = 0
        Me.navigatePage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.navigatePage.Image = CType(resources.GetObject("navigatePage.Image"), System.Drawing.Image)
        Me.navigatePage.Location = New System.Drawing.Point(443, 12)
        Me.navigatePage.Name = "navigatePage"
        Me.navigatePage.Size = New System.Drawing.Size(33, 35)
        Me.navigatePage.TabIndex = 5
        Me.navigatePageCap.SetToolTip(Me.navigatePage, "左横の欄に入力されたURLへ飛びます。空白にした場合、無視されます。")
        Me.navigatePage.UseVisualStyleBackColor = True
        '
        'webBrowser
        '
        Me.webBrowser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webBrowser.ContextMenuStrip = Me.ugoViewMenu
        Me.webBrowser.IsWebBrowserContextMenuEnabled = False
        Me.webBrowser.Location = New System.Drawing.Point(12, 53)
        Me.webBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webBrowser.Name = "webBrowser"
        Me.webBrowser.ScriptErrorsSuppressed = True
        Me.webBrowser.Size = New System.Drawing.Size(542, 426)
        Me.webBrowser.TabIndex = 6
        Me.webBrowser.Url = New System.Uri("http://www.ugomemo.hatena.ne.jp/", System.UriKind.Absolute)
        '
        'ugoViewMenu
        '
        Me.ugoViewMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.downloadWork, Me.downloadWorkAs, Me.ToolStripMenuItem2, Me.exitUgoView})
        Me.ugoViewMenu.Name = "ugoViewMenu"
        Me.ugoViewMenu.Size = New System.Drawing.Size(324, 98)
        '
        'downloadWork
        '
        Me.downloadWork.Name = "downloadWork"
        Me.downloadWork.Size = New System.Drawing.Size(323, 22)
        Me.downloadWork.Text = "ダウンロード（&D）"
        '
        'downloadWorkAs
        '
        Me.downloadWorkAs.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.downloadAsFlv, Me.downloadAs3gp})
        Me.downloadWorkAs.Name = "downloadWorkAs"
        Me.downloadWorkAs.Size = New System.Drawing.Size(323, 22)
        Me.downloadWorkAs.Text = "ファイルの種類を指定してダウンロード（&F）"
        '
        'downloadAsFlv
        '
        Me.downloadAsFlv.Name = "downloadAsFlv"
        Me.downloadAsFlv.Size = New System.Drawing.Size(152, 22)
        Me.downloadAsFlv.Text = "FLV"
        '
        'downloadAs3gp
        '
        Me.downloadAs3gp.Name = "downloadAs3gp"
        Me.downloadAs3gp.Size = New System.Drawing.Size(152, 22)
        Me.downloadAs3gp.Text = "3GP"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(320, 6)
        '
        'exitUgoView
        '
        Me.exitUgoView.Name = "exitUgoView"
        Me.exitUgoView.Size = New System.Drawing.Size(323, 22)
        Me.exitUgoView.Text = "終了（&X）"
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 491)
        Me.Controls.Add(Me.navigatePage)
        Me.Controls.Add(Me.reloadPage)
        Me.Controls.Add(Me.webBrowser)
        Me.Controls.Add(Me.stopLoadingPage)
        Me.Controls.Add(Me.urlBar)
        Me.Controls.Add(Me.goForward)
        Me.Controls.Add(Me.goBack)
        Me.MinimumSize = New System.Drawing.Size(582, 529)
        Me.Name = "main"
        Me.Text = "Ugomemo Viewer 1"
        Me.ugoViewMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents goBack As System.Windows.Forms.Button
    Friend WithEvents goForward As System.Windows.Forms.Button
    Friend WithEvents urlBar As System.Windows.Forms.TextBox
    Friend WithEvents stopLoadingPage As System.Windows.Forms.Button
    Friend WithEvents reloadPage As System.Windows.Forms.Button
    Friend WithEvents navigatePage As System.Windows.Forms.Button
    Friend WithEvents webBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents ugoViewMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents downloadWork As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents downloadWorkAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents exitUgoView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents goBackCap As System.Windows.Forms.ToolTip
    Friend WithEvents goForwardCap As System.Windows.Forms.ToolTip
    Friend WithEvents urlBarCap As System.Windows.Forms.ToolTip
    Friend WithEvents navigatePageCap As System.Windows.Forms.ToolTip
    Friend WithEvents stopLoadingPageCap As System.Windows.Forms.ToolTip
    Friend WithEvents reloadPageCap As System.Windows.Forms.ToolTip
    Friend WithEvents downloadAsFlv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents downloadAs3gp As System.Windows.Forms.ToolStripMenuItem

End Class

' Wraps a WebBrowser in a small viewer window and lets the user save the animation shown on the
' current page to the desktop. Each finished page load asks downloadFlipnote whether the URL
' contains "@DSi/movie", and the download menu items are enabled or disabled to match. A download
' click passes the page URL and the chosen extension to downloadWorkFromFlipnote, which fills in
' the file URL and file name through ByRef arguments. The form then starts an asynchronous
' WebClient download to the desktop, whose progress and completion events update and close the
' dlProgress window.
Imports System.Windows.Forms
Imports System.Net
Imports System.ComponentModel


Public Class main
    Dim majorAppVer As Integer = 1
    ''' <summary>
    ''' Holds no state; its methods only turn a page URL into a yes/no answer or into a download URL
    ''' and file name.
    ''' </summary>
    Dim fp As New downloadFlipnote
    ''ダウンロードしようとしているファイル名を保持する変数
    Dim fileNameOfWorkFile As String = ""
    ''ダウンローダとしてふるまうWebClient
    Public wc As System.Net.WebClient = Nothing

    Private Sub main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Ugomemo Viewer " & majorAppVer
    End Sub


    Private Sub webBrowser_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles webBrowser.Navigated
        ''ページ遷移完了後、それが指し示すURLをアドレス欄に記す
        urlBar.Text = webBrowser.Url.ToString

    End Sub

    Private Sub webBrowser_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webBrowser.Navigating
        ''ページ遷移している最中は読み込み中を表示する
        Me.Text = "Ugomemo Viewer " & majorAppVer & " - 読み込み中です…"
    End Sub

    Private Sub webBrowser_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webBrowser.DocumentCompleted

        ''遷移完了後、タイトルを表示する
        Me.Text = "Ugomemo Viewer " & majorAppVer & " - " & webBrowser.DocumentTitle
        ' Recomputed on every completed document, so the download items follow whatever page is
        ' showing, including after going back or forward.
        If fp.canCurrentPageBeDownloaded(webBrowser.Url.ToString) = True Then
            downloadWork.Enabled = True
            downloadWorkAs.Enabled = True
        Else
            downloadWork.Enabled = False
            downloadWorkAs.Enabled = False
        End If

    End Sub

    Private Sub goBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goBack.Click

        ''前のページへ戻る 元あった要素に後退ボタンクリック時のイベントを持たせる
        webBrowser.GoBack()
    End Sub

    Private Sub goForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goForward.Click
        ''次のページへ進む 元あった要素に前進ボタンクリック時のイベントを持たせる
        webBrowser.GoForward()
    End Sub

    Private Sub navigatePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles navigatePage.Click
        ''入力されたURLへ飛ぶ

        If urlBar.Text = "" Or Nothing Then
            ''何も無い場合は何もしない
            Exit Sub

        Else

            webBrowser.Navigate(urlBar.Text)

        End If

    End Sub

    Private Sub reloadPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reloadPage.Click
        ''ページの再読み込み

        webBrowser.Refresh()
    End Sub

    Private Sub stopLoadingPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stopLoadingPage.Click
        ''ページの読み込みを止める
        webBrowser.Stop()
    End Sub

    ''' <summary>
    ''' One handler serves three menu items, and only the extension passed on differs. If the URL
    ''' cannot be converted, the method returns before any WebClient or progress window is touched.
    ''' </summary>
    Private Sub downloadWorkAsChoosedFileExtension(ByVal sender As Object, ByVal e As System.EventArgs) Handles downloadWork.Click, downloadAsFlv.Click, downloadAs3gp.Click
        ''選ばれたそのファイルをダウンロードする

        Dim url As String = webBrowser.Url.ToString
        Dim dlUrl As String = ""

        ' Reads the control's Name through late binding, so the three cases must match the menu
        ' items' names exactly.
        Select Case sender.Name
            Case "downloadWork"
                If fp.downloadWorkFromFlipnote(url, "ppm", dlUrl, fileNameOfWorkFile) = False Then
                    Exit Sub
                End If
            Case "downloadAsFlv"
                If fp.downloadWorkFromFlipnote(url, "flv", dlUrl, fileNameOfWorkFile) = False Then
                    Exit Sub
                End If
            Case "downloadAs3gp"
                If fp.downloadWorkFromFlipnote(url, "3gp", dlUrl, fileNameOfWorkFile) = False Then
                    Exit Sub
                End If
        End Select

        ''ダウンロード用にwebclient初期化 (前のダウンロードが終わっていなければ別に用意する)
        If wc Is Nothing OrElse wc.IsBusy Then
            ' A client still busy with an earlier file is left running, and a fresh one takes the
            ' field; that earlier client's own completion event disposes it later. The file name
            ' is also passed as the user state, so the progress label and the error message can
            ' show it.
            wc = New WebClient()
        End If

        ''ダウンロードイベントを登録
        AddHandler wc.DownloadProgressChanged, AddressOf wc_DownloadProgressChanged
        AddHandler wc.DownloadFileCompleted, AddressOf wc_DownloadFileCompleted
        ''ダウンロードウィンドウを出す
        dlProgress.Show()


        ''非同期でファイルのダウンロードを実行
        wc.DownloadFileAsync(New Uri(dlUrl), My.Computer.FileSystem.SpecialDirectories.Desktop & "\" & fileNameOfWorkFile, fileNameOfWorkFile)



    End Sub

    ''' <summary>
    ''' Runs for whichever client raised it, so two downloads in flight both write to the same
    ''' progress bar and label.
    ''' </summary>
    Private Sub wc_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ''ファイルダウンロード進捗イベント

        ''進捗度を出す
        dlProgress.dlPercentage.Value = e.ProgressPercentage

        ''詳細にダウンロード状況を出す
        dlProgress.dlDetail.Text = e.UserState & " をダウンロード中…"

    End Sub

    ''' <summary>
    ''' Every outcome closes the progress window. Only a failure that is not a cancellation also
    ''' shows a message with the exception text.
    ''' </summary>
    Private Sub wc_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        ''ファイルダウンロード完了通知
        If e.Error Is Nothing Then
            dlProgress.Close()
        ElseIf e.Cancelled Then
            dlProgress.Close()
        Else
            dlProgress.Close()
            MsgBox(e.UserState & " をダウンロードできませんでした。" & vbCrLf & e.Error.Message, MsgBoxStyle.Exclamation)
        End If
        sender.Dispose()
        ' An older client that finishes after a newer one was created is disposed but does not
        ' clear the field, so the newer client stays referenced.
        If sender Is wc Then wc = Nothing

    End Sub

    Private Sub exitUgoView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles exitUgoView.Click
        Me.Close()

    End Sub
End Class

Public Class downloadFlipnote
    ''ダウンロードの際必要な機能を網羅したクラス

    Public Function canCurrentPageBeDownloaded(ByVal url As String) As Boolean
        ''現在見ているページがダウンロードできるか確認
        If url = "" Or Nothing Then
            Return False
        End If

        ' Any URL containing "@DSi/movie" anywhere counts as a movie page; the host is not checked
        ' here.
        If (url.IndexOf("@DSi/movie")) <> -1 Then
            Return True
        Else
            Return False
        End If

    End Function


    Public Function downloadWorkFromFlipnote(ByVal workPageUrl As String, ByVal workFileExtension As String, ByRef dlUrl As String, ByRef dlFileName As String) As Boolean
        ''作品をダウンロードする
        ''workPageUrlは作品が撮られたページのUrlで、workFileExtensionはダウンロード後のファイルの拡張子を表す

        Dim ImageServerFQDN As String = "image.ugomemo.hatena.ne.jp"
        ''まず、表示されているページが動画のあるページであるか調べる
        If canCurrentPageBeDownloaded(workPageUrl) = False Then
            Return False
        End If

        ''画像サーバへ飛ぶ
        If workPageUrl.IndexOf("ugomemo") > -1 Then

            If workPageUrl.IndexOf("www") = -1 Then

                workPageUrl = workPageUrl.Replace("ugomemo.hatena.ne.jp", ImageServerFQDN)

            Else
                ''ワークが古く、と指をかざすURLが違う可能性がある時の保険

                workPageUrl = workPageUrl.Replace("www.ugomemo.hatena.ne.jp", ImageServerFQDN)

            End If

        Else
            ' Any other movie URL is treated as being on this host; if neither host string
            ' appears, the URL passes through unchanged.
            workPageUrl = workPageUrl.Replace("flipnote.hatena.com", ImageServerFQDN)

        End If


        ''その作品のファイル名を作り出す
        dlFileName = Mid(workPageUrl, workPageUrl.IndexOf("DSi/movie") + 11)
        ''?が来る時点でそれまで。それ以降は不可
        dlFileName = Split(dlFileName, "?")(0) & "." & workFileExtension


        ''ダウンロードURLを作り上げる
        workPageUrl = workPageUrl.Replace("@DSi/movie", "")
        workPageUrl = workPageUrl.Replace("ne.jp/", "ne.jp/" & workFileExtension & "/")

        ' The query from "?" on is dropped, as from the file name above; a URL without one stays whole.
        workPageUrl = Split(workPageUrl, "?")(0)
        ''拡張子を新たに追加
        workPageUrl &= "." & workFileExtension

        dlUrl = workPageUrl

        ' Past the movie-page check this always returns True, without checking that the name or
        ' URL is well formed.
        Return True

    End Function


End Class

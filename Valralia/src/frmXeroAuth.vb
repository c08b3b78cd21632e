' Hosts a WebView2 browser that loads a start page on open and, on button click, navigates to the
' typed URL and shows that page's HTML. The click handler sets Source, waits for
' NavigationCompleted only if the address changed, then calls getPage to read outerHTML through a
' script.
Imports Microsoft.Web.WebView2.Core
Imports System.Web

Public Class frmXeroAuth

    Private Sub frmXeroAuth_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Make sure you have the Nuget package https://www.nuget.org/packages/Microsoft.Web.WebView2 installed
        'and the WebView2 Runtime installed https://developer.microsoft.com/en-us/microsoft-edge/webview2/
        MyWebView.Source = New System.Uri("https://www.google.co.nz")
    End Sub

    Private Sub frmXeroAuth_Resize(sender As Object, e As EventArgs) Handles Me.Resize

    End Sub

    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' CoreWebView2 stays Nothing until the control's runtime has initialized, and navigation
        ' or scripting before then cannot work.
        If MyWebView?.CoreWebView2 Is Nothing Then
            MsgBox("The WebView2 control does not seem to be ready. Retry in a few seconds.")
            Return
        End If

        Dim previous As System.Uri = MyWebView.Source

        Try
            MyWebView.Source = New System.Uri(TextBox1.Text)
        Catch ex As UriFormatException
            MsgBox("It looks like your URL is malformed. It must begin with HTTP[S]://")
            Return
        Catch ex As Exception
            MsgBox(String.Format("Another exception happened: {0}", ex))
            Return
        End Try

        Try
            Dim loaded As New TaskCompletionSource(Of Boolean)
            Dim done As EventHandler(Of CoreWebView2NavigationCompletedEventArgs) = Sub(s, args) loaded.TrySetResult(True)
            ' Setting Source to the same address may raise no NavigationCompleted, so waiting only
            ' on a real change keeps the Await from blocking forever.
            If previous Is Nothing OrElse previous.AbsoluteUri <> MyWebView.Source.AbsoluteUri Then
                AddHandler MyWebView.NavigationCompleted, done
                Await loaded.Task
                RemoveHandler MyWebView.NavigationCompleted, done
            End If
            MsgBox(Await getPage())
            Return
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' ExecuteScriptAsync returns the script result JSON-encoded, so the HTML comes back as a
    ''' quoted string with escapes.
    ''' </summary>
    Protected Async Function getPage() As Task(Of String)

        ' This is only one of many ways you can run a script, and return
        ' the content of a field on a page.
        Return Await MyWebView.ExecuteScriptAsync("document.documentElement.outerHTML;")

    End Function

End Class

''' <summary>
''' Opens the options dialog: a frmOptions is shown, given the enabled and disabled page lists,
''' registry key, SQL combo names, extra tab pages and combo lists, then its values are loaded and
''' the overridable AdditionalTasks hook runs. The form is then waited on, hidden and reopened
''' modally, and the shared extra pages are removed before it is disposed.
''' </summary>
Public Class frmMain
    Public MyForm As frmOptions

    Protected Friend strEnabledOptions As String = "General;"
    Protected Friend strDisabledOptions As String = ""
    Protected Friend ExtraPages() As TabPage
    Protected Friend ComboItemList() As PrisaVel.ComboBoxLists

    Protected Friend RegistryKey As String = "HKEY_CURRENT_USER"
    Protected Friend OptionsChanged As Boolean = False
    Protected Friend SQLCombos() As String

    ''' <summary>
    ''' Empty hook for subclasses, called after LoadValues and before the options form is reopened
    ''' modally.
    ''' </summary>
    Protected Friend Overridable Sub AdditionalTasks(ByRef OptionsForm As Form)

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Protected Sub SetupSteps(ByVal strSteps As String)
        Dim astrSteps() As String
        Dim strStep As String

        ' An empty string gives one blank step; every step starts at image index 0.
        astrSteps = Split(strSteps, ",")

        With lsvProgress
            .Clear()

            For Each strStep In astrSteps
                .Items.Add(strStep, 0)
            Next
        End With
    End Sub

    Protected Friend Overridable Sub btnOptions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOptions.Click
        Application.DoEvents()
        Call SetupGeneralPage()
    End Sub

    Private Sub SetupGeneralPage()
        Try
            MyForm = New frmOptions
            MyForm.Show()

            MyForm.strEnabledPages = Me.strEnabledOptions
            MyForm.strDisabledPages = Me.strDisabledOptions
            MyForm.RegistryKey = Me.RegistryKey
            MyForm.SQLCombos = Me.SQLCombos

            Try
                Dim tpPage As TabPage

                ' If ExtraPages is Nothing, the For Each throws and the surrounding empty Catch
                ' skips all extra pages.
                For Each tpPage In ExtraPages
                    Try
                        MyForm.tabOptions.TabPages.Add(tpPage)
                    Catch ex As Exception
                        MsgBox("Error loading tab page" & vbCrLf & ex.Message)
                    End Try
                Next

            Catch ex As Exception

            End Try

            Try
                MyForm.ComboItemList = Me.ComboItemList
            Catch ex As Exception

            End Try

            MyForm.LoadValues()

            AdditionalTasks(MyForm)

            Application.DoEvents()
            ' Pumps messages until the options form sets bolAlreadyLoaded.
            Do Until MyForm.bolAlreadyLoaded
                Application.DoEvents()
            Loop

            ' ShowDialog throws on a form that is already visible, so the form shown by Show is
            ' hidden first.
            MyForm.Visible = False
            MyForm.ShowDialog()

            ' Set whenever the dialog closes, whatever button closed it.
            OptionsChanged = True

            ' Extra pages are detached first so they can be added again next time.
            If ExtraPages IsNot Nothing Then
                For Each tpExtra As TabPage In ExtraPages
                    If tpExtra IsNot Nothing Then MyForm.tabOptions.TabPages.Remove(tpExtra)
                Next
            End If
            MyForm.Dispose()
        Catch ex As Exception
            MsgBox("Error loading forms dialog" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class

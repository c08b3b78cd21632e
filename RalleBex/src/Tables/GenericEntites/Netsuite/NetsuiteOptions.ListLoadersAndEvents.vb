' Turns NetSuite lists into choice-list strings for the options form's controls, and handles the
' form's load, save, cancel and panel navigation. Two generic loaders get a list by one of three
' routes: a cached copy in dicSearchTypes, a list passed in by the caller, or a fresh getItems
' call on a new helper of type T. Each loader builds a comma-joined string of "index|name|id"
' entries and hands it to AddToComboList under the control's name. Fetched lists are cached by the
' helper's type name and search type, so each key is fetched from NetSuite only once while
' dicSearchTypes holds it.
Namespace Tables.GenericEntites.Netsuite
Partial Public Class NetsuiteOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds an internal id and a name for one list entry.
    ''' </summary>
    Protected Class GenItem
        Public internalid As String
        Public name As String
    End Class
    ''' <summary>
    ''' Builds the choice list for a combo box from a NetSuite list and stores it through
    ''' AddToComboList under the combo's name. Returns False if any step throws, and True otherwise,
    ''' including when there is no list to load.
    ''' </summary>
    Protected Function LoadNetsuiteItemListItem(Of T)(ByRef cmbCombo As ComboBox, ByRef NetSuite_Connection As com.netsuite.webservices.NetSuiteService, Optional ByVal sNameField As String = "name", Optional ByVal sIDField As String = "InternalID", Optional ByVal sExtraItems() As String = Nothing, Optional ByVal tSearchType As Object = Nothing, Optional ByVal ItemList As Object = Nothing) As Boolean
        Try

            Dim oItem As Object
            ' T needs a public parameterless constructor. oItem is typed Object, so
            ' _NetSuiteConnection and getItems are resolved at run time and must exist on T.
            oItem = Activator.CreateInstance(GetType(T))
            oItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            Dim sSearchType As String = ""
            If Not IsNothing(tSearchType) Then
                ' The cache key is T's type name, plus "-" and the search type when one is given,
                ' so one helper type can cache a separate list for each search type.
                sSearchType = oItem.GetType().Name & "-" & tSearchType.ToString
            Else
                sSearchType = oItem.GetType().Name
            End If

            If dicSearchTypes.ContainsKey(sSearchType) = False Then
                ' A caller-supplied ItemList is used as it is and is not cached. A fetched list is
                ' cached even when it is Nothing, so later calls with that key load nothing.
                If IsNothing(ItemList) Then
                    If IsNothing(tSearchType) Then
                        ItemList = oItem.getItems({""})
                    Else
                        ItemList = oItem.getItems({""}, tSearchType)
                    End If

                    dicSearchTypes.Add(sSearchType, ItemList)
                End If
            Else
                ItemList = dicSearchTypes(sSearchType)
            End If
            Application.DoEvents()

            If Not IsNothing(ItemList) Then
                Dim sItemListString As String = ""
                ' Entries are index|name|id joined by commas and led by a "Select" placeholder at
                ' index 0. For example, items named A (id 5) and B (id 7) give "0| Select
                ' |0,1|A|5,2|B|7".
                sItemListString = "0| Select |0"

                Dim iCount As Integer
                iCount = 1
                For Each oListItem In ItemList
                    If iCount = 0 Then
                        ' Commas and pipes are stripped from names and ids because they separate
                        ' the entries and the fields. CallByName reads the members named by
                        ' sNameField and sIDField, and a Nothing value makes ToString throw, so
                        ' the loader returns False.
                        sItemListString = CStr(iCount) & "|" & CallByName(oListItem, sNameField, vbGet).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(oListItem, sIDField, vbGet).ToString.Replace(",", "").Replace("|", "")
                    Else
                        sItemListString &= "," & CStr(iCount) & "|" & CallByName(oListItem, sNameField, vbGet).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(oListItem, sIDField, vbGet).ToString.Replace(",", "").Replace("|", "")
                    End If

                    iCount += 1
                Next

                If Not IsNothing(sExtraItems) Then
                    ' Extra entries carry only index|text, with no id, and are numbered after the
                    ' list items.
                    For Each sExtra In sExtraItems
                        If iCount = 0 Then
                            sItemListString = CStr(iCount) & "|" & sExtra.Replace(",", "").Replace("|", "")
                        Else
                            sItemListString &= "," & CStr(iCount) & "|" & sExtra.Replace(",", "").Replace("|", "")
                        End If

                        iCount += 1
                        Application.DoEvents()
                    Next
                End If

                AddToComboList(cmbCombo.Name, sItemListString)
                Application.DoEvents()
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like LoadNetsuiteItemListItem, including the dicSearchTypes cache, but for a
    ''' CheckedListBox. Numbering starts at 0 with no Select placeholder, so A (id 5) and B (id 7)
    ''' give "0|A|5,1|B|7". No messages are pumped while the string is built.
    ''' </summary>
    Protected Function LoadNetsuiteCheckListItem(Of T)(ByRef chkListBox As CheckedListBox, ByRef NetSuite_Connection As com.netsuite.webservices.NetSuiteService, Optional ByVal sNameField As String = "name", Optional ByVal sIDField As String = "InternalID", Optional ByVal sExtraItems() As String = Nothing, Optional ByVal tSearchType As Object = Nothing, Optional ByVal ItemList As Object = Nothing) As Boolean
        Try

            Dim oItem As Object
            oItem = Activator.CreateInstance(GetType(T))
            oItem._NetSuiteConnection = NetsuiteDB._NetsuiteConnection
            Dim sSearchType As String = ""
            If Not IsNothing(tSearchType) Then
                sSearchType = oItem.GetType().Name & "-" & tSearchType.ToString
            Else
                sSearchType = oItem.GetType().Name
            End If

            If dicSearchTypes.ContainsKey(sSearchType) = False Then
                If IsNothing(ItemList) Then
                    If IsNothing(tSearchType) Then
                        ItemList = oItem.getItems({""})
                    Else
                        ItemList = oItem.getItems({""}, tSearchType)
                    End If

                    dicSearchTypes.Add(sSearchType, ItemList)
                End If
            Else
                ItemList = dicSearchTypes(sSearchType)
            End If

            If Not IsNothing(ItemList) Then
                Dim sItemListString As String = ""
                sItemListString = ""

                Dim iCount As Integer
                iCount = 0
                For Each oListItem In ItemList
                    If iCount = 0 Then
                        sItemListString = CStr(iCount) & "|" & CallByName(oListItem, sNameField, vbGet).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(oListItem, sIDField, vbGet).ToString.Replace(",", "").Replace("|", "")
                    Else
                        sItemListString &= "," & CStr(iCount) & "|" & CallByName(oListItem, sNameField, vbGet).ToString.Replace(",", "").Replace("|", "") & "|" & CallByName(oListItem, sIDField, vbGet).ToString.Replace(",", "").Replace("|", "")
                    End If

                    iCount += 1
                Next

                If Not IsNothing(sExtraItems) Then
                    For Each sExtra In sExtraItems
                        If iCount = 0 Then
                            sItemListString = CStr(iCount) & "|" & sExtra.Replace(",", "").Replace("|", "")
                        Else
                            sItemListString &= "," & CStr(iCount) & "|" & sExtra.Replace(",", "").Replace("|", "")
                        End If

                        iCount += 1
                    Next
                End If

                AddToComboList(chkListBox.Name, sItemListString)
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Options Form Functions"
    ''' <summary>
    ''' Wires the OK and Cancel buttons and the first panel into FormObjects before SetupPanels lays
    ''' out OPTIONS_TOTAL_PANELS panels. It then centres the form, loads the fields and fills in the
    ''' saved values. A False from LoadFormControlValues and any exception both show the same
    ''' message, and the form stays open.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormObjects.CancelButton = btnCancel
            FormObjects.OKButton = btnOK
            FormObjects.FirstPanel = grpPanel1
            SetupPanels(FormObjects, OPTIONS_TOTAL_PANELS)

            CenterToParent()

            LoadFormFields()

            If LoadFormControlValues(Me) = False Then
                MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            MsgBox("Unable to load form values", MsgBoxStyle.Exclamation)
        End Try
    End Sub

#Region "Panel Sliding"
    ''' <summary>
    ''' Each section label slides to its own panel, with grpPanel1 as the first panel and
    ''' OPTIONS_TOTAL_PANELS as the count, the same values that SetupPanels was given.
    ''' </summary>
    Private Sub lblSales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSales.Click
        SlidePanels(OPTIONS_PANEL_SALES, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblItems.Click
        SlidePanels(OPTIONS_PANEL_ITEMS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblCustomers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCustomers.Click
        SlidePanels(OPTIONS_PANEL_CUSTOMERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblDepartments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDepartments.Click
        SlidePanels(OPTIONS_PANEL_DEPARTMENTS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblGeneral.Click
        SlidePanels(OPTIONS_PANEL_GENERAL, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub lblConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblConnection.Click
        SlidePanels(OPTIONS_PANEL_CONNECTION, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub
#End Region

    ''' <summary>
    ''' Closes without calling SaveFormControlValues.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Saves the control values first and then closes the form.
        SaveFormControlValues(Me)

        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Slides to the manufacturer panel, in the same way as the section labels above.
    ''' </summary>
    Private Sub labManufacturer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labManufacturer.Click
        SlidePanels(OPTIONS_PANEL_MANUFACTURERS, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    ''' <summary>
    ''' Slides to the dashboard panel, in the same way as the section labels above.
    ''' </summary>
    Private Sub labDashboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labDashboard.Click
        SlidePanels(OPTIONS_PANEL_DASHBOARD, Me, grpPanel1, OPTIONS_TOTAL_PANELS)
    End Sub

    Private Sub freight_as_item_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles freight_as_item.SelectedIndexChanged
        ' freight_item_id is shown only while the selected entry's value is 1. SelectedItem is
        ' read late-bound, so its type must expose value.
        freight_item_id.Visible = freight_as_item.SelectedItem.value = 1
    End Sub
End Class
End Namespace

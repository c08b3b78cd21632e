Imports RalleBex.Tables.GenericEntites

''' <summary>
''' Chooses the profile's accounting system, one tile per system, as frmSelectCart chooses the
''' shop. The choice is written to the registry only on OK; Cancel closes without saving or
''' replacing the connected system.
''' </summary>
Public Class frmSelectAccounting

    Public SelectedAccountingSystem As GEAccountingSystem.AccountingSystemType
    ''' <summary>
    ''' The key clsApplicationOptions reads accounting_product from.
    ''' </summary>
    Protected sRegKey() As String = {sProfile, "Accounting"}
    ''' <summary>
    ''' Each tile's picture Tag holds its system's value, and its panel is named "Panel" followed by
    ''' that value.
    ''' </summary>
    Protected Const _TOTAL_ACCOUNTING_PANELS As Integer = 4

    Private Sub picAccounting_Click(sender As Object, e As EventArgs) Handles picAccountingMYOB19.Click, picAccountingMYOBLive.Click, picAccountingNetsuite.Click, picAccountingXero.Click
        UpdateAccountingSystem(CInt(DirectCast(sender, PictureBox).Tag))
    End Sub

    Private Sub picAccounting_MouseEnter(sender As Object, e As EventArgs) Handles picAccountingMYOB19.MouseEnter, picAccountingMYOBLive.MouseEnter, picAccountingNetsuite.MouseEnter, picAccountingXero.MouseEnter
        picButtonMouseOver(DirectCast(sender, PictureBox))
    End Sub

    Private Sub picAccounting_MouseLeave(sender As Object, e As EventArgs) Handles picAccountingMYOB19.MouseLeave, picAccountingMYOBLive.MouseLeave, picAccountingNetsuite.MouseLeave, picAccountingXero.MouseLeave
        picButtonMouseLeave(DirectCast(sender, PictureBox))
    End Sub

    ''' <summary>
    ''' Highlights the tile for a system and records it. A profile with no system yet (Unknown) has
    ''' no tile, so nothing is highlighted.
    ''' </summary>
    Protected Sub UpdateAccountingSystem(iNewSystem As GEAccountingSystem.AccountingSystemType)
        For iPanel As Integer = 1 To _TOTAL_ACCOUNTING_PANELS
            DirectCast(Controls.Find("Panel" & iPanel, True)(0), Panel).BackColor = Color.Transparent
        Next
        For Each pnlTile As Control In Controls.Find("Panel" & CInt(iNewSystem), True)
            pnlTile.BackColor = Color.LightSkyBlue
        Next
        SelectedAccountingSystem = iNewSystem
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Saved as an integer, the form clsApplicationOptions reads it back in.
        clCommon.SetRegValue(sRegKey, "accounting_product", CInt(SelectedAccountingSystem))
        ' Reloaded, as AccountingOptionsClick does, so the options hold the chosen system's section.
        VALRALIA_OPTIONS = New clsValraliaOptions(PROFILE_ID)
        Select Case SelectedAccountingSystem
            Case GEAccountingSystem.AccountingSystemType.AccountrightClassic
                ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.MYOB19.MYOB19AccountingSystem
            Case GEAccountingSystem.AccountingSystemType.AccountrightBrivodex
                ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem
            Case GEAccountingSystem.AccountingSystemType.Netsuite
                ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.Netsuite.NetsuiteAccountingSystem
            Case GEAccountingSystem.AccountingSystemType.Xero
                ConnectedAccountingSystem = New RalleBex.Tables.GenericEntites.Xero.XeroAccountingSystem
            Case Else
                ConnectedAccountingSystem = Nothing
        End Select
        Me.Close()
    End Sub

    Private Sub frmSelectAccounting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadForm()
    End Sub

    Protected Sub LoadForm()
        SelectedAccountingSystem = CInt(clCommon.GetRegValue(sRegKey, "accounting_product", GEAccountingSystem.AccountingSystemType.Unknown))
        UpdateAccountingSystem(SelectedAccountingSystem)
    End Sub

End Class

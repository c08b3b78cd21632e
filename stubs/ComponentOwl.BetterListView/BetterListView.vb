' Stand-in for ComponentOwl's BetterListView (not served by any registry here), built on the
' framework's ListView: Items, Columns, TileSize, BackColor and the rest come from ListView.
Imports System.ComponentModel

Public Enum BetterListViewView
    Details
    Tile
End Enum

Public Enum BetterListViewScrollBarDisplayMode
    Never
End Enum

Public Class BetterListViewItem
    Inherits ListViewItem
End Class

Public Class BetterListView
    Inherits ListView
    Implements ISupportInitialize

    Private _VScrollBarDisplayMode As BetterListViewScrollBarDisplayMode

    ''' <summary>One image list for every view: the small and the large images of the ListView.</summary>
    Public Property ImageList As ImageList
        Get
            Return SmallImageList
        End Get
        Set(value As ImageList)
            SmallImageList = value
            LargeImageList = value
        End Set
    End Property

    Public Shadows Property View As BetterListViewView
        Get
            Return If(MyBase.View = System.Windows.Forms.View.Tile, BetterListViewView.Tile, BetterListViewView.Details)
        End Get
        Set(value As BetterListViewView)
            MyBase.View = If(value = BetterListViewView.Tile, System.Windows.Forms.View.Tile, System.Windows.Forms.View.Details)
        End Set
    End Property

    ''' <summary>The font of the items: the ListView draws its items in its Font.</summary>
    Public Property FontItems As Font
        Get
            Return Font
        End Get
        Set(value As Font)
            Font = value
        End Set
    End Property

    ''' <summary>Never keeps the vertical scroll bar away: scrolling is off.</summary>
    Public Property VScrollBarDisplayMode As BetterListViewScrollBarDisplayMode
        Get
            Return _VScrollBarDisplayMode
        End Get
        Set(value As BetterListViewScrollBarDisplayMode)
            _VScrollBarDisplayMode = value
            Scrollable = False
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        BeginUpdate()
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        EndUpdate()
    End Sub
End Class

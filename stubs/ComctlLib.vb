' Stand-in for the ComctlLib toolbar (an ActiveX control, not to be had here): a ToolStrip whose
' buttons are reached 1-based, carry an image index and a pressed state, and whose clicks are
' raised with the button's index.
Namespace ComctlLib
    Public Enum ValueConstants
        tbrUnpressed = 0
        tbrPressed = 1
    End Enum

    Public Class ToolbarButton
        Inherits ToolStripButton

        Public Sub New(ByVal sText As String)
            MyBase.New(sText)
        End Sub

        Public Shadows Property Image As Integer
            Get
                Return ImageIndex
            End Get
            Set(ByVal value As Integer)
                ImageIndex = value
            End Set
        End Property

        Public Property Value As ValueConstants
            Get
                Return If(Checked, ValueConstants.tbrPressed, ValueConstants.tbrUnpressed)
            End Get
            Set(ByVal value As ValueConstants)
                Checked = (value = ValueConstants.tbrPressed)
            End Set
        End Property
    End Class

    Public Class ButtonClickEventArgs
        Inherits EventArgs
        Public ReadOnly Index As Integer
        Public Sub New(ByVal iIndex As Integer)
            Index = iIndex
        End Sub
    End Class

    Public Class Toolbar
        Inherits ToolStrip

        Public Event ButtonClick(ByVal sender As Object, ByVal e As ButtonClickEventArgs)

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
        End Sub

        Public ReadOnly Property Buttons(ByVal Index As Integer) As ToolbarButton
            Get
                Return DirectCast(Items(Index - 1), ToolbarButton)
            End Get
        End Property

        Protected Overrides Sub OnItemClicked(ByVal e As ToolStripItemClickedEventArgs)
            MyBase.OnItemClicked(e)
            RaiseEvent ButtonClick(Me, New ButtonClickEventArgs(Items.IndexOf(e.ClickedItem) + 1))
        End Sub
    End Class
End Namespace

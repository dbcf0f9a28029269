' Stand-in for Office's command bars (Microsoft.Office.Core), which can't be had here: each
' control is an item of a menu strip in Word's stand-in window.
Namespace Microsoft.Office.Core
    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    ''' <summary>
    ''' The command bars of the application, by name: CommandBars("Menu Bar").
    ''' </summary>
    Public Class CommandBars
        Inherits System.Collections.Generic.Dictionary(Of String, CommandBar)
    End Class

    Public Class CommandBar
        Public ReadOnly Controls As CommandBarControls

        Public Sub New(ByVal Items As ToolStripItemCollection)
            Controls = New CommandBarControls(Items)
        End Sub
    End Class

    Public Class CommandBarControls
        Private ReadOnly mItems As ToolStripItemCollection

        Public Sub New(ByVal Items As ToolStripItemCollection)
            mItems = Items
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        ''' <summary>
        ''' Counted from 1, as Office counts.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As CommandBarControl
            Get
                ' Item takes only an integer here, while Office's Item also accepts a control's
                ' caption.
                Return CType(mItems(Index - 1).Tag, CommandBarControl)
            End Get
        End Property

        ''' <summary>
        ''' Appends a popup (with a submenu) or a button. Every control here is temporary: none
        ''' outlives the window.
        ''' </summary>
        Public Function Add(ByVal Type As MsoControlType, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim Control As CommandBarControl
            If Type = MsoControlType.msoControlPopup Then
                Control = New CommandBarPopup
            Else
                Control = New CommandBarButton
            End If
            mItems.Add(Control.MenuItem)
            Return Control
        End Function
    End Class

    Public Class CommandBarControl
        Friend ReadOnly MenuItem As New ToolStripMenuItem

        Public Sub New()
            MenuItem.Tag = Me
        End Sub

        Public Property Caption() As String
            Get
                Return MenuItem.Text
            End Get
            Set(ByVal Value As String)
                MenuItem.Text = Value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return MenuItem.Available
            End Get
            Set(ByVal Value As Boolean)
                MenuItem.Available = Value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return MenuItem.Enabled
            End Get
            Set(ByVal Value As Boolean)
                MenuItem.Enabled = Value
            End Set
        End Property

        Public Sub Delete()
            MenuItem.Owner.Items.Remove(MenuItem)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl

        Public ReadOnly Controls As New CommandBarControls(MenuItem.DropDownItems)
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Public Sub New()
            AddHandler MenuItem.Click, AddressOf MenuItem_Click
        End Sub

        Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim CancelDefault As Boolean
            RaiseEvent Click(Me, CancelDefault)
        End Sub
    End Class
End Namespace

' Stand-in for Word (Microsoft.Office.Interop.Word), which can't be had here: Word's window, with a
' "Menu Bar" menu strip and a text box for the document, and the members the add-in calls.
Namespace Microsoft.Office.Interop.Word
    Public Class Document
    End Class

    Public Class Window
    End Class

    Public Class Selection
        Private ReadOnly mDocument As TextBox

        Public Sub New(ByVal Document As TextBox)
            mDocument = Document
        End Sub

        ''' <summary>
        ''' Setting it replaces the selected text, or inserts at the caret when nothing is selected.
        ''' </summary>
        Public Property Text() As String
            Get
                Return mDocument.SelectedText
            End Get
            Set(ByVal Value As String)
                mDocument.SelectedText = Value
            End Set
        End Property
    End Class

    Public Class Application
        Inherits Form

        ''' <summary>
        ''' Raised when the window is shown and whenever it is activated.
        ''' </summary>
        Public Event WindowActivate(ByVal Doc As Document, ByVal Wn As Window)

        Public ReadOnly CommandBars As New Microsoft.Office.Core.CommandBars
        Public ReadOnly Document As New TextBox
        Public ReadOnly Selection As New Selection(Document)

        Public Sub New()
            Dim MenuBar As New MenuStrip
            Document.Multiline = True
            Document.Dock = DockStyle.Fill
            Controls.Add(Document)
            Controls.Add(MenuBar)
            MainMenuStrip = MenuBar
            CommandBars.Add("Menu Bar", New Microsoft.Office.Core.CommandBar(MenuBar.Items))
            Text = "Word"
            Size = New System.Drawing.Size(640, 480)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
            MyBase.OnShown(e)
            RaiseEvent WindowActivate(New Document, New Window)
        End Sub

        Protected Overrides Sub OnActivated(ByVal e As System.EventArgs)
            MyBase.OnActivated(e)
            RaiseEvent WindowActivate(New Document, New Window)
        End Sub
    End Class
End Namespace

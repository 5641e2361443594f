Namespace Infrastructure.Control
    ''' <summary>
    ''' A rich text box that shows MyLinkData's LinkText as a link: it is underlined wherever it
    ''' occurs in the text, and clicking it raises LinkClicked with that text.
    ''' </summary>
    Public Class WICLinkRichTextBox
        Inherits RichTextBox

        Public Enum LinkTypes
            CommandLink
        End Enum

        ''' <summary>The text of a link and the data its handler works with.</summary>
        Public Class LinkData
            Public Property HyperLinkData As String
            Public Property LinkText As String
            Public Property SupplementLinkData1 As String
            Public Property SupplementLinkData2 As String
            Public Property SupplementLinkData3 As String
            Public Property SupplementLinkData4 As String
            Public Property Type As LinkTypes
        End Class

        Private _myLinkData As LinkData

        Public Property MyLinkData As LinkData
            Get
                Return _myLinkData
            End Get
            Set(ByVal value As LinkData)
                _myLinkData = value
                MarkLinks()
            End Set
        End Property

        Private ReadOnly Property LinkText As String
            Get
                Return If(_myLinkData Is Nothing, Nothing, _myLinkData.LinkText)
            End Get
        End Property

        ''' <summary>As on .NET, AutoSize leaves a multiline box's size alone (Mono's would shrink it to one line).</summary>
        Public Overrides Property AutoSize As Boolean
            Get
                Return MyBase.AutoSize
            End Get
            Set(ByVal value As Boolean)
                MyBase.AutoSize = value AndAlso Not Multiline
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            MyBase.OnTextChanged(e)
            MarkLinks()
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If String.IsNullOrEmpty(LinkText) OrElse TextLength = 0 Then Return
            Dim index As Integer = GetCharIndexFromPosition(e.Location)
            Dim start As Integer = Text.LastIndexOf(LinkText, Math.Min(index + LinkText.Length - 1, TextLength - 1), StringComparison.Ordinal)
            If start >= 0 AndAlso index < start + LinkText.Length Then OnLinkClicked(New LinkClickedEventArgs(LinkText))
        End Sub

        Private Sub MarkLinks()
            If String.IsNullOrEmpty(LinkText) OrElse TextLength = 0 Then Return
            Dim start As Integer = Text.IndexOf(LinkText, StringComparison.Ordinal)
            While start >= 0
                [Select](start, LinkText.Length)
                SelectionFont = New Font(Font, FontStyle.Underline)
                start = Text.IndexOf(LinkText, start + LinkText.Length, StringComparison.Ordinal)
            End While
            [Select](0, 0)
        End Sub
    End Class
End Namespace

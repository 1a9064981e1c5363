' Stand-in for the command bars of Office's interop assembly Microsoft.Office.Core, which no
' registry here serves: toolbars that hold buttons, found by name, and buttons found by Tag.
Namespace Microsoft.Office.Core

    Public Enum MsoButtonStyle
        msoButtonIcon = 1
    End Enum

    Public Class CommandBars
        Private ReadOnly bars As New Dictionary(Of String, CommandBar)

        Public Function Add(ByVal Name As String) As CommandBar
            bars(Name) = New CommandBar
            Return bars(Name)
        End Function

        Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                Return bars(CStr(Index))
            End Get
        End Property
    End Class

    Public Class CommandBar
        Public ReadOnly Controls As New CommandBarControls

        ''' <summary>The first button on this toolbar with the given Tag, or Nothing.</summary>
        Public Function FindControl(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, _
                                    Optional ByVal Tag As Object = Nothing, Optional ByVal Visible As Object = Nothing, _
                                    Optional ByVal Recursive As Object = Nothing) As CommandBarButton
            For Each button As CommandBarButton In Controls
                If button.Tag = CStr(Tag) Then Return button
            Next
            Return Nothing
        End Function
    End Class

    Public Class CommandBarControls
        Implements IEnumerable
        Private ReadOnly buttons As New List(Of CommandBarButton)

        ''' <summary>Puts a new button at the end of the toolbar; Type 1 is a plain button, the only kind here.</summary>
        Public Function Add(Optional ByVal Type As Object = Nothing) As CommandBarButton
            Dim button As New CommandBarButton(buttons)
            buttons.Add(button)
            Return button
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return buttons.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return buttons.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class CommandBarButton
        Private ReadOnly owner As List(Of CommandBarButton)

        Public Style As MsoButtonStyle
        Public Tag As String = ""
        Public OnAction As String = ""
        Public Visible As Boolean
        ''' <summary>The button's face, as PasteFace took it from the clipboard.</summary>
        Public Picture As Image

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Friend Sub New(ByVal owner As List(Of CommandBarButton))
            Me.owner = owner
        End Sub

        Public Sub PasteFace()
            Picture = Clipboard.GetImage()
        End Sub

        Public Sub Delete()
            owner.Remove(Me)
        End Sub

        ''' <summary>What a user's click on the button does: raises Click.</summary>
        Public Sub Execute()
            Dim cancelDefault As Boolean
            RaiseEvent Click(Me, cancelDefault)
        End Sub
    End Class

End Namespace

Namespace Infrastructure.Control
    ''' <summary>The window messages of the user's input that a read-only control keeps from its base.</summary>
    Friend Module UserInput
        ''' <summary>A key press, a click or the mouse wheel.</summary>
        Friend Function IsUserInput(ByVal m As Message) As Boolean
            Select Case m.Msg
                Case &H100, &H102, &H201, &H203, &H20A
                    Return True
            End Select
            Return False
        End Function
    End Module
End Namespace

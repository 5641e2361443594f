Imports Microsoft.Practices.CompositeUI

''' <summary>
''' The start: creates the root WorkItem and runs the main window.
''' </summary>
Public Module ShellApplication
    <STAThread()> _
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim rootWorkItem As New WorkItem()
        Application.Run(New ShellForm(rootWorkItem))
    End Sub
End Module

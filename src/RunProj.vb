''' <summary>
''' The running project: its objects under their unique names (form name, dot, object name) and its
''' state flags. RunProj and proj are the same project.
''' </summary>
Public Class RunProject
    ''' <summary>Set while the start lays out the objects; every handler exits while it is set.</summary>
    Public isINITIALIZATED As Boolean
    ''' <summary>Set once the main window is gone, so that every form lets itself be closed.</summary>
    Public isClosing As Boolean
    Private ReadOnly objects As New Dictionary(Of String, Object)

    Public Sub Register(uniqName As String, obj As Object)
        objects(uniqName) = obj
    End Sub

    Public Function GetObjFromUniqName(uniqName As String) As Object
        Return objects(uniqName)
    End Function
End Class

''' <summary>
''' The running handler's event: opened when a handler starts and ended by Zavershit when it ends.
''' </summary>
Public Class PropertysSobyt
    ''' <summary>The events whose handlers are running, the innermost on top.</summary>
    Public Shared ReadOnly Running As New Stack(Of PropertysSobyt)

    Public Sub New(obj As Object, e As EventArgs, Optional param As Object = Nothing, Optional caption As String = "")
        Running.Push(Me)
    End Sub

    Public Sub Zavershit()
        Running.Pop()
    End Sub
End Class

Public Module RunSupport
    Public ReadOnly RunProj As New RunProject
    Public ReadOnly proj As RunProject = RunProj

    ''' <summary>True for "Да" in any letter case.</summary>
    Public Function DaOrNet(value As Object) As Boolean
        Return UCase(CStr(value)) = UCase("Да")
    End Function

    ''' <summary>A Boolean as it is, or "Да"/"Нет" read as one.</summary>
    Public Function returnBoolean(value As Object) As Boolean
        Return If(TypeOf value Is Boolean, CBool(value), DaOrNet(value))
    End Function

    ''' <summary>The program has one language: the text stays as it is.</summary>
    Public Function trans(text As String, a As Boolean, b As Boolean, c As Boolean, d As Boolean) As String
        Return text
    End Function

    ''' <summary>Cancels the new window and opens the browser's last link in the same browser.</summary>
    Public Sub WebBrowser_NewWindowNado(sender As Object, e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
        sender.Navigate(sender.lastLink)
    End Sub
End Module

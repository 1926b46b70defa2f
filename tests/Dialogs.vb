Imports System.Reflection

''' <summary>
''' Closes every message box the program opens while it is alive and keeps its text. Under Mono a
''' box is a MessageBoxForm in Application.OpenForms, its text in the private field msgbox_text.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 100}

    Public Sub New()
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                Texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
    End Sub

End Class

''' <summary>
''' Runs an action once on the first open form that matches, from a WinForms timer, so a test can
''' fill in and close a modal dialog that the program shows.
''' </summary>
Public Class WhenShown

    Private WithEvents Clock As New Timer With {.Interval = 100}
    Private ReadOnly Match As Func(Of Form, Boolean)
    Private ReadOnly Action As Action(Of Form)

    Public Sub New(match As Func(Of Form, Boolean), action As Action(Of Form))
        Me.Match = match
        Me.Action = action
        Clock.Start()
    End Sub

    ''' <summary>Accepts Mono's file dialog with the file name the program set on it.</summary>
    Public Shared Function FileDialog(buttonText As String) As WhenShown
        Return New WhenShown(Function(f) Button(f, buttonText) IsNot Nothing, Sub(f) Button(f, buttonText).PerformClick())
    End Function

    Private Shared Function Button(parent As Control, text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return CType(child, Button)
            Dim inside As Button = Button(child, text)
            If inside IsNot Nothing Then Return inside
        Next
        Return Nothing
    End Function

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each shown As Form In Application.OpenForms.Cast(Of Form).ToList()
            If shown.Visible AndAlso Match(shown) Then
                Clock.Stop()
                Action(shown)
                Exit Sub
            End If
        Next
    End Sub

End Class

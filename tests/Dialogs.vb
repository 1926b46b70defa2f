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
''' Runs an action once on a dialog as soon as it is shown, inside the dialog's own message loop,
''' so a test can fill in and close a modal dialog that the program shows.
''' </summary>
Public Class WhenShown

    Private ReadOnly Dialog As Form
    Private ReadOnly Action As Action(Of Form)

    Public Sub New(dialog As Form, action As Action(Of Form))
        Me.Dialog = dialog
        Me.Action = action
        AddHandler dialog.VisibleChanged, AddressOf Dialog_VisibleChanged
    End Sub

    Private Sub Dialog_VisibleChanged(sender As Object, e As EventArgs)
        If Dialog.Visible Then
            RemoveHandler Dialog.VisibleChanged, AddressOf Dialog_VisibleChanged
            Dialog.BeginInvoke(Sub() Action(Dialog))
        End If
    End Sub

    ''' <summary>Accepts Mono's file dialog, which is not a form of the program, with the file name set on it.</summary>
    Public Shared Sub FileDialog(buttonText As String)
        Dim clock As New Timer With {.Interval = 100}
        AddHandler clock.Tick, Sub()
                                   For Each shown As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       Dim accept As Button = Button(shown, buttonText)
                                       If accept IsNot Nothing Then
                                           clock.Stop()
                                           accept.PerformClick()
                                           Exit Sub
                                       End If
                                   Next
                               End Sub
        clock.Start()
    End Sub

    Private Shared Function Button(parent As Control, text As String) As Button
        For Each child As Control In parent.Controls
            If TypeOf child Is Button AndAlso child.Text = text Then Return CType(child, Button)
            Dim inside As Button = Button(child, text)
            If inside IsNot Nothing Then Return inside
        Next
        Return Nothing
    End Function

End Class

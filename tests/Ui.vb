Imports System.Reflection

''' <summary>
''' Reaches what a user does through the mouse and answers the modal forms that Mono's file
''' dialog and message box show.
''' </summary>
Module Ui

    ''' <summary>
    ''' Calls a control's protected event method, such as OnClick or OnMouseDown, as a user's mouse
    ''' would.
    ''' </summary>
    Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Hands the next modal form that opens to answer, from inside its own message loop.
    ''' </summary>
    Sub Answer(ByVal answerForm As Action(Of Form))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Stop()
                                       answerForm(f)
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Function Find(ByVal parent As Control, ByVal match As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If match(c) Then Return c
            Dim inner As Control = Find(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens path through Form1's "open ..." button, answering the file dialog.
    ''' </summary>
    Sub OpenThroughDialog(ByVal form As Form1, ByVal path As String)
        Answer(Sub(dialog)
                   Find(dialog, Function(c) TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   DirectCast(Find(dialog, Function(c) c.Text = "Open" AndAlso TypeOf c Is IButtonControl), IButtonControl).PerformClick()
               End Sub)
        Raise(form.ButtonOpen, "OnClick", EventArgs.Empty)
    End Sub
End Module

''' <summary>
''' Borderless editor form hosted inside a note field (the host sets TopLevel False and docks it).
''' MyRTB holds the RTF content; MyRichTextFieldCtrl is the field that hosts it and decides whether
''' the text may be changed.
''' </summary>
Public Class RichTextEditor

    Public MyRichTextFieldCtrl As RichTextFieldControl

    ''' <summary>
    ''' The field's fReadOnly is a plain value, so it is taken over each time the text box is
    ''' entered, clicked or typed into. An editor with no field (the toolbar-hosted one) stays
    ''' editable.
    ''' </summary>
    Private Sub MyRTB_ReadOnlySync(sender As Object, e As EventArgs) Handles MyRTB.Enter, MyRTB.MouseDown, MyRTB.KeyDown
        Me.MyRTB.ReadOnly = Me.MyRichTextFieldCtrl IsNot Nothing AndAlso Me.MyRichTextFieldCtrl.fReadOnly
    End Sub

    ''' <summary>
    ''' Under Mono a click in the note after another dialog has closed (a picture chosen, say) left
    ''' the keys with the control that had them, this editor being a form inside the entry form; the
    ''' click takes the focus, as it does on .NET.
    ''' </summary>
    Private Sub MyRTB_MouseDown(sender As Object, e As MouseEventArgs) Handles MyRTB.MouseDown
        If Not Me.MyRTB.Focused Then Me.MyRTB.Focus()
    End Sub

End Class

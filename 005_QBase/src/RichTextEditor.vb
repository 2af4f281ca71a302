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

End Class

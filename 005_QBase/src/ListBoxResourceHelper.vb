' Turns each ListBox item into a key and a text, split on a separator character, and looks texts
' up by key. The constructor parses the items at once into two parallel lists, so later changes to
' the list box are not seen. GetResource finds the first matching key and returns the text at the
' same index.
Imports System.Resources

Public Class ListBoxResourceHelper
    Public SourceListBox As ListBox
    Public Sep As Char
    Public ThrowEx As Boolean
    ''' <summary>
    ''' Parallel lists: the text for arrayKey(i) is arrayText(i).
    ''' </summary>
    Dim arrayKey As New ArrayList
    Dim arrayText As New ArrayList

#Region "Initialize"
    ''' <summary>
    ''' A missing key returns an empty string unless ThrowEx is True; a Nothing list box leaves both
    ''' lists empty, so every lookup misses.
    ''' </summary>
    Public Sub New(ByVal SourceListbox As ListBox, Optional ByVal Sep As Char = "|", Optional ByVal ThrowEx As Boolean = False)

        Me.SourceListBox = SourceListbox
        Me.Sep = Sep
        Me.ThrowEx = ThrowEx
        Me.Initialize()

    End Sub

    Private Sub Initialize()
        If Me.SourceListBox IsNot Nothing Then
            Me.arrayKey.Clear()
            Me.arrayText.Clear()
            For Each s As String In Me.SourceListBox.Items
                ' Each item must be a String that contains Sep, or the cast or the (1) index
                ' throws. Only the first two fields are kept, so "a | b | c" gives key "a" and
                ' text "b", both trimmed.
                Dim getstring = s.Split(Me.Sep)(0)
                Dim getText = s.Split(Me.Sep)(1)
                Me.arrayKey.Add(getstring.Trim)

                Me.arrayText.Add(getText.Trim)
            Next
        End If
    End Sub
#End Region

#Region "Resource Reader"
    Public Function GetResource(ByVal Key As String) As String
        ' IndexOf compares by string equality, so the key must match the trimmed key exactly,
        ' including case; with duplicate keys the first one wins.
        Dim condx = arrayKey.IndexOf(Key)
        If condx = -1 Then
            If ThrowEx = True Then
                Throw New Exception("Key not found")
            Else
                Return String.Empty
            End If
        Else
            Return arrayText.Item(condx)
        End If
    End Function

#End Region


End Class
